<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRSel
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
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents comOK As System.Windows.Forms.Button
	Public WithEvents comCancel As System.Windows.Forms.Button
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.comOK = New System.Windows.Forms.Button()
		Me.comCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(320, 30)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "教室から押し出す授業を選んでください"
		'
		'List1
		'
		Me.List1.IntegralHeight = False
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(12, 42)
		Me.List1.Name = "List1"
		Me.List1.Size = New System.Drawing.Size(320, 120)
		Me.List1.TabIndex = 1
		'
		'comOK
		'
		Me.comOK.Location = New System.Drawing.Point(176, 170)
		Me.comOK.Name = "comOK"
		Me.comOK.Size = New System.Drawing.Size(76, 22)
		Me.comOK.TabIndex = 2
		Me.comOK.Text = "Ｏ Ｋ"
		Me.comOK.UseVisualStyleBackColor = True
		'
		'comCancel
		'
		Me.comCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.comCancel.Location = New System.Drawing.Point(256, 170)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.Size = New System.Drawing.Size(76, 22)
		Me.comCancel.TabIndex = 3
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.UseVisualStyleBackColor = True
		'
		'frmRSel
		'
		Me.AcceptButton = Me.comOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.comCancel
		Me.ClientSize = New System.Drawing.Size(344, 202)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.comOK)
		Me.Controls.Add(Me.comCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmRSel"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "押し出す授業の指定"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
