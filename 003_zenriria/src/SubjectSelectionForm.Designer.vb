<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubjectSelectionForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        MdiParent = fmdiNenkan
        fmdiNenkan.Show()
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
	Public WithEvents PageSwitchButton As System.Windows.Forms.Button
	Public WithEvents ClearAllButton As System.Windows.Forms.Button
	Public WithEvents SelectAllButton As System.Windows.Forms.Button
	Public Shadows WithEvents CancelButton As System.Windows.Forms.Button
	Public WithEvents SettingsButton As System.Windows.Forms.Button
    Public WithEvents SubjectCheckBox0 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubjectSelectionForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PageSwitchButton = New System.Windows.Forms.Button()
        Me.ClearAllButton = New System.Windows.Forms.Button()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SettingsButton = New System.Windows.Forms.Button()
        Me.SubjectCheckBox0 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PageSwitchButton
        '
        Me.PageSwitchButton.BackColor = System.Drawing.SystemColors.Control
        Me.PageSwitchButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PageSwitchButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PageSwitchButton.Location = New System.Drawing.Point(684, 3)
        Me.PageSwitchButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PageSwitchButton.Name = "PageSwitchButton"
        Me.PageSwitchButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PageSwitchButton.Size = New System.Drawing.Size(134, 30)
        Me.PageSwitchButton.TabIndex = 6
        Me.PageSwitchButton.Tag = CType(4, Object)
        Me.PageSwitchButton.Text = "表示頁切替"
        Me.PageSwitchButton.UseVisualStyleBackColor = False
        Me.PageSwitchButton.Visible = False
        '
        'ClearAllButton
        '
        Me.ClearAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearAllButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearAllButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearAllButton.Location = New System.Drawing.Point(426, 3)
        Me.ClearAllButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ClearAllButton.Name = "ClearAllButton"
        Me.ClearAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearAllButton.Size = New System.Drawing.Size(98, 30)
        Me.ClearAllButton.TabIndex = 5
        Me.ClearAllButton.Tag = CType(3, Object)
        Me.ClearAllButton.Text = "全解除"
        Me.ClearAllButton.UseVisualStyleBackColor = False
        '
        'SelectAllButton
        '
        Me.SelectAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.SelectAllButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SelectAllButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SelectAllButton.Location = New System.Drawing.Point(324, 3)
        Me.SelectAllButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelectAllButton.Size = New System.Drawing.Size(98, 30)
        Me.SelectAllButton.TabIndex = 4
        Me.SelectAllButton.Tag = CType(2, Object)
        Me.SelectAllButton.Text = "全選択"
        Me.SelectAllButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(528, 3)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(98, 30)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Tag = CType(1, Object)
        Me.CancelButton.Text = "ｷｬﾝｾﾙ"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'SettingsButton
        '
        Me.SettingsButton.BackColor = System.Drawing.SystemColors.Control
        Me.SettingsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SettingsButton.Location = New System.Drawing.Point(224, 3)
        Me.SettingsButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SettingsButton.Size = New System.Drawing.Size(98, 30)
        Me.SettingsButton.TabIndex = 1
        Me.SettingsButton.Tag = CType(0, Object)
        Me.SettingsButton.Text = "設定"
        Me.SettingsButton.UseVisualStyleBackColor = False
        '
        'SubjectCheckBox0
        '
        Me.SubjectCheckBox0.BackColor = System.Drawing.SystemColors.Control
        Me.SubjectCheckBox0.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubjectCheckBox0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubjectCheckBox0.Location = New System.Drawing.Point(0, 303)
        Me.SubjectCheckBox0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SubjectCheckBox0.Name = "SubjectCheckBox0"
        Me.SubjectCheckBox0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubjectCheckBox0.Size = New System.Drawing.Size(130, 22)
        Me.SubjectCheckBox0.TabIndex = 0
        Me.SubjectCheckBox0.Tag = CType(0, Object)
        Me.SubjectCheckBox0.UseVisualStyleBackColor = False
        Me.SubjectCheckBox0.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 2)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(213, 38)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "集計する科目のチェックボックスをオンにしてください。"
        '
        'SubjectSelectionForm
        '
        Me.AcceptButton = Me.SettingsButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(854, 332)
        Me.Controls.Add(Me.PageSwitchButton)
        Me.Controls.Add(Me.ClearAllButton)
        Me.Controls.Add(Me.SelectAllButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SettingsButton)
        Me.Controls.Add(Me.SubjectCheckBox0)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(49, 112)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "SubjectSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "科目の指定"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
