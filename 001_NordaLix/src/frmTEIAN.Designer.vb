<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTEIAN
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		' Not an MDI child: the main window is disabled while the proposals are open, and this
		' window must stay usable above it.
		Me.Owner = mdi2019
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
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(464, 16)
		Me.Label1.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(464, 16)
		Me.Label2.TabIndex = 1
		'
		'List1
		'
		Me.List1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.List1.HorizontalScrollbar = True
		Me.List1.IntegralHeight = False
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(8, 44)
		Me.List1.Name = "List1"
		Me.List1.Size = New System.Drawing.Size(464, 180)
		Me.List1.TabIndex = 2
		'
		'Command1
		'
		Me.Command1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command1.Enabled = False
		Me.Command1.Location = New System.Drawing.Point(316, 230)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(76, 22)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "実 行"
		Me.Command1.UseVisualStyleBackColor = True
		'
		'Command2
		'
		Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(396, 230)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(76, 22)
		Me.Command2.TabIndex = 4
		Me.Command2.Text = "閉じる"
		Me.Command2.UseVisualStyleBackColor = True
		'
		'frmTEIAN
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(480, 260)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmTEIAN"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "提案"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
