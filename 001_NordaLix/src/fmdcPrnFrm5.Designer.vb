<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fmdcPrnFrm5
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2019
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
	Public WithEvents _comSenPrn5_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn5_1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn5_2 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn5_3 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn5_4 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn5_6 As System.Windows.Forms.Button
	Public WithEvents _txtSenPrin_0 As System.Windows.Forms.TextBox
	Public WithEvents _chkSenPrn5_0 As System.Windows.Forms.CheckBox
'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
'Windows フォーム デザイナを使用して変更できます。
'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._comSenPrn5_0 = New System.Windows.Forms.Button()
		Me._comSenPrn5_1 = New System.Windows.Forms.Button()
		Me._comSenPrn5_2 = New System.Windows.Forms.Button()
		Me._comSenPrn5_3 = New System.Windows.Forms.Button()
		Me._comSenPrn5_4 = New System.Windows.Forms.Button()
		Me._comSenPrn5_6 = New System.Windows.Forms.Button()
		Me._txtSenPrin_0 = New System.Windows.Forms.TextBox()
		Me._chkSenPrn5_0 = New System.Windows.Forms.CheckBox()
		Me.SuspendLayout()
		'
		'_comSenPrn5_0
		'
		Me._comSenPrn5_0.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_0.Location = New System.Drawing.Point(2, 2)
		Me._comSenPrn5_0.Name = "_comSenPrn5_0"
		Me._comSenPrn5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_0.Size = New System.Drawing.Size(126, 20)
		Me._comSenPrn5_0.TabIndex = 0
		Me._comSenPrn5_0.Tag = 0
		Me._comSenPrn5_0.Text = "印刷"
		Me.ToolTip1.SetToolTip(Me._comSenPrn5_0, "指定された教室を出力します")
		Me._comSenPrn5_0.UseVisualStyleBackColor = False
		'
		'_comSenPrn5_1
		'
		Me._comSenPrn5_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_1.Location = New System.Drawing.Point(2, 23)
		Me._comSenPrn5_1.Name = "_comSenPrn5_1"
		Me._comSenPrn5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_1.Size = New System.Drawing.Size(54, 20)
		Me._comSenPrn5_1.TabIndex = 1
		Me._comSenPrn5_1.Tag = 1
		Me._comSenPrn5_1.Text = "ｷｬﾝｾﾙ"
		Me.ToolTip1.SetToolTip(Me._comSenPrn5_1, "処理を取りやめます")
		Me._comSenPrn5_1.UseVisualStyleBackColor = False
		'
		'_comSenPrn5_2
		'
		Me._comSenPrn5_2.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_2.Location = New System.Drawing.Point(131, 4)
		Me._comSenPrn5_2.Name = "_comSenPrn5_2"
		Me._comSenPrn5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_2.Size = New System.Drawing.Size(49, 20)
		Me._comSenPrn5_2.TabIndex = 2
		Me._comSenPrn5_2.Tag = 2
		Me._comSenPrn5_2.Text = "全選択"
		Me.ToolTip1.SetToolTip(Me._comSenPrn5_2, "全ての教室にチェックをつけます")
		Me._comSenPrn5_2.UseVisualStyleBackColor = False
		'
		'_comSenPrn5_3
		'
		Me._comSenPrn5_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_3.Location = New System.Drawing.Point(180, 4)
		Me._comSenPrn5_3.Name = "_comSenPrn5_3"
		Me._comSenPrn5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_3.Size = New System.Drawing.Size(49, 20)
		Me._comSenPrn5_3.TabIndex = 3
		Me._comSenPrn5_3.Tag = 3
		Me._comSenPrn5_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._comSenPrn5_3, "全ての教室のチェックをはずします")
		Me._comSenPrn5_3.UseVisualStyleBackColor = False
		'
		'_comSenPrn5_4
		'
		Me._comSenPrn5_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_4.Enabled = False
		Me._comSenPrn5_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_4.Location = New System.Drawing.Point(384, 4)
		Me._comSenPrn5_4.Name = "_comSenPrn5_4"
		Me._comSenPrn5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_4.Size = New System.Drawing.Size(89, 20)
		Me._comSenPrn5_4.TabIndex = 4
		Me._comSenPrn5_4.Tag = 4
		Me._comSenPrn5_4.Text = "表示頁切替"
		Me._comSenPrn5_4.UseVisualStyleBackColor = False
		Me._comSenPrn5_4.Visible = False
		'
		'_comSenPrn5_6
		'
		Me._comSenPrn5_6.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn5_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn5_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn5_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn5_6.Location = New System.Drawing.Point(58, 23)
		Me._comSenPrn5_6.Name = "_comSenPrn5_6"
		Me._comSenPrn5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn5_6.Size = New System.Drawing.Size(70, 20)
		Me._comSenPrn5_6.TabIndex = 6
		Me._comSenPrn5_6.Tag = 6
		Me._comSenPrn5_6.Text = "適用して戻る"
		Me.ToolTip1.SetToolTip(Me._comSenPrn5_6, "選択を反映して戻ります")
		Me._comSenPrn5_6.UseVisualStyleBackColor = False
		'
		'_txtSenPrin_0
		'
		Me._txtSenPrin_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._txtSenPrin_0.Location = New System.Drawing.Point(0, 136)
		Me._txtSenPrin_0.Name = "_txtSenPrin_0"
		Me._txtSenPrin_0.Size = New System.Drawing.Size(22, 18)
		Me._txtSenPrin_0.TabStop = False
		Me._txtSenPrin_0.Tag = 0
		Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtSenPrin_0.Visible = False
		'
		'_chkSenPrn5_0
		'
		Me._chkSenPrn5_0.Location = New System.Drawing.Point(0, 176)
		Me._chkSenPrn5_0.Name = "_chkSenPrn5_0"
		Me._chkSenPrn5_0.Size = New System.Drawing.Size(86, 15)
		Me._chkSenPrn5_0.Tag = 0
		Me._chkSenPrn5_0.Visible = False
		'
		'fmdcPrnFrm5
		'
		Me.AcceptButton = Me._comSenPrn5_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me._comSenPrn5_1
		Me.ClientSize = New System.Drawing.Size(474, 221)
		Me.Controls.Add(Me._comSenPrn5_0)
		Me.Controls.Add(Me._comSenPrn5_1)
		Me.Controls.Add(Me._comSenPrn5_2)
		Me.Controls.Add(Me._comSenPrn5_3)
		Me.Controls.Add(Me._comSenPrn5_4)
		Me.Controls.Add(Me._comSenPrn5_6)
		Me.Controls.Add(Me._txtSenPrin_0)
		Me.Controls.Add(Me._chkSenPrn5_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Name = "fmdcPrnFrm5"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "教室時間割印刷"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
