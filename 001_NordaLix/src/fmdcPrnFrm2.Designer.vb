<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fmdcPrnFrm2
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        '     この呼び出しは Windows フォーム デザイナで必要です。
        '     InitializeComponent() 呼び出しの前に New のコードを追加しないでください。
        InitializeComponent()
		Me.MdiParent = mdi2019
		mdi2019.Show
	End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents _comSenPrn2_6 As System.Windows.Forms.Button
    Public WithEvents _txtSenPrin_0 As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents _comSenPrn2_5 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn2_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn2_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn2_2 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn2_3 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn2_4 As System.Windows.Forms.Button
    Public WithEvents _chkSenPrn2_0 As System.Windows.Forms.CheckBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comSenPrn2_6 = New System.Windows.Forms.Button()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me._comSenPrn2_1 = New System.Windows.Forms.Button()
        Me._comSenPrn2_0 = New System.Windows.Forms.Button()
        Me._comSenPrn2_2 = New System.Windows.Forms.Button()
        Me._comSenPrn2_3 = New System.Windows.Forms.Button()
        Me._txtSenPrin_0 = New System.Windows.Forms.TextBox()
        Me._comSenPrn2_5 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._comSenPrn2_4 = New System.Windows.Forms.Button()
        Me._chkSenPrn2_0 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        '_comSenPrn2_6
        '
        Me._comSenPrn2_6.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_6.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn2_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._comSenPrn2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_6.Location = New System.Drawing.Point(58, 23)
        Me._comSenPrn2_6.Name = "_comSenPrn2_6"
        Me._comSenPrn2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_6.Size = New System.Drawing.Size(70, 20)
        Me._comSenPrn2_6.TabIndex = 10
        Me._comSenPrn2_6.Tag = 6
        Me._comSenPrn2_6.Text = "適用して戻る"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_6, "処理を取りやめます")
        Me._comSenPrn2_6.UseVisualStyleBackColor = False
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(232, 4)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(76, 20)
        Me.Combo2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Combo2, "学年にチェックをつけます")
        '
        '_comSenPrn2_1
        '
        Me._comSenPrn2_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_1.Location = New System.Drawing.Point(2, 23)
        Me._comSenPrn2_1.Name = "_comSenPrn2_1"
        Me._comSenPrn2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_1.Size = New System.Drawing.Size(54, 20)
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
        Me._comSenPrn2_0.Location = New System.Drawing.Point(2, 2)
        Me._comSenPrn2_0.Name = "_comSenPrn2_0"
        Me._comSenPrn2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_0.Size = New System.Drawing.Size(126, 20)
        Me._comSenPrn2_0.TabIndex = 0
        Me._comSenPrn2_0.Tag = 0
        Me._comSenPrn2_0.Text = "印刷"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_0, "指定されたクラスを出力します")
        Me._comSenPrn2_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn2_2
        '
        Me._comSenPrn2_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_2.Location = New System.Drawing.Point(130, 4)
        Me._comSenPrn2_2.Name = "_comSenPrn2_2"
        Me._comSenPrn2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_2.Size = New System.Drawing.Size(49, 20)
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
        Me._comSenPrn2_3.Location = New System.Drawing.Point(180, 4)
        Me._comSenPrn2_3.Name = "_comSenPrn2_3"
        Me._comSenPrn2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_3.Size = New System.Drawing.Size(49, 20)
        Me._comSenPrn2_3.TabIndex = 2
        Me._comSenPrn2_3.Tag = 3
        Me._comSenPrn2_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn2_3, "全てのクラスのチェックをはずします")
        Me._comSenPrn2_3.UseVisualStyleBackColor = False
        '
        '_txtSenPrin_0
        '
        Me._txtSenPrin_0.AcceptsReturn = True
        Me._txtSenPrin_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSenPrin_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtSenPrin_0.CausesValidation = False
        Me._txtSenPrin_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSenPrin_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtSenPrin_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSenPrin_0.Location = New System.Drawing.Point(0, 136)
        Me._txtSenPrin_0.MaxLength = 0
        Me._txtSenPrin_0.Name = "_txtSenPrin_0"
        Me._txtSenPrin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSenPrin_0.Size = New System.Drawing.Size(22, 18)
        Me._txtSenPrin_0.TabIndex = 9
        Me._txtSenPrin_0.TabStop = False
        Me._txtSenPrin_0.Tag = 0
        Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtSenPrin_0.Visible = False
        '
        '_comSenPrn2_5
        '
        Me._comSenPrn2_5.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_5.Location = New System.Drawing.Point(312, 4)
        Me._comSenPrn2_5.Name = "_comSenPrn2_5"
        Me._comSenPrn2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_5.Size = New System.Drawing.Size(57, 20)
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
        Me.Command1.Location = New System.Drawing.Point(312, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 20)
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
        Me._comSenPrn2_4.Location = New System.Drawing.Point(384, 4)
        Me._comSenPrn2_4.Name = "_comSenPrn2_4"
        Me._comSenPrn2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_4.Size = New System.Drawing.Size(89, 20)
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
        Me._chkSenPrn2_0.Location = New System.Drawing.Point(0, 176)
        Me._chkSenPrn2_0.Name = "_chkSenPrn2_0"
        Me._chkSenPrn2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn2_0.Size = New System.Drawing.Size(86, 15)
        Me._chkSenPrn2_0.TabIndex = 0
        Me._chkSenPrn2_0.Tag = 0
        Me._chkSenPrn2_0.UseVisualStyleBackColor = False
        Me._chkSenPrn2_0.Visible = False
        '
        'fmdcPrnFrm2
        '
        Me.AcceptButton = Me._comSenPrn2_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn2_1
        Me.ClientSize = New System.Drawing.Size(474, 222)
        Me.Controls.Add(Me._comSenPrn2_6)
        Me.Controls.Add(Me._txtSenPrin_0)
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
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "fmdcPrnFrm2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラス授業設定印刷"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
