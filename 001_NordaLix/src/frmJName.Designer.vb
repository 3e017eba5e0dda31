<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJName
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = My.Forms.mdi2019
		My.Forms.mdi2019.Show()
	End Sub
	'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents lbloldName As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJName))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._Command1_0 = New System.Windows.Forms.Button
		Me._Command1_1 = New System.Windows.Forms.Button
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.lbloldName = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_0.Location = New System.Drawing.Point(204, 139)
		Me._Command1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Command1_0.Name = "_Command1_0"
		Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_0.Size = New System.Drawing.Size(110, 30)
		Me._Command1_0.TabIndex = 2
		Me._Command1_0.Tag = 0
		Me._Command1_0.Text = "キャンセル"
		Me._Command1_0.UseVisualStyleBackColor = False
		Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_1.Location = New System.Drawing.Point(324, 139)
		Me._Command1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Command1_1.Name = "_Command1_1"
		Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_1.Size = New System.Drawing.Size(110, 30)
		Me._Command1_1.TabIndex = 1
		Me._Command1_1.Tag = 1
		Me._Command1_1.Text = "変　更"
		Me._Command1_1.UseVisualStyleBackColor = False
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(24, 108)
		Me.Text1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(420, 25)
		Me.Text1.TabIndex = 0
		Me.Text1.Text = "Text1"
		Me.lbloldName.AutoSize = True
		Me.lbloldName.BackColor = System.Drawing.Color.Transparent
		Me.lbloldName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbloldName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbloldName.Location = New System.Drawing.Point(36, 51)
		Me.lbloldName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lbloldName.Name = "lbloldName"
		Me.lbloldName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbloldName.Size = New System.Drawing.Size(113, 18)
		Me.lbloldName.TabIndex = 6
		Me.lbloldName.Text = "元の時間割名"
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.Color.Transparent
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(24, 84)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(115, 16)
		Me._Label1_2.TabIndex = 5
		Me._Label1_2.Tag = 2
		Me._Label1_2.Text = "新しい時間割名"
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.Color.Transparent
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(12, 6)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(184, 18)
		Me._Label1_1.TabIndex = 4
		Me._Label1_1.Tag = 1
		Me._Label1_1.Text = "時間割名を変更します。"
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.Color.Transparent
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(24, 30)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(104, 16)
		Me._Label1_0.TabIndex = 3
		Me._Label1_0.Tag = 0
		Me._Label1_0.Text = "元の時間割名"
		Me.AcceptButton = Me._Command1_1
		Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(468, 182)
		Me.Controls.Add(Me._Command1_0)
		Me.Controls.Add(Me._Command1_1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.lbloldName)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmJName"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "時間割名の変更"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public Command1 As System.Windows.Forms.Button()
	Public Label1 As System.Windows.Forms.Label()
#End Region 
End Class
