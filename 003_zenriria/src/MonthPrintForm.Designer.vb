<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthPrintForm
#Region "Windows フォーム デザイナで生成されたコード "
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
	Public WithEvents _optKekaFontPrn_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optKekaFontPrn_5 As System.Windows.Forms.RadioButton
	Public WithEvents _optKekaFontPrn_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optKekaFontPrn_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optKekaFontPrn_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optKekaFontPrn_2 As System.Windows.Forms.RadioButton
	Public WithEvents ClearAllButton As System.Windows.Forms.Button
	Public WithEvents SelectAllButton As System.Windows.Forms.Button
	Public WithEvents QuitButton As System.Windows.Forms.Button
	Public WithEvents PrintButton As System.Windows.Forms.Button
	Public WithEvents TemplateCheckBox As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthPrintForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._optKekaFontPrn_0 = New System.Windows.Forms.RadioButton
		Me._optKekaFontPrn_5 = New System.Windows.Forms.RadioButton
		Me._optKekaFontPrn_4 = New System.Windows.Forms.RadioButton
		Me._optKekaFontPrn_3 = New System.Windows.Forms.RadioButton
		Me._optKekaFontPrn_1 = New System.Windows.Forms.RadioButton
		Me._optKekaFontPrn_2 = New System.Windows.Forms.RadioButton
		Me.ClearAllButton = New System.Windows.Forms.Button
		Me.SelectAllButton = New System.Windows.Forms.Button
		Me.QuitButton = New System.Windows.Forms.Button
		Me.PrintButton = New System.Windows.Forms.Button
		Me.TemplateCheckBox = New System.Windows.Forms.CheckBox
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'_optKekaFontPrn_0
		'
		Me._optKekaFontPrn_0.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_0.Checked = True
		Me._optKekaFontPrn_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_0.Location = New System.Drawing.Point(260, 0)
		Me._optKekaFontPrn_0.Name = "_optKekaFontPrn_0"
		Me._optKekaFontPrn_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_0.Size = New System.Drawing.Size(79, 15)
		Me._optKekaFontPrn_0.TabIndex = 11
		Me._optKekaFontPrn_0.TabStop = True
		Me._optKekaFontPrn_0.Tag = 0
		Me._optKekaFontPrn_0.Text = "６文字印刷"
		Me._optKekaFontPrn_0.UseVisualStyleBackColor = False
		'
		'_optKekaFontPrn_5
		'
		Me._optKekaFontPrn_5.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_5.Enabled = False
		Me._optKekaFontPrn_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_5.Location = New System.Drawing.Point(339, 32)
		Me._optKekaFontPrn_5.Name = "_optKekaFontPrn_5"
		Me._optKekaFontPrn_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_5.Size = New System.Drawing.Size(89, 15)
		Me._optKekaFontPrn_5.TabIndex = 10
		Me._optKekaFontPrn_5.TabStop = True
		Me._optKekaFontPrn_5.Tag = 5
		Me._optKekaFontPrn_5.Text = "12文字印刷"
		Me._optKekaFontPrn_5.UseVisualStyleBackColor = False
		'
		'_optKekaFontPrn_4
		'
		Me._optKekaFontPrn_4.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_4.Enabled = False
		Me._optKekaFontPrn_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_4.Location = New System.Drawing.Point(339, 16)
		Me._optKekaFontPrn_4.Name = "_optKekaFontPrn_4"
		Me._optKekaFontPrn_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_4.Size = New System.Drawing.Size(89, 15)
		Me._optKekaFontPrn_4.TabIndex = 9
		Me._optKekaFontPrn_4.TabStop = True
		Me._optKekaFontPrn_4.Tag = 4
		Me._optKekaFontPrn_4.Text = "10文字印刷"
		Me._optKekaFontPrn_4.UseVisualStyleBackColor = False
		'
		'_optKekaFontPrn_3
		'
		Me._optKekaFontPrn_3.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_3.Enabled = False
		Me._optKekaFontPrn_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_3.Location = New System.Drawing.Point(339, 0)
		Me._optKekaFontPrn_3.Name = "_optKekaFontPrn_3"
		Me._optKekaFontPrn_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_3.Size = New System.Drawing.Size(80, 15)
		Me._optKekaFontPrn_3.TabIndex = 8
		Me._optKekaFontPrn_3.TabStop = True
		Me._optKekaFontPrn_3.Tag = 3
		Me._optKekaFontPrn_3.Text = "９文字印刷"
		Me._optKekaFontPrn_3.UseVisualStyleBackColor = False
		'
		'_optKekaFontPrn_1
		'
		Me._optKekaFontPrn_1.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_1.Enabled = False
		Me._optKekaFontPrn_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_1.Location = New System.Drawing.Point(260, 16)
		Me._optKekaFontPrn_1.Name = "_optKekaFontPrn_1"
		Me._optKekaFontPrn_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_1.Size = New System.Drawing.Size(79, 15)
		Me._optKekaFontPrn_1.TabIndex = 7
		Me._optKekaFontPrn_1.TabStop = True
		Me._optKekaFontPrn_1.Tag = 1
		Me._optKekaFontPrn_1.Text = "７文字印刷"
		Me._optKekaFontPrn_1.UseVisualStyleBackColor = False
		'
		'_optKekaFontPrn_2
		'
		Me._optKekaFontPrn_2.BackColor = System.Drawing.SystemColors.Control
		Me._optKekaFontPrn_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKekaFontPrn_2.Enabled = False
		Me._optKekaFontPrn_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKekaFontPrn_2.Location = New System.Drawing.Point(260, 32)
		Me._optKekaFontPrn_2.Name = "_optKekaFontPrn_2"
		Me._optKekaFontPrn_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKekaFontPrn_2.Size = New System.Drawing.Size(79, 15)
		Me._optKekaFontPrn_2.TabIndex = 6
		Me._optKekaFontPrn_2.TabStop = True
		Me._optKekaFontPrn_2.Tag = 2
		Me._optKekaFontPrn_2.Text = "８文字印刷"
		Me._optKekaFontPrn_2.UseVisualStyleBackColor = False
		'
		'ClearAllButton
		'
		Me.ClearAllButton.BackColor = System.Drawing.SystemColors.Control
		Me.ClearAllButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.ClearAllButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ClearAllButton.Location = New System.Drawing.Point(192, 23)
		Me.ClearAllButton.Name = "ClearAllButton"
		Me.ClearAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ClearAllButton.Size = New System.Drawing.Size(65, 20)
		Me.ClearAllButton.TabIndex = 5
		Me.ClearAllButton.Tag = 3
		Me.ClearAllButton.Text = "全解除"
		Me.ClearAllButton.UseVisualStyleBackColor = False
		'
		'SelectAllButton
		'
		Me.SelectAllButton.BackColor = System.Drawing.SystemColors.Control
		Me.SelectAllButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.SelectAllButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SelectAllButton.Location = New System.Drawing.Point(192, 0)
		Me.SelectAllButton.Name = "SelectAllButton"
		Me.SelectAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SelectAllButton.Size = New System.Drawing.Size(65, 20)
		Me.SelectAllButton.TabIndex = 4
		Me.SelectAllButton.Tag = 2
		Me.SelectAllButton.Text = "全選択"
		Me.SelectAllButton.UseVisualStyleBackColor = False
		'
		'QuitButton
		'
		Me.QuitButton.BackColor = System.Drawing.SystemColors.Control
		Me.QuitButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.QuitButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.QuitButton.Location = New System.Drawing.Point(125, 23)
		Me.QuitButton.Name = "QuitButton"
		Me.QuitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.QuitButton.Size = New System.Drawing.Size(65, 20)
		Me.QuitButton.TabIndex = 2
		Me.QuitButton.Tag = 1
		Me.QuitButton.Text = "ｷｬﾝｾﾙ"
		Me.QuitButton.UseVisualStyleBackColor = False
		'
		'PrintButton
		'
		Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
		Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PrintButton.Location = New System.Drawing.Point(125, 0)
		Me.PrintButton.Name = "PrintButton"
		Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PrintButton.Size = New System.Drawing.Size(65, 20)
		Me.PrintButton.TabIndex = 1
		Me.PrintButton.Tag = 0
		Me.PrintButton.Text = "印刷"
		Me.PrintButton.UseVisualStyleBackColor = False
		'
		'TemplateCheckBox
		'
		Me.TemplateCheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.TemplateCheckBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.TemplateCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TemplateCheckBox.Location = New System.Drawing.Point(0, 48)
		Me.TemplateCheckBox.Name = "TemplateCheckBox"
		Me.TemplateCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TemplateCheckBox.Size = New System.Drawing.Size(100, 15)
		Me.TemplateCheckBox.TabIndex = 0
		Me.TemplateCheckBox.Tag = 0
		Me.TemplateCheckBox.UseVisualStyleBackColor = False
		Me.TemplateCheckBox.Visible = False
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(4, 4)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(120, 40)
		Me._Label1_0.TabIndex = 3
		Me._Label1_0.Tag = 0
		Me._Label1_0.Text = "印刷する年月のチェックボックスをオンにしてください。"
		'
		'MonthPrintForm
		'
		Me.AcceptButton = Me.PrintButton
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(425, 138)
		Me.Controls.Add(Me._optKekaFontPrn_0)
		Me.Controls.Add(Me._optKekaFontPrn_5)
		Me.Controls.Add(Me._optKekaFontPrn_4)
		Me.Controls.Add(Me._optKekaFontPrn_3)
		Me.Controls.Add(Me._optKekaFontPrn_1)
		Me.Controls.Add(Me._optKekaFontPrn_2)
		Me.Controls.Add(Me.ClearAllButton)
		Me.Controls.Add(Me.SelectAllButton)
		Me.Controls.Add(Me.QuitButton)
		Me.Controls.Add(Me.PrintButton)
		Me.Controls.Add(Me.TemplateCheckBox)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(75, 92)
		Me.Name = "MonthPrintForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "カレンダ印刷"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
