<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdcPrnSettei2
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()
		'Windows フォーム デザイナでは InitializeComponent() プロシージャ内を
		'変更して下さい。コード エディタは使用しないで下さい。
	End Sub
	'フォームは、Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _comPrnSetOK_2 As System.Windows.Forms.Button
    Public WithEvents _Option2_20 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_15 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_14 As System.Windows.Forms.RadioButton
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents CommandDate As System.Windows.Forms.Button
    Public WithEvents CheckDATE As System.Windows.Forms.CheckBox
    Public WithEvents CheckFRAME As System.Windows.Forms.CheckBox
    Public WithEvents ChkScls As System.Windows.Forms.CheckBox
    Public WithEvents _Optsize_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optsize_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chksen As System.Windows.Forms.CheckBox
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents _optLetter_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_5 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _comPrnSetOK_0 As System.Windows.Forms.Button
    Public WithEvents _chkRom_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_3 As System.Windows.Forms.CheckBox
    Public WithEvents _txtRom_3 As System.Windows.Forms.Label
    Public WithEvents _txtRom_2 As System.Windows.Forms.Label
    Public WithEvents _txtRom_1 As System.Windows.Forms.Label
    Public WithEvents _txtRom_0 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents _chkTea_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_3 As System.Windows.Forms.CheckBox
    Public WithEvents _txtTea_3 As System.Windows.Forms.Label
    Public WithEvents _txtTea_2 As System.Windows.Forms.Label
    Public WithEvents _txtTea_1 As System.Windows.Forms.Label
    Public WithEvents _txtTea_0 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _chkCls_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_3 As System.Windows.Forms.CheckBox
    Public WithEvents _txtCls_3 As System.Windows.Forms.Label
    Public WithEvents _txtCls_2 As System.Windows.Forms.Label
    Public WithEvents _txtCls_1 As System.Windows.Forms.Label
    Public WithEvents _txtCls_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public Option1() As System.Windows.Forms.RadioButton
	Public Option2() As System.Windows.Forms.RadioButton
	Public Optsize() As System.Windows.Forms.RadioButton
	Public chkCls() As System.Windows.Forms.CheckBox
	Public chkRom() As System.Windows.Forms.CheckBox
	Public chkTea() As System.Windows.Forms.CheckBox
	Public comPrnSetOK() As System.Windows.Forms.Button
	Public optLetter() As System.Windows.Forms.RadioButton
	Public txtCls() As System.Windows.Forms.Label
	Public txtRom() As System.Windows.Forms.Label
	Public txtTea() As System.Windows.Forms.Label
    Friend WithEvents LineSControl1 As NordaLix.LineSControl
    Friend WithEvents LineSControl2 As NordaLix.LineSControl
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnSettei2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comPrnSetOK_2 = New System.Windows.Forms.Button
        Me.CommandDate = New System.Windows.Forms.Button
        Me.CheckDATE = New System.Windows.Forms.CheckBox
        Me.CheckFRAME = New System.Windows.Forms.CheckBox
        Me.ChkScls = New System.Windows.Forms.CheckBox
        Me.chksen = New System.Windows.Forms.CheckBox
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me._Option1_1 = New System.Windows.Forms.RadioButton
        Me._Option1_0 = New System.Windows.Forms.RadioButton
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me._optLetter_6 = New System.Windows.Forms.RadioButton
        Me._optLetter_5 = New System.Windows.Forms.RadioButton
        Me._optLetter_4 = New System.Windows.Forms.RadioButton
        Me._optLetter_3 = New System.Windows.Forms.RadioButton
        Me._optLetter_2 = New System.Windows.Forms.RadioButton
        Me._optLetter_1 = New System.Windows.Forms.RadioButton
        Me._comPrnSetOK_0 = New System.Windows.Forms.Button
        Me._chkRom_0 = New System.Windows.Forms.CheckBox
        Me._chkRom_1 = New System.Windows.Forms.CheckBox
        Me._chkRom_2 = New System.Windows.Forms.CheckBox
        Me._chkRom_3 = New System.Windows.Forms.CheckBox
        Me._chkTea_2 = New System.Windows.Forms.CheckBox
        Me._chkTea_1 = New System.Windows.Forms.CheckBox
        Me._chkTea_0 = New System.Windows.Forms.CheckBox
        Me._chkTea_3 = New System.Windows.Forms.CheckBox
        Me._chkCls_2 = New System.Windows.Forms.CheckBox
        Me._chkCls_1 = New System.Windows.Forms.CheckBox
        Me._chkCls_0 = New System.Windows.Forms.CheckBox
        Me._chkCls_3 = New System.Windows.Forms.CheckBox
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me._Option2_20 = New System.Windows.Forms.RadioButton
        Me._Option2_15 = New System.Windows.Forms.RadioButton
        Me._Option2_14 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._Optsize_6 = New System.Windows.Forms.RadioButton
        Me._Optsize_5 = New System.Windows.Forms.RadioButton
        Me._Optsize_4 = New System.Windows.Forms.RadioButton
        Me._Optsize_3 = New System.Windows.Forms.RadioButton
        Me._Optsize_2 = New System.Windows.Forms.RadioButton
        Me._Optsize_1 = New System.Windows.Forms.RadioButton
        Me._Optsize_0 = New System.Windows.Forms.RadioButton
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me._txtRom_3 = New System.Windows.Forms.Label
        Me._txtRom_2 = New System.Windows.Forms.Label
        Me._txtRom_1 = New System.Windows.Forms.Label
        Me._txtRom_0 = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._txtTea_3 = New System.Windows.Forms.Label
        Me._txtTea_2 = New System.Windows.Forms.Label
        Me._txtTea_1 = New System.Windows.Forms.Label
        Me._txtTea_0 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._txtCls_3 = New System.Windows.Forms.Label
        Me._txtCls_2 = New System.Windows.Forms.Label
        Me._txtCls_1 = New System.Windows.Forms.Label
        Me._txtCls_0 = New System.Windows.Forms.Label
        Me.LineSControl1 = New NordaLix.LineSControl
        Me.LineSControl2 = New NordaLix.LineSControl
        Me.Frame6.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.LineSControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LineSControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_comPrnSetOK_2
        '
        Me._comPrnSetOK_2.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comPrnSetOK_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_2.Location = New System.Drawing.Point(16, 120)
        Me._comPrnSetOK_2.Name = "_comPrnSetOK_2"
        Me._comPrnSetOK_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_2.Size = New System.Drawing.Size(113, 49)
        Me._comPrnSetOK_2.TabIndex = 59
        Me._comPrnSetOK_2.Tag = 2
        Me._comPrnSetOK_2.Text = "HTML 出力"
        Me.ToolTip1.SetToolTip(Me._comPrnSetOK_2, "印刷のメニューを開きます")
        Me._comPrnSetOK_2.UseVisualStyleBackColor = False
        '
        'CommandDate
        '
        Me.CommandDate.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandDate.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDate.Location = New System.Drawing.Point(176, 240)
        Me.CommandDate.Name = "CommandDate"
        Me.CommandDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDate.Size = New System.Drawing.Size(73, 18)
        Me.CommandDate.TabIndex = 26
        Me.CommandDate.Text = "日付設定"
        Me.ToolTip1.SetToolTip(Me.CommandDate, "プリンタの設定ウインドウを開きます")
        Me.CommandDate.UseVisualStyleBackColor = False
        '
        'CheckDATE
        '
        Me.CheckDATE.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDATE.Location = New System.Drawing.Point(16, 243)
        Me.CheckDATE.Name = "CheckDATE"
        Me.CheckDATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDATE.Size = New System.Drawing.Size(161, 15)
        Me.CheckDATE.TabIndex = 25
        Me.CheckDATE.Text = "曜日欄に日付も出力する"
        Me.ToolTip1.SetToolTip(Me.CheckDATE, "チェックするとフォントサイズを自動計算して一覧を一枚に納めます")
        Me.CheckDATE.UseVisualStyleBackColor = False
        '
        'CheckFRAME
        '
        Me.CheckFRAME.BackColor = System.Drawing.SystemColors.Control
        Me.CheckFRAME.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckFRAME.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckFRAME.Location = New System.Drawing.Point(16, 218)
        Me.CheckFRAME.Name = "CheckFRAME"
        Me.CheckFRAME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckFRAME.Size = New System.Drawing.Size(180, 15)
        Me.CheckFRAME.TabIndex = 24
        Me.CheckFRAME.Text = "フレームを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckFRAME, "チェックすると選択科目の名称を小さく印字します")
        Me.CheckFRAME.UseVisualStyleBackColor = False
        '
        'ChkScls
        '
        Me.ChkScls.BackColor = System.Drawing.SystemColors.Control
        Me.ChkScls.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkScls.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkScls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkScls.Location = New System.Drawing.Point(32, 200)
        Me.ChkScls.Name = "ChkScls"
        Me.ChkScls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkScls.Size = New System.Drawing.Size(233, 15)
        Me.ChkScls.TabIndex = 23
        Me.ChkScls.Text = "選択で1-1､1-2の複数のｸﾗｽを、1-12と印字"
        Me.ToolTip1.SetToolTip(Me.ChkScls, "チェックすると選択科目の名称を小さく印字します")
        Me.ChkScls.UseVisualStyleBackColor = False
        '
        'chksen
        '
        Me.chksen.BackColor = System.Drawing.SystemColors.Control
        Me.chksen.Cursor = System.Windows.Forms.Cursors.Default
        Me.chksen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chksen.Location = New System.Drawing.Point(16, 184)
        Me.chksen.Name = "chksen"
        Me.chksen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chksen.Size = New System.Drawing.Size(244, 15)
        Me.chksen.TabIndex = 13
        Me.chksen.Text = "選択授業名とその内容を詳細に出力"
        Me.ToolTip1.SetToolTip(Me.chksen, "チェックすると選択科目の名称を小さく印字します")
        Me.chksen.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(8, 48)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(87, 17)
        Me._Option1_2.TabIndex = 12
        Me._Option1_2.TabStop = True
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Option1_2, "一覧などの出力に略称２を使用します")
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(8, 32)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(87, 17)
        Me._Option1_1.TabIndex = 11
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Option1_1, "一覧などの出力に略称１を使用します")
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(8, 16)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(81, 17)
        Me._Option1_0.TabIndex = 10
        Me._Option1_0.TabStop = True
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Option1_0, "一覧などの出力に名称を使用します")
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._optLetter_6)
        Me.Frame6.Controls.Add(Me._optLetter_5)
        Me.Frame6.Controls.Add(Me._optLetter_4)
        Me.Frame6.Controls.Add(Me._optLetter_3)
        Me.Frame6.Controls.Add(Me._optLetter_2)
        Me.Frame6.Controls.Add(Me._optLetter_1)
        Me.Frame6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(312, 80)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(83, 111)
        Me.Frame6.TabIndex = 2
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "出力文字数"
        Me.ToolTip1.SetToolTip(Me.Frame6, "印刷の文字数を指定します")
        '
        '_optLetter_6
        '
        Me._optLetter_6.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_6.Location = New System.Drawing.Point(6, 91)
        Me._optLetter_6.Name = "_optLetter_6"
        Me._optLetter_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_6.Size = New System.Drawing.Size(75, 15)
        Me._optLetter_6.TabIndex = 8
        Me._optLetter_6.TabStop = True
        Me._optLetter_6.Tag = 6
        Me._optLetter_6.Text = "６文字以上"
        Me._optLetter_6.UseVisualStyleBackColor = False
        '
        '_optLetter_5
        '
        Me._optLetter_5.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_5.Location = New System.Drawing.Point(6, 76)
        Me._optLetter_5.Name = "_optLetter_5"
        Me._optLetter_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_5.Size = New System.Drawing.Size(59, 15)
        Me._optLetter_5.TabIndex = 7
        Me._optLetter_5.TabStop = True
        Me._optLetter_5.Tag = 5
        Me._optLetter_5.Text = "５文字"
        Me._optLetter_5.UseVisualStyleBackColor = False
        '
        '_optLetter_4
        '
        Me._optLetter_4.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_4.Location = New System.Drawing.Point(6, 61)
        Me._optLetter_4.Name = "_optLetter_4"
        Me._optLetter_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_4.Size = New System.Drawing.Size(59, 15)
        Me._optLetter_4.TabIndex = 6
        Me._optLetter_4.TabStop = True
        Me._optLetter_4.Tag = 4
        Me._optLetter_4.Text = "４文字"
        Me._optLetter_4.UseVisualStyleBackColor = False
        '
        '_optLetter_3
        '
        Me._optLetter_3.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_3.Checked = True
        Me._optLetter_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_3.Location = New System.Drawing.Point(6, 46)
        Me._optLetter_3.Name = "_optLetter_3"
        Me._optLetter_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_3.Size = New System.Drawing.Size(59, 15)
        Me._optLetter_3.TabIndex = 5
        Me._optLetter_3.TabStop = True
        Me._optLetter_3.Tag = 3
        Me._optLetter_3.Text = "３文字"
        Me._optLetter_3.UseVisualStyleBackColor = False
        '
        '_optLetter_2
        '
        Me._optLetter_2.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_2.Location = New System.Drawing.Point(6, 31)
        Me._optLetter_2.Name = "_optLetter_2"
        Me._optLetter_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_2.Size = New System.Drawing.Size(59, 15)
        Me._optLetter_2.TabIndex = 4
        Me._optLetter_2.TabStop = True
        Me._optLetter_2.Tag = 2
        Me._optLetter_2.Text = "２文字"
        Me._optLetter_2.UseVisualStyleBackColor = False
        '
        '_optLetter_1
        '
        Me._optLetter_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLetter_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLetter_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optLetter_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLetter_1.Location = New System.Drawing.Point(6, 16)
        Me._optLetter_1.Name = "_optLetter_1"
        Me._optLetter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLetter_1.Size = New System.Drawing.Size(59, 15)
        Me._optLetter_1.TabIndex = 3
        Me._optLetter_1.TabStop = True
        Me._optLetter_1.Tag = 1
        Me._optLetter_1.Text = "１文字"
        Me._optLetter_1.UseVisualStyleBackColor = False
        '
        '_comPrnSetOK_0
        '
        Me._comPrnSetOK_0.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comPrnSetOK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_0.Location = New System.Drawing.Point(408, 208)
        Me._comPrnSetOK_0.Name = "_comPrnSetOK_0"
        Me._comPrnSetOK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_0.Size = New System.Drawing.Size(129, 49)
        Me._comPrnSetOK_0.TabIndex = 0
        Me._comPrnSetOK_0.Tag = 0
        Me._comPrnSetOK_0.Text = "閉じる"
        Me.ToolTip1.SetToolTip(Me._comPrnSetOK_0, "設定のウインドウを閉じます")
        Me._comPrnSetOK_0.UseVisualStyleBackColor = False
        '
        '_chkRom_0
        '
        Me._chkRom_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkRom_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRom_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._chkRom_0.Location = New System.Drawing.Point(8, 16)
        Me._chkRom_0.Name = "_chkRom_0"
        Me._chkRom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRom_0.Size = New System.Drawing.Size(65, 15)
        Me._chkRom_0.TabIndex = 50
        Me._chkRom_0.Tag = 0
        Me._chkRom_0.Text = "科目名"
        Me.ToolTip1.SetToolTip(Me._chkRom_0, "チェックすると科目名を出力します")
        Me._chkRom_0.UseVisualStyleBackColor = False
        '
        '_chkRom_1
        '
        Me._chkRom_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkRom_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRom_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._chkRom_1.Location = New System.Drawing.Point(8, 32)
        Me._chkRom_1.Name = "_chkRom_1"
        Me._chkRom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRom_1.Size = New System.Drawing.Size(65, 15)
        Me._chkRom_1.TabIndex = 49
        Me._chkRom_1.Tag = 1
        Me._chkRom_1.Text = "先生名"
        Me.ToolTip1.SetToolTip(Me._chkRom_1, "チェックすると先生名を出力します")
        Me._chkRom_1.UseVisualStyleBackColor = False
        '
        '_chkRom_2
        '
        Me._chkRom_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkRom_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRom_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._chkRom_2.Location = New System.Drawing.Point(8, 64)
        Me._chkRom_2.Name = "_chkRom_2"
        Me._chkRom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRom_2.Size = New System.Drawing.Size(67, 15)
        Me._chkRom_2.TabIndex = 48
        Me._chkRom_2.Tag = 2
        Me._chkRom_2.Text = "授業ＩＤ"
        Me.ToolTip1.SetToolTip(Me._chkRom_2, "チェックすると授業ＩＤを出力します")
        Me._chkRom_2.UseVisualStyleBackColor = False
        '
        '_chkRom_3
        '
        Me._chkRom_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkRom_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRom_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._chkRom_3.Location = New System.Drawing.Point(8, 48)
        Me._chkRom_3.Name = "_chkRom_3"
        Me._chkRom_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRom_3.Size = New System.Drawing.Size(67, 15)
        Me._chkRom_3.TabIndex = 47
        Me._chkRom_3.Tag = 3
        Me._chkRom_3.Text = "クラス名"
        Me.ToolTip1.SetToolTip(Me._chkRom_3, "チェックするとクラス名を出力します")
        Me._chkRom_3.UseVisualStyleBackColor = False
        '
        '_chkTea_2
        '
        Me._chkTea_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkTea_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTea_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkTea_2.Location = New System.Drawing.Point(7, 64)
        Me._chkTea_2.Name = "_chkTea_2"
        Me._chkTea_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTea_2.Size = New System.Drawing.Size(73, 15)
        Me._chkTea_2.TabIndex = 41
        Me._chkTea_2.Tag = 2
        Me._chkTea_2.Text = "授業ＩＤ"
        Me.ToolTip1.SetToolTip(Me._chkTea_2, "チェックすると授業ＩＤを出力します")
        Me._chkTea_2.UseVisualStyleBackColor = False
        '
        '_chkTea_1
        '
        Me._chkTea_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkTea_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTea_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkTea_1.Location = New System.Drawing.Point(7, 32)
        Me._chkTea_1.Name = "_chkTea_1"
        Me._chkTea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTea_1.Size = New System.Drawing.Size(73, 15)
        Me._chkTea_1.TabIndex = 40
        Me._chkTea_1.Tag = 1
        Me._chkTea_1.Text = "クラス名"
        Me.ToolTip1.SetToolTip(Me._chkTea_1, "チェックするとクラス名を出力します")
        Me._chkTea_1.UseVisualStyleBackColor = False
        '
        '_chkTea_0
        '
        Me._chkTea_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkTea_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTea_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkTea_0.Location = New System.Drawing.Point(7, 16)
        Me._chkTea_0.Name = "_chkTea_0"
        Me._chkTea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTea_0.Size = New System.Drawing.Size(73, 15)
        Me._chkTea_0.TabIndex = 39
        Me._chkTea_0.Tag = 0
        Me._chkTea_0.Text = "科目名"
        Me.ToolTip1.SetToolTip(Me._chkTea_0, "チェックすると科目名を出力します")
        Me._chkTea_0.UseVisualStyleBackColor = False
        '
        '_chkTea_3
        '
        Me._chkTea_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkTea_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTea_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkTea_3.Location = New System.Drawing.Point(8, 48)
        Me._chkTea_3.Name = "_chkTea_3"
        Me._chkTea_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTea_3.Size = New System.Drawing.Size(73, 15)
        Me._chkTea_3.TabIndex = 38
        Me._chkTea_3.Tag = 3
        Me._chkTea_3.Text = "教室名"
        Me.ToolTip1.SetToolTip(Me._chkTea_3, "チェックすると教室名を出力します")
        Me._chkTea_3.UseVisualStyleBackColor = False
        '
        '_chkCls_2
        '
        Me._chkCls_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkCls_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCls_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkCls_2.Location = New System.Drawing.Point(8, 64)
        Me._chkCls_2.Name = "_chkCls_2"
        Me._chkCls_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCls_2.Size = New System.Drawing.Size(67, 15)
        Me._chkCls_2.TabIndex = 32
        Me._chkCls_2.Tag = 2
        Me._chkCls_2.Text = "授業ＩＤ"
        Me.ToolTip1.SetToolTip(Me._chkCls_2, "チェックすると授業ＩＤを出力します")
        Me._chkCls_2.UseVisualStyleBackColor = False
        '
        '_chkCls_1
        '
        Me._chkCls_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkCls_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCls_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkCls_1.Location = New System.Drawing.Point(8, 32)
        Me._chkCls_1.Name = "_chkCls_1"
        Me._chkCls_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCls_1.Size = New System.Drawing.Size(65, 15)
        Me._chkCls_1.TabIndex = 31
        Me._chkCls_1.Tag = 1
        Me._chkCls_1.Text = "先生名"
        Me.ToolTip1.SetToolTip(Me._chkCls_1, "チェックすると先生名を出力します")
        Me._chkCls_1.UseVisualStyleBackColor = False
        '
        '_chkCls_0
        '
        Me._chkCls_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkCls_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCls_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkCls_0.Location = New System.Drawing.Point(8, 16)
        Me._chkCls_0.Name = "_chkCls_0"
        Me._chkCls_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCls_0.Size = New System.Drawing.Size(65, 15)
        Me._chkCls_0.TabIndex = 30
        Me._chkCls_0.Tag = 0
        Me._chkCls_0.Text = "科目名"
        Me.ToolTip1.SetToolTip(Me._chkCls_0, "チェックすると科目名を出力します")
        Me._chkCls_0.UseVisualStyleBackColor = False
        '
        '_chkCls_3
        '
        Me._chkCls_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkCls_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCls_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._chkCls_3.Location = New System.Drawing.Point(8, 48)
        Me._chkCls_3.Name = "_chkCls_3"
        Me._chkCls_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCls_3.Size = New System.Drawing.Size(67, 15)
        Me._chkCls_3.TabIndex = 29
        Me._chkCls_3.Tag = 3
        Me._chkCls_3.Text = "教室名"
        Me.ToolTip1.SetToolTip(Me._chkCls_3, "チェックすると教室名を出力します")
        Me._chkCls_3.UseVisualStyleBackColor = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me._comPrnSetOK_2)
        Me.Frame9.Controls.Add(Me._Option2_20)
        Me.Frame9.Controls.Add(Me._Option2_15)
        Me.Frame9.Controls.Add(Me._Option2_14)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(400, 4)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(140, 185)
        Me.Frame9.TabIndex = 55
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "HTML出力"
        '
        '_Option2_20
        '
        Me._Option2_20.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Option2_20.Location = New System.Drawing.Point(8, 72)
        Me._Option2_20.Name = "_Option2_20"
        Me._Option2_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_20.Size = New System.Drawing.Size(129, 17)
        Me._Option2_20.TabIndex = 58
        Me._Option2_20.TabStop = True
        Me._Option2_20.Tag = 20
        Me._Option2_20.Text = "教室時間割ページ"
        Me._Option2_20.UseVisualStyleBackColor = False
        '
        '_Option2_15
        '
        Me._Option2_15.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Option2_15.Location = New System.Drawing.Point(8, 48)
        Me._Option2_15.Name = "_Option2_15"
        Me._Option2_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_15.Size = New System.Drawing.Size(129, 17)
        Me._Option2_15.TabIndex = 57
        Me._Option2_15.TabStop = True
        Me._Option2_15.Tag = 15
        Me._Option2_15.Text = "クラス時間割ページ"
        Me._Option2_15.UseVisualStyleBackColor = False
        '
        '_Option2_14
        '
        Me._Option2_14.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Option2_14.Location = New System.Drawing.Point(8, 24)
        Me._Option2_14.Name = "_Option2_14"
        Me._Option2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_14.Size = New System.Drawing.Size(129, 17)
        Me._Option2_14.TabIndex = 56
        Me._Option2_14.TabStop = True
        Me._Option2_14.Tag = 14
        Me._Option2_14.Text = "先生時間割ページ"
        Me._Option2_14.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Optsize_6)
        Me.Frame2.Controls.Add(Me._Optsize_5)
        Me.Frame2.Controls.Add(Me._Optsize_4)
        Me.Frame2.Controls.Add(Me._Optsize_3)
        Me.Frame2.Controls.Add(Me._Optsize_2)
        Me.Frame2.Controls.Add(Me._Optsize_1)
        Me.Frame2.Controls.Add(Me._Optsize_0)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 43)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(265, 32)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "文字サイズ"
        '
        '_Optsize_6
        '
        Me._Optsize_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_6.Location = New System.Drawing.Point(226, 14)
        Me._Optsize_6.Name = "_Optsize_6"
        Me._Optsize_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_6.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_6.TabIndex = 22
        Me._Optsize_6.TabStop = True
        Me._Optsize_6.Tag = 6
        Me._Optsize_6.Text = "+4"
        Me._Optsize_6.UseVisualStyleBackColor = False
        '
        '_Optsize_5
        '
        Me._Optsize_5.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_5.Location = New System.Drawing.Point(191, 14)
        Me._Optsize_5.Name = "_Optsize_5"
        Me._Optsize_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_5.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_5.TabIndex = 21
        Me._Optsize_5.TabStop = True
        Me._Optsize_5.Tag = 5
        Me._Optsize_5.Text = "+3"
        Me._Optsize_5.UseVisualStyleBackColor = False
        '
        '_Optsize_4
        '
        Me._Optsize_4.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_4.Location = New System.Drawing.Point(156, 14)
        Me._Optsize_4.Name = "_Optsize_4"
        Me._Optsize_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_4.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_4.TabIndex = 20
        Me._Optsize_4.TabStop = True
        Me._Optsize_4.Tag = 4
        Me._Optsize_4.Text = "+2"
        Me._Optsize_4.UseVisualStyleBackColor = False
        '
        '_Optsize_3
        '
        Me._Optsize_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_3.Location = New System.Drawing.Point(120, 14)
        Me._Optsize_3.Name = "_Optsize_3"
        Me._Optsize_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_3.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_3.TabIndex = 19
        Me._Optsize_3.TabStop = True
        Me._Optsize_3.Tag = 3
        Me._Optsize_3.Text = "+1"
        Me._Optsize_3.UseVisualStyleBackColor = False
        '
        '_Optsize_2
        '
        Me._Optsize_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_2.Checked = True
        Me._Optsize_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_2.Location = New System.Drawing.Point(84, 14)
        Me._Optsize_2.Name = "_Optsize_2"
        Me._Optsize_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_2.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_2.TabIndex = 18
        Me._Optsize_2.TabStop = True
        Me._Optsize_2.Tag = 2
        Me._Optsize_2.Text = "+0"
        Me._Optsize_2.UseVisualStyleBackColor = False
        '
        '_Optsize_1
        '
        Me._Optsize_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_1.Location = New System.Drawing.Point(48, 14)
        Me._Optsize_1.Name = "_Optsize_1"
        Me._Optsize_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_1.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_1.TabIndex = 17
        Me._Optsize_1.TabStop = True
        Me._Optsize_1.Tag = 1
        Me._Optsize_1.Text = "-1"
        Me._Optsize_1.UseVisualStyleBackColor = False
        '
        '_Optsize_0
        '
        Me._Optsize_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optsize_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsize_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsize_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsize_0.Location = New System.Drawing.Point(12, 14)
        Me._Optsize_0.Name = "_Optsize_0"
        Me._Optsize_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsize_0.Size = New System.Drawing.Size(35, 14)
        Me._Optsize_0.TabIndex = 16
        Me._Optsize_0.TabStop = True
        Me._Optsize_0.Tag = 0
        Me._Optsize_0.Text = "-2"
        Me._Optsize_0.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._Option1_2)
        Me.Frame7.Controls.Add(Me._Option1_1)
        Me.Frame7.Controls.Add(Me._Option1_0)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(280, 4)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(116, 70)
        Me.Frame7.TabIndex = 9
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "略称の使用"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(265, 38)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "戻り先ページの設定"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(8, 14)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(249, 18)
        Me.Text1.TabIndex = 14
        Me.Text1.Text = "index.html"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Frame8)
        Me.Frame3.Controls.Add(Me.Frame4)
        Me.Frame3.Controls.Add(Me.Frame5)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 78)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(300, 100)
        Me.Frame3.TabIndex = 27
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "HTMLファイルへ出力する項目"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me._chkRom_0)
        Me.Frame8.Controls.Add(Me._chkRom_1)
        Me.Frame8.Controls.Add(Me._chkRom_2)
        Me.Frame8.Controls.Add(Me._chkRom_3)
        Me.Frame8.Controls.Add(Me._txtRom_3)
        Me.Frame8.Controls.Add(Me._txtRom_2)
        Me.Frame8.Controls.Add(Me._txtRom_1)
        Me.Frame8.Controls.Add(Me._txtRom_0)
        Me.Frame8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Location = New System.Drawing.Point(203, 14)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(88, 81)
        Me.Frame8.TabIndex = 46
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "教室の出力"
        '
        '_txtRom_3
        '
        Me._txtRom_3.BackColor = System.Drawing.Color.White
        Me._txtRom_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtRom_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtRom_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtRom_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtRom_3.Location = New System.Drawing.Point(0, 32)
        Me._txtRom_3.Name = "_txtRom_3"
        Me._txtRom_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRom_3.Size = New System.Drawing.Size(20, 14)
        Me._txtRom_3.TabIndex = 54
        Me._txtRom_3.Tag = 3
        Me._txtRom_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtRom_3.Visible = False
        '
        '_txtRom_2
        '
        Me._txtRom_2.BackColor = System.Drawing.Color.White
        Me._txtRom_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtRom_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtRom_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtRom_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtRom_2.Location = New System.Drawing.Point(0, 48)
        Me._txtRom_2.Name = "_txtRom_2"
        Me._txtRom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRom_2.Size = New System.Drawing.Size(20, 14)
        Me._txtRom_2.TabIndex = 53
        Me._txtRom_2.Tag = 2
        Me._txtRom_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtRom_2.Visible = False
        '
        '_txtRom_1
        '
        Me._txtRom_1.BackColor = System.Drawing.Color.White
        Me._txtRom_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtRom_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtRom_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtRom_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtRom_1.Location = New System.Drawing.Point(0, 16)
        Me._txtRom_1.Name = "_txtRom_1"
        Me._txtRom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRom_1.Size = New System.Drawing.Size(20, 14)
        Me._txtRom_1.TabIndex = 52
        Me._txtRom_1.Tag = 1
        Me._txtRom_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtRom_1.Visible = False
        '
        '_txtRom_0
        '
        Me._txtRom_0.BackColor = System.Drawing.Color.White
        Me._txtRom_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtRom_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtRom_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtRom_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtRom_0.Location = New System.Drawing.Point(0, 0)
        Me._txtRom_0.Name = "_txtRom_0"
        Me._txtRom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRom_0.Size = New System.Drawing.Size(20, 14)
        Me._txtRom_0.TabIndex = 51
        Me._txtRom_0.Tag = 0
        Me._txtRom_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtRom_0.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._chkTea_2)
        Me.Frame4.Controls.Add(Me._chkTea_1)
        Me.Frame4.Controls.Add(Me._chkTea_0)
        Me.Frame4.Controls.Add(Me._chkTea_3)
        Me.Frame4.Controls.Add(Me._txtTea_3)
        Me.Frame4.Controls.Add(Me._txtTea_2)
        Me.Frame4.Controls.Add(Me._txtTea_1)
        Me.Frame4.Controls.Add(Me._txtTea_0)
        Me.Frame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame4.Location = New System.Drawing.Point(107, 14)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(88, 81)
        Me.Frame4.TabIndex = 37
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "先生の出力"
        '
        '_txtTea_3
        '
        Me._txtTea_3.BackColor = System.Drawing.Color.White
        Me._txtTea_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtTea_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtTea_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtTea_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtTea_3.Location = New System.Drawing.Point(0, 32)
        Me._txtTea_3.Name = "_txtTea_3"
        Me._txtTea_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTea_3.Size = New System.Drawing.Size(20, 14)
        Me._txtTea_3.TabIndex = 45
        Me._txtTea_3.Tag = 3
        Me._txtTea_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtTea_3.Visible = False
        '
        '_txtTea_2
        '
        Me._txtTea_2.BackColor = System.Drawing.Color.White
        Me._txtTea_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtTea_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtTea_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtTea_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtTea_2.Location = New System.Drawing.Point(0, 48)
        Me._txtTea_2.Name = "_txtTea_2"
        Me._txtTea_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTea_2.Size = New System.Drawing.Size(20, 14)
        Me._txtTea_2.TabIndex = 44
        Me._txtTea_2.Tag = 2
        Me._txtTea_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtTea_2.Visible = False
        '
        '_txtTea_1
        '
        Me._txtTea_1.BackColor = System.Drawing.Color.White
        Me._txtTea_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtTea_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtTea_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtTea_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtTea_1.Location = New System.Drawing.Point(0, 16)
        Me._txtTea_1.Name = "_txtTea_1"
        Me._txtTea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTea_1.Size = New System.Drawing.Size(20, 14)
        Me._txtTea_1.TabIndex = 43
        Me._txtTea_1.Tag = 1
        Me._txtTea_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtTea_1.Visible = False
        '
        '_txtTea_0
        '
        Me._txtTea_0.BackColor = System.Drawing.Color.White
        Me._txtTea_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtTea_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtTea_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtTea_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtTea_0.Location = New System.Drawing.Point(0, 0)
        Me._txtTea_0.Name = "_txtTea_0"
        Me._txtTea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTea_0.Size = New System.Drawing.Size(20, 14)
        Me._txtTea_0.TabIndex = 42
        Me._txtTea_0.Tag = 0
        Me._txtTea_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtTea_0.Visible = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._chkCls_2)
        Me.Frame5.Controls.Add(Me._chkCls_1)
        Me.Frame5.Controls.Add(Me._chkCls_0)
        Me.Frame5.Controls.Add(Me._chkCls_3)
        Me.Frame5.Controls.Add(Me._txtCls_3)
        Me.Frame5.Controls.Add(Me._txtCls_2)
        Me.Frame5.Controls.Add(Me._txtCls_1)
        Me.Frame5.Controls.Add(Me._txtCls_0)
        Me.Frame5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame5.Location = New System.Drawing.Point(8, 14)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(88, 81)
        Me.Frame5.TabIndex = 28
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "クラスの出力"
        '
        '_txtCls_3
        '
        Me._txtCls_3.BackColor = System.Drawing.Color.White
        Me._txtCls_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCls_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtCls_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtCls_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtCls_3.Location = New System.Drawing.Point(0, 32)
        Me._txtCls_3.Name = "_txtCls_3"
        Me._txtCls_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCls_3.Size = New System.Drawing.Size(20, 14)
        Me._txtCls_3.TabIndex = 36
        Me._txtCls_3.Tag = 3
        Me._txtCls_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtCls_3.Visible = False
        '
        '_txtCls_2
        '
        Me._txtCls_2.BackColor = System.Drawing.Color.White
        Me._txtCls_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCls_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtCls_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtCls_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtCls_2.Location = New System.Drawing.Point(0, 48)
        Me._txtCls_2.Name = "_txtCls_2"
        Me._txtCls_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCls_2.Size = New System.Drawing.Size(20, 14)
        Me._txtCls_2.TabIndex = 35
        Me._txtCls_2.Tag = 2
        Me._txtCls_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtCls_2.Visible = False
        '
        '_txtCls_1
        '
        Me._txtCls_1.BackColor = System.Drawing.Color.White
        Me._txtCls_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCls_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtCls_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtCls_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtCls_1.Location = New System.Drawing.Point(0, 16)
        Me._txtCls_1.Name = "_txtCls_1"
        Me._txtCls_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCls_1.Size = New System.Drawing.Size(20, 14)
        Me._txtCls_1.TabIndex = 34
        Me._txtCls_1.Tag = 1
        Me._txtCls_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtCls_1.Visible = False
        '
        '_txtCls_0
        '
        Me._txtCls_0.BackColor = System.Drawing.Color.White
        Me._txtCls_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCls_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtCls_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtCls_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtCls_0.Location = New System.Drawing.Point(0, 0)
        Me._txtCls_0.Name = "_txtCls_0"
        Me._txtCls_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCls_0.Size = New System.Drawing.Size(20, 14)
        Me._txtCls_0.TabIndex = 33
        Me._txtCls_0.Tag = 0
        Me._txtCls_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtCls_0.Visible = False
        '
        'LineSControl1
        '
        Me.LineSControl1.BackColor = System.Drawing.Color.Transparent
        Me.LineSControl1.BackgroundImage = CType(resources.GetObject("LineSControl1.BackgroundImage"), System.Drawing.Image)
        Me.LineSControl1.LineColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LineSControl1.LineWidth = 3.0!
        Me.LineSControl1.Location = New System.Drawing.Point(394, -2)
        Me.LineSControl1.Name = "LineSControl1"
        Me.LineSControl1.Size = New System.Drawing.Size(152, 195)
        Me.LineSControl1.TabIndex = 56
        Me.LineSControl1.TabStop = False
        '
        'LineSControl2
        '
        Me.LineSControl2.BackColor = System.Drawing.Color.Transparent
        Me.LineSControl2.BackgroundImage = CType(resources.GetObject("LineSControl2.BackgroundImage"), System.Drawing.Image)
        Me.LineSControl2.LineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LineSControl2.LineWidth = 2.0!
        Me.LineSControl2.Location = New System.Drawing.Point(8, 179)
        Me.LineSControl2.Name = "LineSControl2"
        Me.LineSControl2.Size = New System.Drawing.Size(300, 58)
        Me.LineSControl2.TabIndex = 57
        Me.LineSControl2.TabStop = False
        '
        'fmdcPrnSettei2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(548, 268)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.CommandDate)
        Me.Controls.Add(Me.CheckDATE)
        Me.Controls.Add(Me.CheckFRAME)
        Me.Controls.Add(Me.ChkScls)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.chksen)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._comPrnSetOK_0)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.LineSControl1)
        Me.Controls.Add(Me.LineSControl2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmdcPrnSettei2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "HTML出力設定 & 出力"
        Me.Frame6.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.LineSControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LineSControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
