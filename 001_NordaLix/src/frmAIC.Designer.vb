<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAIC
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	'フォームは、コンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents _comSenPrn2_5 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_2 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_3 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更することができます。  
	'コード エディタを使って変更しないでください。
	Public WithEvents _comSenPrn2_4 As System.Windows.Forms.Button
	Public WithEvents _chkSenPrn2_0 As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAIC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me._comSenPrn2_1 = New System.Windows.Forms.Button
        Me._comSenPrn2_0 = New System.Windows.Forms.Button
        Me._comSenPrn2_2 = New System.Windows.Forms.Button
        Me._comSenPrn2_3 = New System.Windows.Forms.Button
        Me._comSenPrn2_5 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me._comSenPrn2_4 = New System.Windows.Forms.Button
        Me._chkSenPrn2_0 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(387, 6)
        Me.Combo2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(124, 26)
        Me.Combo2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Combo2, "学年にチェックをつけます")
        '
        '_comSenPrn2_1
        '
        Me._comSenPrn2_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_1.Location = New System.Drawing.Point(117, 6)
        Me._comSenPrn2_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_1.Name = "_comSenPrn2_1"
        Me._comSenPrn2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_1.Size = New System.Drawing.Size(95, 30)
        Me._comSenPrn2_1.TabIndex = 5
        Me._comSenPrn2_1.Tag = 1
        Me._comSenPrn2_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_1, "処理を取りやめます")
        Me._comSenPrn2_1.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_0
        '
        Me._comSenPrn2_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_0.Location = New System.Drawing.Point(13, 6)
        Me._comSenPrn2_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_0.Name = "_comSenPrn2_0"
        Me._comSenPrn2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_0.Size = New System.Drawing.Size(95, 30)
        Me._comSenPrn2_0.TabIndex = 4
        Me._comSenPrn2_0.Tag = 0
        Me._comSenPrn2_0.Text = "次へ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_0, "指定されたクラスを出力します")
        Me._comSenPrn2_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_2
        '
        Me._comSenPrn2_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_2.Location = New System.Drawing.Point(217, 6)
        Me._comSenPrn2_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_2.Name = "_comSenPrn2_2"
        Me._comSenPrn2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_2.Size = New System.Drawing.Size(82, 30)
        Me._comSenPrn2_2.TabIndex = 3
        Me._comSenPrn2_2.Tag = 2
        Me._comSenPrn2_2.Text = "全選択"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_2, "全てのクラスにチェックをつけます")
        Me._comSenPrn2_2.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_3
        '
        Me._comSenPrn2_3.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_3.Location = New System.Drawing.Point(300, 6)
        Me._comSenPrn2_3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_3.Name = "_comSenPrn2_3"
        Me._comSenPrn2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_3.Size = New System.Drawing.Size(82, 30)
        Me._comSenPrn2_3.TabIndex = 2
        Me._comSenPrn2_3.Tag = 3
        Me._comSenPrn2_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_3, "全てのクラスのチェックをはずします")
        Me._comSenPrn2_3.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_5
        '
        Me._comSenPrn2_5.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_5.Location = New System.Drawing.Point(520, 6)
        Me._comSenPrn2_5.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_5.Name = "_comSenPrn2_5"
        Me._comSenPrn2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_5.Size = New System.Drawing.Size(95, 30)
        Me._comSenPrn2_5.TabIndex = 7
        Me._comSenPrn2_5.Tag = 5
        Me._comSenPrn2_5.Text = "変更分"
        Me._comSenPrn2_5.UseVisualStyleBackColor = False
        Me._comSenPrn2_5.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(520, 6)
        Me.Command1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(108, 30)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "ﾍﾙﾌﾟ"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_4
        '
        Me._comSenPrn2_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_4.Enabled = False
        Me._comSenPrn2_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_4.Location = New System.Drawing.Point(640, 6)
        Me._comSenPrn2_4.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn2_4.Name = "_comSenPrn2_4"
        Me._comSenPrn2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_4.Size = New System.Drawing.Size(148, 30)
        Me._comSenPrn2_4.TabIndex = 1
        Me._comSenPrn2_4.Tag = 4
        Me._comSenPrn2_4.Text = "表示頁切替"
        Me._comSenPrn2_4.UseVisualStyleBackColor = False
        Me._comSenPrn2_4.Visible = False
        '
        '_chkSenPrn2_0
        '
        Me._chkSenPrn2_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn2_0.Location = New System.Drawing.Point(0, 264)
        Me._chkSenPrn2_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._chkSenPrn2_0.Name = "_chkSenPrn2_0"
        Me._chkSenPrn2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn2_0.Size = New System.Drawing.Size(145, 22)
        Me._chkSenPrn2_0.TabIndex = 0
        Me._chkSenPrn2_0.UseVisualStyleBackColor = False
        Me._chkSenPrn2_0.Visible = False
        '
        'frmAIC
        '
        Me.AcceptButton = Me._comSenPrn2_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn2_1
        Me.ClientSize = New System.Drawing.Size(790, 333)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me._comSenPrn2_5)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._comSenPrn2_1)
        Me.Controls.Add(Me._comSenPrn2_0)
        Me.Controls.Add(Me._comSenPrn2_2)
        Me.Controls.Add(Me._comSenPrn2_3)
        Me.Controls.Add(Me._comSenPrn2_4)
        Me.Controls.Add(Me._chkSenPrn2_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmAIC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "クラス選択"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
