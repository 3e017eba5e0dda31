<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintTargetSelectForm
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = zenriria.fmdiNenkan
        zenriria.fmdiNenkan.Show()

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
#End Region 
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintTargetSelectForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._comSenakuPrn1_7 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_6 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_4 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_5 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_10 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_9 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_2 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_3 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_1 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_0 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_17 = New System.Windows.Forms.Button
		Me._comSenakuPrn1_16 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me._comSenakuPrn1_7.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._comSenakuPrn1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_7.Location = New System.Drawing.Point(252, 60)
		Me._comSenakuPrn1_7.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_7.Name = "_comSenakuPrn1_7"
		Me._comSenakuPrn1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_7.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_7.TabIndex = 7
		Me._comSenakuPrn1_7.Tag = 7
		Me._comSenakuPrn1_7.Text = "実績集計一覧のﾌｧｲﾙ出力"
		Me._comSenakuPrn1_7.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_6.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_6.Location = New System.Drawing.Point(252, 12)
		Me._comSenakuPrn1_6.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_6.Name = "_comSenakuPrn1_6"
		Me._comSenakuPrn1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_6.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_6.TabIndex = 6
		Me._comSenakuPrn1_6.Tag = 6
		Me._comSenakuPrn1_6.Text = "実績集計一覧表"
		Me._comSenakuPrn1_6.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_4.Location = New System.Drawing.Point(24, 156)
		Me._comSenakuPrn1_4.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_4.Name = "_comSenakuPrn1_4"
		Me._comSenakuPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_4.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_4.TabIndex = 3
		Me._comSenakuPrn1_4.Tag = 4
		Me._comSenakuPrn1_4.Text = "先生の授業実績"
		Me._comSenakuPrn1_4.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_5.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_5.Location = New System.Drawing.Point(24, 204)
		Me._comSenakuPrn1_5.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_5.Name = "_comSenakuPrn1_5"
		Me._comSenakuPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_5.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_5.TabIndex = 4
		Me._comSenakuPrn1_5.Tag = 5
		Me._comSenakuPrn1_5.Text = "先生のﾌｧｲﾙ出力"
		Me._comSenakuPrn1_5.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_10.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_10.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me._comSenakuPrn1_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_10.Location = New System.Drawing.Point(252, 204)
		Me._comSenakuPrn1_10.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_10.Name = "_comSenakuPrn1_10"
		Me._comSenakuPrn1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_10.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_10.TabIndex = 10
		Me._comSenakuPrn1_10.Tag = 10
		Me._comSenakuPrn1_10.Text = "ﾍﾙﾌﾟ"
		Me._comSenakuPrn1_10.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_9.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_9.Location = New System.Drawing.Point(24, 252)
		Me._comSenakuPrn1_9.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_9.Name = "_comSenakuPrn1_9"
		Me._comSenakuPrn1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_9.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_9.TabIndex = 5
		Me._comSenakuPrn1_9.Tag = 9
		Me._comSenakuPrn1_9.Text = "印刷設定"
		Me._comSenakuPrn1_9.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_2.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_2.Location = New System.Drawing.Point(24, 108)
		Me._comSenakuPrn1_2.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_2.Name = "_comSenakuPrn1_2"
		Me._comSenakuPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_2.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_2.TabIndex = 2
		Me._comSenakuPrn1_2.Tag = 2
		Me._comSenakuPrn1_2.Text = "クラスのﾌｧｲﾙ出力"
		Me._comSenakuPrn1_2.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_3.Location = New System.Drawing.Point(252, 252)
		Me._comSenakuPrn1_3.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_3.Name = "_comSenakuPrn1_3"
		Me._comSenakuPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_3.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_3.TabIndex = 11
		Me._comSenakuPrn1_3.Tag = 3
		Me._comSenakuPrn1_3.Text = "終　了"
		Me._comSenakuPrn1_3.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_1.Location = New System.Drawing.Point(24, 60)
		Me._comSenakuPrn1_1.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_1.Name = "_comSenakuPrn1_1"
		Me._comSenakuPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_1.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_1.TabIndex = 1
		Me._comSenakuPrn1_1.Tag = 1
		Me._comSenakuPrn1_1.Text = "クラスの授業実績"
		Me._comSenakuPrn1_1.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_0.Location = New System.Drawing.Point(24, 12)
		Me._comSenakuPrn1_0.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_0.Name = "_comSenakuPrn1_0"
		Me._comSenakuPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_0.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_0.TabIndex = 0
		Me._comSenakuPrn1_0.Tag = 0
		Me._comSenakuPrn1_0.Text = "カレンダ印刷"
		Me._comSenakuPrn1_0.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_17.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._comSenakuPrn1_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_17.Location = New System.Drawing.Point(252, 156)
		Me._comSenakuPrn1_17.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_17.Name = "_comSenakuPrn1_17"
		Me._comSenakuPrn1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_17.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_17.TabIndex = 9
		Me._comSenakuPrn1_17.Tag = 17
		Me._comSenakuPrn1_17.Text = "実績差分一覧のﾌｧｲﾙ出力"
		Me._comSenakuPrn1_17.UseVisualStyleBackColor = False
		Me._comSenakuPrn1_16.BackColor = System.Drawing.SystemColors.Control
		Me._comSenakuPrn1_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenakuPrn1_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenakuPrn1_16.Location = New System.Drawing.Point(252, 108)
		Me._comSenakuPrn1_16.Margin = New System.Windows.Forms.Padding(4)
		Me._comSenakuPrn1_16.Name = "_comSenakuPrn1_16"
		Me._comSenakuPrn1_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenakuPrn1_16.Size = New System.Drawing.Size(206, 38)
		Me._comSenakuPrn1_16.TabIndex = 8
		Me._comSenakuPrn1_16.Tag = 16
		Me._comSenakuPrn1_16.Text = "実績差分一覧表"
		Me._comSenakuPrn1_16.UseVisualStyleBackColor = False
		Me.AcceptButton = Me._comSenakuPrn1_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me._comSenakuPrn1_10
		Me.ClientSize = New System.Drawing.Size(488, 317)
		Me.Controls.Add(Me._comSenakuPrn1_17)
		Me.Controls.Add(Me._comSenakuPrn1_16)
		Me.Controls.Add(Me._comSenakuPrn1_7)
		Me.Controls.Add(Me._comSenakuPrn1_6)
		Me.Controls.Add(Me._comSenakuPrn1_4)
		Me.Controls.Add(Me._comSenakuPrn1_5)
		Me.Controls.Add(Me._comSenakuPrn1_10)
		Me.Controls.Add(Me._comSenakuPrn1_9)
		Me.Controls.Add(Me._comSenakuPrn1_2)
		Me.Controls.Add(Me._comSenakuPrn1_3)
		Me.Controls.Add(Me._comSenakuPrn1_1)
		Me.Controls.Add(Me._comSenakuPrn1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(41, 100)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "PrintTargetSelectForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "印刷対象の選択"
		Me.ResumeLayout(False)

    End Sub
    Public WithEvents _comSenakuPrn1_7 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_6 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_4 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_5 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_10 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_9 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_2 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_3 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_1 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_0 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_17 As System.Windows.Forms.Button
    Public WithEvents _comSenakuPrn1_16 As System.Windows.Forms.Button
End Class
