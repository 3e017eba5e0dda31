Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTClassSEL
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CheckNCG As System.Windows.Forms.CheckBox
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTClassSEL))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me._comSenPrn1_0 = New System.Windows.Forms.Button
		Me._comSenPrn1_1 = New System.Windows.Forms.Button
		Me._comSenPrn1_2 = New System.Windows.Forms.Button
		Me._comSenPrn1_3 = New System.Windows.Forms.Button
		Me.CheckNCG = New System.Windows.Forms.CheckBox
		Me._txtSenPrin_0 = New System.Windows.Forms.TextBox
		Me._comSenPrn1_5 = New System.Windows.Forms.Button
		Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox
		Me._comSenPrn1_4 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(232, 8)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(76, 20)
		Me.Combo2.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年にチェックをつけます")
		Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_0.Location = New System.Drawing.Point(8, 8)
		Me._comSenPrn1_0.Name = "_comSenPrn1_0"
		Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_0.Size = New System.Drawing.Size(57, 20)
		Me._comSenPrn1_0.TabIndex = 6
		Me._comSenPrn1_0.Tag = 0
		Me._comSenPrn1_0.Text = "完 了"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "選択されたクラスを出力します")
		Me._comSenPrn1_0.UseVisualStyleBackColor = False
		Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_1.Location = New System.Drawing.Point(70, 8)
		Me._comSenPrn1_1.Name = "_comSenPrn1_1"
		Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_1.Size = New System.Drawing.Size(56, 20)
		Me._comSenPrn1_1.TabIndex = 5
		Me._comSenPrn1_1.Tag = 1
		Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "取りやめます")
		Me._comSenPrn1_1.UseVisualStyleBackColor = False
		Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_2.Location = New System.Drawing.Point(130, 8)
		Me._comSenPrn1_2.Name = "_comSenPrn1_2"
		Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_2.Size = New System.Drawing.Size(49, 20)
		Me._comSenPrn1_2.TabIndex = 4
		Me._comSenPrn1_2.Tag = 2
		Me._comSenPrn1_2.Text = "全選択"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_2, "すべての先生にチェックをつけます")
		Me._comSenPrn1_2.UseVisualStyleBackColor = False
		Me._comSenPrn1_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_3.Location = New System.Drawing.Point(180, 8)
		Me._comSenPrn1_3.Name = "_comSenPrn1_3"
		Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_3.Size = New System.Drawing.Size(49, 20)
		Me._comSenPrn1_3.TabIndex = 3
		Me._comSenPrn1_3.Tag = 3
		Me._comSenPrn1_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
		Me._comSenPrn1_3.UseVisualStyleBackColor = False
		Me.CheckNCG.BackColor = System.Drawing.SystemColors.Control
		Me.CheckNCG.Checked = True
		Me.CheckNCG.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckNCG.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckNCG.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CheckNCG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckNCG.Location = New System.Drawing.Point(8, 32)
		Me.CheckNCG.Name = "CheckNCG"
		Me.CheckNCG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckNCG.Size = New System.Drawing.Size(281, 17)
		Me.CheckNCG.TabIndex = 10
		Me.CheckNCG.Text = "監督するのは所属学年や受け持ちクラスに限定する"
		Me.CheckNCG.UseVisualStyleBackColor = False
		Me._txtSenPrin_0.AcceptsReturn = True
		Me._txtSenPrin_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtSenPrin_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._txtSenPrin_0.CausesValidation = False
		Me._txtSenPrin_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSenPrin_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtSenPrin_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSenPrin_0.Location = New System.Drawing.Point(8, 64)
		Me._txtSenPrin_0.MaxLength = 0
		Me._txtSenPrin_0.Name = "_txtSenPrin_0"
		Me._txtSenPrin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSenPrin_0.Size = New System.Drawing.Size(22, 16)
		Me._txtSenPrin_0.TabIndex = 0
		Me._txtSenPrin_0.TabStop = False
		Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtSenPrin_0.Visible = False
		Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_5.Location = New System.Drawing.Point(312, 8)
		Me._comSenPrn1_5.Name = "_comSenPrn1_5"
		Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_5.Size = New System.Drawing.Size(57, 20)
		Me._comSenPrn1_5.TabIndex = 8
		Me._comSenPrn1_5.Tag = 5
		Me._comSenPrn1_5.Text = "変更分"
		Me._comSenPrn1_5.UseVisualStyleBackColor = False
		Me._comSenPrn1_5.Visible = False
		Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSenPrn1_0.Location = New System.Drawing.Point(8, 96)
		Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
		Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSenPrn1_0.Size = New System.Drawing.Size(86, 15)
		Me._chkSenPrn1_0.TabIndex = 7
		Me._chkSenPrn1_0.UseVisualStyleBackColor = False
		Me._chkSenPrn1_0.Visible = False
		Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_4.Enabled = False
		Me._comSenPrn1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_4.Location = New System.Drawing.Point(376, 8)
		Me._comSenPrn1_4.Name = "_comSenPrn1_4"
		Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_4.Size = New System.Drawing.Size(81, 20)
		Me._comSenPrn1_4.TabIndex = 2
		Me._comSenPrn1_4.Tag = 4
		Me._comSenPrn1_4.Text = "表示頁切替"
		Me._comSenPrn1_4.UseVisualStyleBackColor = False
		Me._comSenPrn1_4.Visible = False
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(312, 8)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(65, 20)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "ﾍﾙﾌﾟ"
		Me.Command1.UseVisualStyleBackColor = False
		Me.AcceptButton = Me._comSenPrn1_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me._comSenPrn1_1
		Me.ClientSize = New System.Drawing.Size(532, 222)
		Me.Controls.Add(Me.CheckNCG)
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
		Me.Name = "frmTClassSEL"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "試験時間割のクラス設定"
		Me.ResumeLayout(False)
	End Sub

    Public chkSenPrn3() As System.Windows.Forms.CheckBox
    Public txtSenPrin() As System.Windows.Forms.TextBox
#End Region
End Class
