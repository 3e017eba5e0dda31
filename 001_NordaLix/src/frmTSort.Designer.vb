<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTSort
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _comSenPrn3_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn3_1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn3_4 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comSenPrn3_0 = New System.Windows.Forms.Button()
        Me._comSenPrn3_1 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._comSenPrn3_4 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_comSenPrn3_0
        '
        Me._comSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_0.Location = New System.Drawing.Point(4, 4)
        Me._comSenPrn3_0.Name = "_comSenPrn3_0"
        Me._comSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_0.Size = New System.Drawing.Size(65, 22)
        Me._comSenPrn3_0.TabIndex = 1
        Me._comSenPrn3_0.Tag = 0
        Me._comSenPrn3_0.Text = "終了"
        Me.ToolTip1.SetToolTip(Me._comSenPrn3_0, "指定の順で出力します")
        Me._comSenPrn3_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_1
        '
        Me._comSenPrn3_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_1.Location = New System.Drawing.Point(72, 4)
        Me._comSenPrn3_1.Name = "_comSenPrn3_1"
        Me._comSenPrn3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_1.Size = New System.Drawing.Size(65, 22)
        Me._comSenPrn3_1.TabIndex = 0
        Me._comSenPrn3_1.Tag = 1
        Me._comSenPrn3_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn3_1, "取りやめます")
        Me._comSenPrn3_1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_3)
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Controls.Add(Me._Option1_1)
        Me.Frame1.Controls.Add(Me._Option1_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 40)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(377, 30)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_3.Location = New System.Drawing.Point(288, 12)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(81, 12)
        Me._Option1_3.TabIndex = 9
        Me._Option1_3.TabStop = True
        Me._Option1_3.Tag = 3
        Me._Option1_3.Text = "末尾に"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(184, 12)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(97, 12)
        Me._Option1_2.TabIndex = 8
        Me._Option1_2.TabStop = True
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "一つ後ろに"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(96, 12)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(81, 12)
        Me._Option1_1.TabIndex = 7
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "一つ前に"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Checked = True
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(16, 12)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(81, 12)
        Me._Option1_0.TabIndex = 6
        Me._Option1_0.TabStop = True
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "先頭に"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_4
        '
        Me._comSenPrn3_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_4.Enabled = False
        Me._comSenPrn3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_4.Location = New System.Drawing.Point(304, 0)
        Me._comSenPrn3_4.Name = "_comSenPrn3_4"
        Me._comSenPrn3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_4.Size = New System.Drawing.Size(89, 36)
        Me._comSenPrn3_4.TabIndex = 4
        Me._comSenPrn3_4.Tag = 4
        Me._comSenPrn3_4.Text = "表示頁切替"
        Me._comSenPrn3_4.UseVisualStyleBackColor = False
        Me._comSenPrn3_4.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(144, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(228, 40)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "番号を入力するか、先生の名前" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "をクリックして順番を指定します"
        '
        'frmTSort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn3_1
        Me.ClientSize = New System.Drawing.Size(394, 286)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._comSenPrn3_0)
        Me.Controls.Add(Me._comSenPrn3_1)
        Me.Controls.Add(Me._comSenPrn3_4)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MinimizeBox = False
        Me.Name = "frmTSort"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "先生の並べ替え"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
