<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestV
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestV))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command1 = New System.Windows.Forms.Button
        Me._Command3_3 = New System.Windows.Forms.Button
        Me._Command3_2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(4, 8)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 20)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "次 へ"
        Me.ToolTip1.SetToolTip(Me.Command1, "試験科目と待機教員の設定を終えて次に進みます")
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(120, 8)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(38, 20)
        Me._Command3_3.TabIndex = 2
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "縮小"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(80, 8)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(38, 20)
        Me._Command3_2.TabIndex = 1
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "拡大"
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(168, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(241, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "ダブルクリックで詳細表示が開きます。詳細表示で試験科目や待機教員の設定を行います。"
        '
        'frmTestV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(420, 314)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmTestV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "学年別の試験科目と待機教員の設定"
        Me.ResumeLayout(False)

    End Sub
End Class
