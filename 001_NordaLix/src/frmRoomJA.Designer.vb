<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRoomJA
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = mdi2019
		mdi2019.Show()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _Command3_3 As System.Windows.Forms.Button
	Public WithEvents _Command3_2 As System.Windows.Forms.Button
	Public WithEvents _Command3_1 As System.Windows.Forms.Button
	Public WithEvents _Command3_0 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoomJA))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Command3_3 = New System.Windows.Forms.Button
        Me._Command3_2 = New System.Windows.Forms.Button
        Me._Command3_1 = New System.Windows.Forms.Button
        Me._Command3_0 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(299, 5)
        Me._Command3_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(62, 25)
        Me._Command3_3.TabIndex = 4
        Me._Command3_3.Tag = "3"
        Me._Command3_3.Text = "縮 小"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(231, 5)
        Me._Command3_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(62, 25)
        Me._Command3_2.TabIndex = 3
        Me._Command3_2.Tag = "2"
        Me._Command3_2.Text = "拡 大"
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(162, 5)
        Me._Command3_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(62, 25)
        Me._Command3_1.TabIndex = 2
        Me._Command3_1.Tag = "1"
        Me._Command3_1.Text = "前 頁"
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(95, 5)
        Me._Command3_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(62, 25)
        Me._Command3_0.TabIndex = 1
        Me._Command3_0.Tag = "0"
        Me._Command3_0.Text = "次 頁"
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(5, 5)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(81, 25)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'frmRoomJA
        '
        Me.AcceptButton = Me._Command3_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(475, 308)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me._Command3_1)
        Me.Controls.Add(Me._Command3_0)
        Me.Controls.Add(Me.Command1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmRoomJA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "教室（施設）別の授業"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
