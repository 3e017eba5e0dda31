<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSinki
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = fmdiNenkan
	End Sub
	'フォームが dispose をオーバーライドしてコンポーネントリストをクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です 。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents _ComOkCan_2 As System.Windows.Forms.Button
	Public WithEvents _ComOkCan_1 As System.Windows.Forms.Button
	Public WithEvents _ComOkCan_0 As System.Windows.Forms.Button
	Public WithEvents txtJikanFile As System.Windows.Forms.TextBox
	Public WithEvents txtNendo As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSinki))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me._ComOkCan_2 = New System.Windows.Forms.Button
        Me._ComOkCan_1 = New System.Windows.Forms.Button
        Me._ComOkCan_0 = New System.Windows.Forms.Button
        Me.txtJikanFile = New System.Windows.Forms.TextBox
        Me.txtNendo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(16, 60)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(217, 16)
        Me.Check1.TabIndex = 8
        Me.Check1.Text = "帯（スライド）時間割で運用する"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_ComOkCan_2
        '
        Me._ComOkCan_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_2.Location = New System.Drawing.Point(200, 84)
        Me._ComOkCan_2.Name = "_ComOkCan_2"
        Me._ComOkCan_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_2.Size = New System.Drawing.Size(73, 23)
        Me._ComOkCan_2.TabIndex = 6
        Me._ComOkCan_2.Tag = 2
        Me._ComOkCan_2.Text = "参　照"
        Me._ComOkCan_2.UseVisualStyleBackColor = False
        '
        '_ComOkCan_1
        '
        Me._ComOkCan_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_1.Location = New System.Drawing.Point(112, 84)
        Me._ComOkCan_1.Name = "_ComOkCan_1"
        Me._ComOkCan_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_1.Size = New System.Drawing.Size(73, 23)
        Me._ComOkCan_1.TabIndex = 5
        Me._ComOkCan_1.Tag = 1
        Me._ComOkCan_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCan_1.UseVisualStyleBackColor = False
        '
        '_ComOkCan_0
        '
        Me._ComOkCan_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_0.Location = New System.Drawing.Point(24, 84)
        Me._ComOkCan_0.Name = "_ComOkCan_0"
        Me._ComOkCan_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_0.Size = New System.Drawing.Size(73, 23)
        Me._ComOkCan_0.TabIndex = 4
        Me._ComOkCan_0.Tag = 0
        Me._ComOkCan_0.Text = "Ｏ　Ｋ"
        Me._ComOkCan_0.UseVisualStyleBackColor = False
        '
        'txtJikanFile
        '
        Me.txtJikanFile.AcceptsReturn = True
        Me.txtJikanFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtJikanFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJikanFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJikanFile.Location = New System.Drawing.Point(90, 32)
        Me.txtJikanFile.MaxLength = 0
        Me.txtJikanFile.Name = "txtJikanFile"
        Me.txtJikanFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJikanFile.Size = New System.Drawing.Size(193, 19)
        Me.txtJikanFile.TabIndex = 3
        '
        'txtNendo
        '
        Me.txtNendo.AcceptsReturn = True
        Me.txtNendo.BackColor = System.Drawing.SystemColors.Window
        Me.txtNendo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNendo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNendo.Location = New System.Drawing.Point(90, 8)
        Me.txtNendo.MaxLength = 0
        Me.txtNendo.Name = "txtNendo"
        Me.txtNendo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNendo.Size = New System.Drawing.Size(73, 19)
        Me.txtNendo.TabIndex = 1
        Me.txtNendo.Text = "2019"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(168, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "(1901～2099)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(75, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "時間割ファイル"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "年度（西暦４桁）"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSinki
        '
        Me.AcceptButton = Me._ComOkCan_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(290, 115)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._ComOkCan_2)
        Me.Controls.Add(Me._ComOkCan_1)
        Me.Controls.Add(Me._ComOkCan_0)
        Me.Controls.Add(Me.txtJikanFile)
        Me.Controls.Add(Me.txtNendo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(187, 133)
        Me.Name = "frmSinki"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "年間実績の設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
