<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreView
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2019
	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Panel1 As System.Windows.Forms.Panel
	Public WithEvents _Command2_0 As System.Windows.Forms.Button
	Public WithEvents _Command2_2 As System.Windows.Forms.Button
	Public WithEvents _Command2_1 As System.Windows.Forms.Button
	Public WithEvents _Command1_4 As System.Windows.Forms.Button
	Public WithEvents _Command1_5 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents PicPreview As System.Windows.Forms.PrintPreviewControl
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me._Command2_0 = New System.Windows.Forms.Button()
		Me._Command2_2 = New System.Windows.Forms.Button()
		Me._Command2_1 = New System.Windows.Forms.Button()
		Me._Command1_4 = New System.Windows.Forms.Button()
		Me._Command1_5 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.PicPreview = New System.Windows.Forms.PrintPreviewControl()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me._Command2_0)
		Me.Panel1.Controls.Add(Me._Command2_2)
		Me.Panel1.Controls.Add(Me._Command2_1)
		Me.Panel1.Controls.Add(Me._Command1_4)
		Me.Panel1.Controls.Add(Me._Command1_5)
		Me.Panel1.Controls.Add(Me.Command3)
		Me.Panel1.Controls.Add(Me.Label9)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(600, 28)
		Me.Panel1.TabIndex = 0
		'
		'_Command2_0
		'
		Me._Command2_0.Location = New System.Drawing.Point(2, 3)
		Me._Command2_0.Name = "_Command2_0"
		Me._Command2_0.Size = New System.Drawing.Size(76, 22)
		Me._Command2_0.TabIndex = 0
		Me._Command2_0.Tag = 0
		Me._Command2_0.Text = "印 刷"
		Me._Command2_0.UseVisualStyleBackColor = True
		'
		'_Command2_2
		'
		Me._Command2_2.Location = New System.Drawing.Point(82, 3)
		Me._Command2_2.Name = "_Command2_2"
		Me._Command2_2.Size = New System.Drawing.Size(76, 22)
		Me._Command2_2.TabIndex = 1
		Me._Command2_2.Tag = 2
		Me._Command2_2.Text = "前の頁"
		Me._Command2_2.UseVisualStyleBackColor = True
		'
		'_Command2_1
		'
		Me._Command2_1.Location = New System.Drawing.Point(162, 3)
		Me._Command2_1.Name = "_Command2_1"
		Me._Command2_1.Size = New System.Drawing.Size(76, 22)
		Me._Command2_1.TabIndex = 2
		Me._Command2_1.Tag = 1
		Me._Command2_1.Text = "次の頁"
		Me._Command2_1.UseVisualStyleBackColor = True
		'
		'_Command1_4
		'
		Me._Command1_4.Location = New System.Drawing.Point(292, 3)
		Me._Command1_4.Name = "_Command1_4"
		Me._Command1_4.Size = New System.Drawing.Size(56, 22)
		Me._Command1_4.TabIndex = 3
		Me._Command1_4.Tag = 4
		Me._Command1_4.Text = "拡 大"
		Me._Command1_4.UseVisualStyleBackColor = True
		'
		'_Command1_5
		'
		Me._Command1_5.Location = New System.Drawing.Point(352, 3)
		Me._Command1_5.Name = "_Command1_5"
		Me._Command1_5.Size = New System.Drawing.Size(56, 22)
		Me._Command1_5.TabIndex = 4
		Me._Command1_5.Tag = 5
		Me._Command1_5.Text = "縮 小"
		Me._Command1_5.UseVisualStyleBackColor = True
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(432, 3)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(76, 22)
		Me.Command3.TabIndex = 5
		Me.Command3.Text = "閉じる"
		Me.Command3.UseVisualStyleBackColor = True
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(242, 8)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(48, 14)
		Me.Label9.TabIndex = 6
		Me.Label9.Text = " 1 頁"
		'
		'PicPreview
		'
		Me.PicPreview.AutoZoom = True
		Me.PicPreview.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicPreview.Location = New System.Drawing.Point(0, 28)
		Me.PicPreview.Name = "PicPreview"
		Me.PicPreview.Size = New System.Drawing.Size(600, 452)
		Me.PicPreview.TabIndex = 1
		'
		'frmPreView
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(600, 480)
		Me.Controls.Add(Me.PicPreview)
		Me.Controls.Add(Me.Panel1)
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Name = "frmPreView"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "印刷プレビュー"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
