<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAIT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents _comSenPrn1_5 As System.Windows.Forms.Button
    Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_2 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_3 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAIT))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me._comSenPrn1_0 = New System.Windows.Forms.Button()
        Me._comSenPrn1_1 = New System.Windows.Forms.Button()
        Me._comSenPrn1_2 = New System.Windows.Forms.Button()
        Me._comSenPrn1_3 = New System.Windows.Forms.Button()
        Me._comSenPrn1_5 = New System.Windows.Forms.Button()
        Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox()
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(387, 34)
        Me.Combo1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(124, 26)
        Me.Combo1.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Combo1, "登録されている科・コメントにチェックをつけます")
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(387, 3)
        Me.Combo2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(124, 26)
        Me.Combo2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Combo2, "学年にチェックをつけます")
        '
        '_comSenPrn1_0
        '
        Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_0.Location = New System.Drawing.Point(13, 12)
        Me._comSenPrn1_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_0.Name = "_comSenPrn1_0"
        Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_0.Size = New System.Drawing.Size(95, 30)
        Me._comSenPrn1_0.TabIndex = 5
        Me._comSenPrn1_0.Tag = 0
        Me._comSenPrn1_0.Text = "次へ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "選択された先生を出力します")
        Me._comSenPrn1_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_1
        '
        Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_1.Location = New System.Drawing.Point(117, 12)
        Me._comSenPrn1_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_1.Name = "_comSenPrn1_1"
        Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_1.Size = New System.Drawing.Size(93, 30)
        Me._comSenPrn1_1.TabIndex = 4
        Me._comSenPrn1_1.Tag = 1
        Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "取りやめます")
        Me._comSenPrn1_1.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_2
        '
        Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_2.Location = New System.Drawing.Point(217, 12)
        Me._comSenPrn1_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_2.Name = "_comSenPrn1_2"
        Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_2.Size = New System.Drawing.Size(82, 30)
        Me._comSenPrn1_2.TabIndex = 3
        Me._comSenPrn1_2.Tag = 2
        Me._comSenPrn1_2.Text = "全選択"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_2, "すべての先生にチェックをつけます")
        Me._comSenPrn1_2.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_3
        '
        Me._comSenPrn1_3.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_3.Location = New System.Drawing.Point(300, 12)
        Me._comSenPrn1_3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_3.Name = "_comSenPrn1_3"
        Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_3.Size = New System.Drawing.Size(82, 30)
        Me._comSenPrn1_3.TabIndex = 2
        Me._comSenPrn1_3.Tag = 3
        Me._comSenPrn1_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
        Me._comSenPrn1_3.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_5
        '
        Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_5.Location = New System.Drawing.Point(520, 12)
        Me._comSenPrn1_5.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_5.Name = "_comSenPrn1_5"
        Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_5.Size = New System.Drawing.Size(95, 30)
        Me._comSenPrn1_5.TabIndex = 7
        Me._comSenPrn1_5.Tag = 5
        Me._comSenPrn1_5.Text = "変更分"
        Me._comSenPrn1_5.UseVisualStyleBackColor = False
        Me._comSenPrn1_5.Visible = False
        '
        '_chkSenPrn1_0
        '
        Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn1_0.Location = New System.Drawing.Point(12, 60)
        Me._chkSenPrn1_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
        Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn1_0.Size = New System.Drawing.Size(145, 22)
        Me._chkSenPrn1_0.TabIndex = 6
        Me._chkSenPrn1_0.Tag = 0
        Me._chkSenPrn1_0.UseVisualStyleBackColor = False
        Me._chkSenPrn1_0.Visible = False
        '
        '_comSenPrn1_4
        '
        Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_4.Enabled = False
        Me._comSenPrn1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_4.Location = New System.Drawing.Point(627, 12)
        Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(135, 30)
        Me._comSenPrn1_4.TabIndex = 1
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.UseVisualStyleBackColor = False
        Me._comSenPrn1_4.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(520, 12)
        Me.Command1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(108, 30)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "ﾍﾙﾌﾟ"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'frmAIT
        '
        Me.AcceptButton = Me._comSenPrn1_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn1_1
        Me.ClientSize = New System.Drawing.Size(887, 333)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me._comSenPrn1_5)
        Me.Controls.Add(Me._chkSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_1)
        Me.Controls.Add(Me._comSenPrn1_2)
        Me.Controls.Add(Me._comSenPrn1_3)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me.Command1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmAIT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "先生選択"
        Me.ResumeLayout(False)

    End Sub

End Class
