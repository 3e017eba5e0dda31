<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsg
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Timer4 As System.Windows.Forms.Timer
	Public WithEvents Timer3 As System.Windows.Forms.Timer
	Public WithEvents comCHUDAN As System.Windows.Forms.Button
	Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Pict1 As System.Windows.Forms.PictureBox
	Public WithEvents picBox As System.Windows.Forms.PictureBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblMessage As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsg))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
		Me.comCHUDAN = New System.Windows.Forms.Button
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Pict1 = New System.Windows.Forms.PictureBox
		Me.picBox = New System.Windows.Forms.PictureBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblMessage = New System.Windows.Forms.Label
		CType(Me.Pict1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Timer4
		'
		Me.Timer4.Interval = 1000
		'
		'Timer3
		'
		Me.Timer3.Enabled = True
		Me.Timer3.Interval = 300
		'
		'comCHUDAN
		'
		Me.comCHUDAN.BackColor = System.Drawing.SystemColors.Control
		Me.comCHUDAN.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCHUDAN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCHUDAN.Location = New System.Drawing.Point(296, 47)
		Me.comCHUDAN.Name = "comCHUDAN"
		Me.comCHUDAN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCHUDAN.Size = New System.Drawing.Size(57, 20)
		Me.comCHUDAN.TabIndex = 3
		Me.comCHUDAN.Text = "中 断"
		Me.comCHUDAN.UseVisualStyleBackColor = False
		Me.comCHUDAN.Visible = False
		'
		'Timer2
		'
		Me.Timer2.Interval = 1000
		'
		'Timer1
		'
		Me.Timer1.Interval = 1
		'
		'Pict1
		'
		Me.Pict1.BackColor = System.Drawing.SystemColors.Control
		Me.Pict1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Pict1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Pict1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Pict1.Location = New System.Drawing.Point(8, 16)
		Me.Pict1.Name = "Pict1"
		Me.Pict1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Pict1.Size = New System.Drawing.Size(33, 33)
		Me.Pict1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Pict1.TabIndex = 2
		Me.Pict1.TabStop = False
		'
		'picBox
		'
		Me.picBox.BackColor = System.Drawing.SystemColors.Control
		Me.picBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.picBox.ErrorImage = Nothing
		Me.picBox.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picBox.Location = New System.Drawing.Point(14, 72)
		Me.picBox.Name = "picBox"
		Me.picBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picBox.Size = New System.Drawing.Size(347, 25)
		Me.picBox.TabIndex = 1
		Me.picBox.TabStop = False
		Me.picBox.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(56, 48)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(153, 17)
		Me.Label1.TabIndex = 4
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblMessage
		'
		Me.lblMessage.AutoSize = True
		Me.lblMessage.BackColor = System.Drawing.Color.Transparent
		Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMessage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblMessage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblMessage.Location = New System.Drawing.Point(54, 16)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMessage.Size = New System.Drawing.Size(237, 15)
		Me.lblMessage.TabIndex = 0
		Me.lblMessage.Text = "実行中です。そのままお待ち下さい。"
		Me.lblMessage.UseMnemonic = False
		'
		'frmMsg
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(368, 102)
		Me.ControlBox = False
		Me.Controls.Add(Me.comCHUDAN)
		Me.Controls.Add(Me.Pict1)
		Me.Controls.Add(Me.picBox)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblMessage)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.MaximumSize = New System.Drawing.Size(384, 140)
		Me.MinimumSize = New System.Drawing.Size(384, 140)
		Me.Name = "frmMsg"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "ＡＩ時間割"
		CType(Me.Pict1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
