<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeachOPTSet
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
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents _Option4_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
	Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents _comSenPrn1_5 As System.Windows.Forms.Button
	Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.CheckBox
	Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_2 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_3 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me._comSenPrn1_0 = New System.Windows.Forms.Button()
        Me._comSenPrn1_1 = New System.Windows.Forms.Button()
        Me._comSenPrn1_2 = New System.Windows.Forms.Button()
        Me._comSenPrn1_3 = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._Option4_13 = New System.Windows.Forms.RadioButton()
        Me._Option4_10 = New System.Windows.Forms.RadioButton()
        Me._Option4_7 = New System.Windows.Forms.RadioButton()
        Me._comSenPrn1_5 = New System.Windows.Forms.Button()
        Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox()
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(324, 66)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(381, 30)
        Me.Command3.TabIndex = 15
        Me.Command3.Text = "検 索"
        Me.ToolTip1.SetToolTip(Me.Command3, "現在の値を適用して次のオプション設定を行います")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(324, 34)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(381, 30)
        Me.Command2.TabIndex = 14
        Me.Command2.Text = "検 索"
        Me.ToolTip1.SetToolTip(Me.Command2, "現在の値を適用して前のオプション設定を行います")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(6, 48)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(141, 33)
        Me.Command6.TabIndex = 13
        Me.Command6.Text = "検索して選択"
        Me.ToolTip1.SetToolTip(Me.Command6, "先生名称を検索し検索文字列が含まれている先生にチェックをつけます")
        Me.Command6.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_0
        '
        Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_0.Location = New System.Drawing.Point(6, 3)
        Me._comSenPrn1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_0.Name = "_comSenPrn1_0"
        Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_0.Size = New System.Drawing.Size(141, 42)
        Me._comSenPrn1_0.TabIndex = 5
        Me._comSenPrn1_0.Tag = 0
        Me._comSenPrn1_0.Text = "適用して終了"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "現在の内容に変更します")
        Me._comSenPrn1_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_1
        '
        Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_1.Location = New System.Drawing.Point(156, 3)
        Me._comSenPrn1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_1.Name = "_comSenPrn1_1"
        Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_1.Size = New System.Drawing.Size(96, 30)
        Me._comSenPrn1_1.TabIndex = 4
        Me._comSenPrn1_1.Tag = 1
        Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "変更を取りやめます")
        Me._comSenPrn1_1.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_2
        '
        Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_2.Location = New System.Drawing.Point(264, 3)
        Me._comSenPrn1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_2.Name = "_comSenPrn1_2"
        Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_2.Size = New System.Drawing.Size(86, 30)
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
        Me._comSenPrn1_3.Location = New System.Drawing.Point(360, 3)
        Me._comSenPrn1_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_3.Name = "_comSenPrn1_3"
        Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_3.Size = New System.Drawing.Size(84, 30)
        Me._comSenPrn1_3.TabIndex = 2
        Me._comSenPrn1_3.Tag = 3
        Me._comSenPrn1_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
        Me._comSenPrn1_3.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option4_13)
        Me.Frame4.Controls.Add(Me._Option4_10)
        Me.Frame4.Controls.Add(Me._Option4_7)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(156, 36)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(160, 50)
        Me.Frame4.TabIndex = 8
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "文字サイズ"
        '
        '_Option4_13
        '
        Me._Option4_13.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_13.Location = New System.Drawing.Point(9, 22)
        Me._Option4_13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option4_13.Name = "_Option4_13"
        Me._Option4_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_13.Size = New System.Drawing.Size(48, 18)
        Me._Option4_13.TabIndex = 11
        Me._Option4_13.TabStop = True
        Me._Option4_13.Tag = 13
        Me._Option4_13.Text = "大"
        Me._Option4_13.UseVisualStyleBackColor = False
        '
        '_Option4_10
        '
        Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_10.Location = New System.Drawing.Point(57, 22)
        Me._Option4_10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option4_10.Name = "_Option4_10"
        Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_10.Size = New System.Drawing.Size(48, 18)
        Me._Option4_10.TabIndex = 10
        Me._Option4_10.TabStop = True
        Me._Option4_10.Tag = 10
        Me._Option4_10.Text = "中"
        Me._Option4_10.UseVisualStyleBackColor = False
        '
        '_Option4_7
        '
        Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_7.Location = New System.Drawing.Point(105, 22)
        Me._Option4_7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option4_7.Name = "_Option4_7"
        Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_7.Size = New System.Drawing.Size(48, 18)
        Me._Option4_7.TabIndex = 9
        Me._Option4_7.TabStop = True
        Me._Option4_7.Tag = 7
        Me._Option4_7.Text = "小"
        Me._Option4_7.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_5
        '
        Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_5.Location = New System.Drawing.Point(468, 3)
        Me._comSenPrn1_5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_5.Name = "_comSenPrn1_5"
        Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_5.Size = New System.Drawing.Size(86, 30)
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
        Me._chkSenPrn1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn1_0.Location = New System.Drawing.Point(10, 132)
        Me._chkSenPrn1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
        Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn1_0.Size = New System.Drawing.Size(129, 22)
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
        Me._comSenPrn1_4.Location = New System.Drawing.Point(564, 3)
        Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(122, 30)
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
        Me.Command1.Location = New System.Drawing.Point(468, 3)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(98, 30)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "ﾍﾙﾌﾟ"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 100)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(487, 18)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "チェックありで非常勤"
        '
        'frmTeachOPTSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn1_1
        Me.ClientSize = New System.Drawing.Size(798, 333)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me._comSenPrn1_5)
        Me.Controls.Add(Me._chkSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_1)
        Me.Controls.Add(Me._comSenPrn1_2)
        Me.Controls.Add(Me._comSenPrn1_3)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmTeachOPTSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "先生個別オプションの一括変更"
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
