<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmKLessonSEL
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
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents _Option4_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
	Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents LblTeach As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _txtSenPrin_0 As System.Windows.Forms.TextBox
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
	'コード エディタを使って修正しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKLessonSEL))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Command6 = New System.Windows.Forms.Button
		Me._comSenPrn1_0 = New System.Windows.Forms.Button
		Me._comSenPrn1_1 = New System.Windows.Forms.Button
		Me._comSenPrn1_2 = New System.Windows.Forms.Button
		Me._comSenPrn1_3 = New System.Windows.Forms.Button
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me._Option4_13 = New System.Windows.Forms.RadioButton
		Me._Option4_10 = New System.Windows.Forms.RadioButton
		Me._Option4_7 = New System.Windows.Forms.RadioButton
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.LblTeach = New System.Windows.Forms.Label
		Me._txtSenPrin_0 = New System.Windows.Forms.TextBox
		Me._comSenPrn1_5 = New System.Windows.Forms.Button
		Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox
		Me._comSenPrn1_4 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Frame4.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(10, 40)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(82, 27)
		Me.Command6.TabIndex = 15
		Me.Command6.Text = "検 索"
		Me.ToolTip1.SetToolTip(Me.Command6, "科目名称を検索し検索文字列が含まれている科目にチェックをつけます")
		Me.Command6.UseVisualStyleBackColor = False
		Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_0.Location = New System.Drawing.Point(10, 2)
		Me._comSenPrn1_0.Name = "_comSenPrn1_0"
		Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_0.Size = New System.Drawing.Size(82, 35)
		Me._comSenPrn1_0.TabIndex = 6
		Me._comSenPrn1_0.Tag = 0
		Me._comSenPrn1_0.Text = "次 へ"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "選択された科目を出力します")
		Me._comSenPrn1_0.UseVisualStyleBackColor = False
		Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_1.Location = New System.Drawing.Point(100, 2)
		Me._comSenPrn1_1.Name = "_comSenPrn1_1"
		Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_1.Size = New System.Drawing.Size(80, 25)
		Me._comSenPrn1_1.TabIndex = 5
		Me._comSenPrn1_1.Tag = 1
		Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "取りやめます")
		Me._comSenPrn1_1.UseVisualStyleBackColor = False
		Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_2.Location = New System.Drawing.Point(190, 2)
		Me._comSenPrn1_2.Name = "_comSenPrn1_2"
		Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_2.Size = New System.Drawing.Size(72, 25)
		Me._comSenPrn1_2.TabIndex = 4
		Me._comSenPrn1_2.Tag = 2
		Me._comSenPrn1_2.Text = "全選択"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_2, "すべての先生にチェックをつけます")
		Me._comSenPrn1_2.UseVisualStyleBackColor = False
		Me._comSenPrn1_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_3.Location = New System.Drawing.Point(270, 2)
		Me._comSenPrn1_3.Name = "_comSenPrn1_3"
		Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_3.Size = New System.Drawing.Size(70, 25)
		Me._comSenPrn1_3.TabIndex = 3
		Me._comSenPrn1_3.Tag = 3
		Me._comSenPrn1_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
		Me._comSenPrn1_3.UseVisualStyleBackColor = False
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me._Option4_13)
		Me.Frame4.Controls.Add(Me._Option4_10)
		Me.Frame4.Controls.Add(Me._Option4_7)
		Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(100, 30)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(133, 42)
		Me.Frame4.TabIndex = 11
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "文字サイズ"
		Me._Option4_13.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_13.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_13.Location = New System.Drawing.Point(7, 19)
		Me._Option4_13.Name = "_Option4_13"
		Me._Option4_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_13.Size = New System.Drawing.Size(40, 15)
		Me._Option4_13.TabIndex = 14
		Me._Option4_13.TabStop = True
		Me._Option4_13.Tag = 13
		Me._Option4_13.Text = "大"
		Me._Option4_13.UseVisualStyleBackColor = False
		Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_10.Location = New System.Drawing.Point(47, 19)
		Me._Option4_10.Name = "_Option4_10"
		Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_10.Size = New System.Drawing.Size(40, 15)
		Me._Option4_10.TabIndex = 13
		Me._Option4_10.TabStop = True
		Me._Option4_10.Tag = 10
		Me._Option4_10.Text = "中"
		Me._Option4_10.UseVisualStyleBackColor = False
		Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_7.Location = New System.Drawing.Point(87, 19)
		Me._Option4_7.Name = "_Option4_7"
		Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_7.Size = New System.Drawing.Size(40, 15)
		Me._Option4_7.TabIndex = 12
		Me._Option4_7.TabStop = True
		Me._Option4_7.Tag = 7
		Me._Option4_7.Text = "小"
		Me._Option4_7.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.LblTeach)
		Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(240, 30)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(432, 42)
		Me.Frame1.TabIndex = 9
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "選択された先生"
		Me.LblTeach.BackColor = System.Drawing.Color.Transparent
		Me.LblTeach.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblTeach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.LblTeach.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblTeach.Location = New System.Drawing.Point(10, 15)
		Me.LblTeach.Name = "LblTeach"
		Me.LblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblTeach.Size = New System.Drawing.Size(419, 39)
		Me.LblTeach.TabIndex = 10
		Me.LblTeach.Text = "先生"
		Me._txtSenPrin_0.AcceptsReturn = True
		Me._txtSenPrin_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtSenPrin_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._txtSenPrin_0.CausesValidation = False
		Me._txtSenPrin_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSenPrin_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtSenPrin_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSenPrin_0.Location = New System.Drawing.Point(10, 80)
		Me._txtSenPrin_0.MaxLength = 0
		Me._txtSenPrin_0.Name = "_txtSenPrin_0"
		Me._txtSenPrin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSenPrin_0.Size = New System.Drawing.Size(27, 20)
		Me._txtSenPrin_0.TabIndex = 0
		Me._txtSenPrin_0.TabStop = False
		Me._txtSenPrin_0.Tag = 0
		Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtSenPrin_0.Visible = False
		Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_5.Location = New System.Drawing.Point(390, 2)
		Me._comSenPrn1_5.Name = "_comSenPrn1_5"
		Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_5.Size = New System.Drawing.Size(72, 25)
		Me._comSenPrn1_5.TabIndex = 8
		Me._comSenPrn1_5.Tag = 5
		Me._comSenPrn1_5.Text = "変更分"
		Me._comSenPrn1_5.UseVisualStyleBackColor = False
		Me._comSenPrn1_5.Visible = False
		Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSenPrn1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSenPrn1_0.Location = New System.Drawing.Point(10, 110)
		Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
		Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSenPrn1_0.Size = New System.Drawing.Size(107, 18)
		Me._chkSenPrn1_0.TabIndex = 7
		Me._chkSenPrn1_0.Tag = 0
		Me._chkSenPrn1_0.UseVisualStyleBackColor = False
		Me._chkSenPrn1_0.Visible = False
		Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_4.Enabled = False
		Me._comSenPrn1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_4.Location = New System.Drawing.Point(470, 2)
		Me._comSenPrn1_4.Name = "_comSenPrn1_4"
		Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_4.Size = New System.Drawing.Size(102, 25)
		Me._comSenPrn1_4.TabIndex = 2
		Me._comSenPrn1_4.Tag = 4
		Me._comSenPrn1_4.Text = "表示頁切替"
		Me._comSenPrn1_4.UseVisualStyleBackColor = False
		Me._comSenPrn1_4.Visible = False
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(390, 2)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(82, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "ﾍﾙﾌﾟ"
		Me.Command1.UseVisualStyleBackColor = False
		Me.AcceptButton = Me._comSenPrn1_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me._comSenPrn1_1
		Me.ClientSize = New System.Drawing.Size(848, 377)
		Me.Controls.Add(Me.Command6)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me._txtSenPrin_0)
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
		Me.Name = "frmKLessonSEL"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "授業の科目設定"
		Me.Frame4.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
