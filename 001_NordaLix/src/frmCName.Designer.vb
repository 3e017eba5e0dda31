<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCName
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtLIMIT As System.Windows.Forms.NumericUpDown
	Public WithEvents comOK As System.Windows.Forms.Button
	Public WithEvents comCancel As System.Windows.Forms.Button
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtLIMIT = New System.Windows.Forms.NumericUpDown()
		Me.comOK = New System.Windows.Forms.Button()
		Me.comCancel = New System.Windows.Forms.Button()
		CType(Me.txtLIMIT, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(300, 30)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "時間割の作成にかける時間を指定してください"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(12, 47)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(89, 12)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "作成時間（秒）"
		'
		'txtLIMIT
		'
		Me.txtLIMIT.Location = New System.Drawing.Point(120, 45)
		Me.txtLIMIT.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
		Me.txtLIMIT.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.txtLIMIT.Name = "txtLIMIT"
		Me.txtLIMIT.Size = New System.Drawing.Size(80, 19)
		Me.txtLIMIT.TabIndex = 2
		Me.txtLIMIT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtLIMIT.Value = New Decimal(New Integer() {300, 0, 0, 0})
		'
		'comOK
		'
		Me.comOK.Location = New System.Drawing.Point(152, 78)
		Me.comOK.Name = "comOK"
		Me.comOK.Size = New System.Drawing.Size(76, 22)
		Me.comOK.TabIndex = 3
		Me.comOK.Text = "作成開始"
		Me.comOK.UseVisualStyleBackColor = True
		'
		'comCancel
		'
		Me.comCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.comCancel.Location = New System.Drawing.Point(236, 78)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.Size = New System.Drawing.Size(76, 22)
		Me.comCancel.TabIndex = 4
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.UseVisualStyleBackColor = True
		'
		'frmCName
		'
		Me.AcceptButton = Me.comOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.comCancel
		Me.ClientSize = New System.Drawing.Size(324, 110)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtLIMIT)
		Me.Controls.Add(Me.comOK)
		Me.Controls.Add(Me.comCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCName"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "時間割の作成"
		CType(Me.txtLIMIT, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
