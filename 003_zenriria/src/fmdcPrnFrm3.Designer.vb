<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdcPrnFrm3
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = fmdiNenkan
        fmdiNenkan.Show()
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
	Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
    Public WithEvents _comSen_3 As System.Windows.Forms.Button
    Public WithEvents _comSen_2 As System.Windows.Forms.Button
	Public WithEvents _comSen_1 As System.Windows.Forms.Button
    Public WithEvents _comSen_0 As System.Windows.Forms.Button
	Public WithEvents _chkSen_0 As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnFrm3))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comSenPrn1_4 = New System.Windows.Forms.Button
        Me._comSen_3 = New System.Windows.Forms.Button
        Me._comSen_2 = New System.Windows.Forms.Button
        Me._comSen_1 = New System.Windows.Forms.Button
        Me._comSen_0 = New System.Windows.Forms.Button
        Me._chkSen_0 = New System.Windows.Forms.CheckBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        '_comSenPrn1_4
        '
        Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_4.Location = New System.Drawing.Point(660, 3)
        Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(134, 30)
        Me._comSenPrn1_4.TabIndex = 6
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.UseVisualStyleBackColor = False
        Me._comSenPrn1_4.Visible = False
        '
        '_comSen_3
        '
        Me._comSen_3.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_3.Location = New System.Drawing.Point(426, 3)
        Me._comSen_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSen_3.Name = "_comSen_3"
        Me._comSen_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_3.Size = New System.Drawing.Size(98, 30)
        Me._comSen_3.TabIndex = 5
        Me._comSen_3.Tag = 3
        Me._comSen_3.Text = "全解除"
        Me._comSen_3.UseVisualStyleBackColor = False
        '
        '_comSen_2
        '
        Me._comSen_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_2.Location = New System.Drawing.Point(324, 3)
        Me._comSen_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSen_2.Name = "_comSen_2"
        Me._comSen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_2.Size = New System.Drawing.Size(98, 30)
        Me._comSen_2.TabIndex = 4
        Me._comSen_2.Tag = 2
        Me._comSen_2.Text = "全選択"
        Me._comSen_2.UseVisualStyleBackColor = False
        '
        '_comSen_1
        '
        Me._comSen_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_1.Location = New System.Drawing.Point(528, 3)
        Me._comSen_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSen_1.Name = "_comSen_1"
        Me._comSen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_1.Size = New System.Drawing.Size(98, 30)
        Me._comSen_1.TabIndex = 2
        Me._comSen_1.Tag = 1
        Me._comSen_1.Text = "ｷｬﾝｾﾙ"
        Me._comSen_1.UseVisualStyleBackColor = False
        '
        '_comSen_0
        '
        Me._comSen_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_0.Location = New System.Drawing.Point(224, 3)
        Me._comSen_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._comSen_0.Name = "_comSen_0"
        Me._comSen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_0.Size = New System.Drawing.Size(98, 30)
        Me._comSen_0.TabIndex = 1
        Me._comSen_0.Tag = 0
        Me._comSen_0.Text = "印刷"
        Me._comSen_0.UseVisualStyleBackColor = False
        '
        '_chkSen_0
        '
        Me._chkSen_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSen_0.Location = New System.Drawing.Point(0, 303)
        Me._chkSen_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._chkSen_0.Name = "_chkSen_0"
        Me._chkSen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSen_0.Size = New System.Drawing.Size(130, 22)
        Me._chkSen_0.TabIndex = 0
        Me._chkSen_0.Tag = 0
        Me._chkSen_0.UseVisualStyleBackColor = False
        Me._chkSen_0.Visible = False
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(6, 2)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(213, 38)
        Me._Label1_0.TabIndex = 3
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "印刷する先生のチェックボックスをオンにしてください。"
        '
        'fmdcPrnFrm3
        '
        Me.AcceptButton = Me._comSen_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(855, 332)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me._comSen_3)
        Me.Controls.Add(Me._comSen_2)
        Me.Controls.Add(Me._comSen_1)
        Me.Controls.Add(Me._comSen_0)
        Me.Controls.Add(Me._chkSen_0)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(72, 164)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "fmdcPrnFrm3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生授業実績"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
