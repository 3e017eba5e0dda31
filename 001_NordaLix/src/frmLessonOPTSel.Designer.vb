<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLessonOPTSel
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
    Public WithEvents _selOpt_3 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_1 As System.Windows.Forms.Button
    Public WithEvents _selOpt_0 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_0 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblKekaNokori As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '変更するには、Windows フォーム デザイナを使用します。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLessonOPTSel))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._selOpt_3 = New System.Windows.Forms.RadioButton
        Me._selOpt_0 = New System.Windows.Forms.RadioButton
        Me._selOpt_1 = New System.Windows.Forms.RadioButton
        Me._selOpt_2 = New System.Windows.Forms.RadioButton
        Me._comKekaNokori_1 = New System.Windows.Forms.Button
        Me._comKekaNokori_0 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblKekaNokori = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        '_selOpt_3
        '
        Me._selOpt_3.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_3.Location = New System.Drawing.Point(16, 80)
        Me._selOpt_3.Name = "_selOpt_3"
        Me._selOpt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_3.Size = New System.Drawing.Size(347, 14)
        Me._selOpt_3.TabIndex = 7
        Me._selOpt_3.TabStop = True
        Me._selOpt_3.Tag = 3
        Me._selOpt_3.Text = "1日に2度授業しない指定でも1日2時限まで配置（2時限可）"
        Me.ToolTip1.SetToolTip(Me._selOpt_3, "いづれか一つを選択します")
        Me._selOpt_3.UseVisualStyleBackColor = False
        '
        '_selOpt_0
        '
        Me._selOpt_0.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_0.Checked = True
        Me._selOpt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_0.Location = New System.Drawing.Point(16, 32)
        Me._selOpt_0.Name = "_selOpt_0"
        Me._selOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_0.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_0.TabIndex = 5
        Me._selOpt_0.TabStop = True
        Me._selOpt_0.Tag = 0
        Me._selOpt_0.Text = "授業としてカウントしない（ノーカウント）"
        Me.ToolTip1.SetToolTip(Me._selOpt_0, "いづれか一つを選択します")
        Me._selOpt_0.UseVisualStyleBackColor = False
        '
        '_selOpt_1
        '
        Me._selOpt_1.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_1.Location = New System.Drawing.Point(16, 48)
        Me._selOpt_1.Name = "_selOpt_1"
        Me._selOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_1.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_1.TabIndex = 4
        Me._selOpt_1.TabStop = True
        Me._selOpt_1.Tag = 1
        Me._selOpt_1.Text = "2単位の時に二日連続で配置しない（連続不可）"
        Me.ToolTip1.SetToolTip(Me._selOpt_1, "いづれか一つを選択します")
        Me._selOpt_1.UseVisualStyleBackColor = False
        '
        '_selOpt_2
        '
        Me._selOpt_2.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_2.Location = New System.Drawing.Point(16, 64)
        Me._selOpt_2.Name = "_selOpt_2"
        Me._selOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_2.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_2.TabIndex = 3
        Me._selOpt_2.TabStop = True
        Me._selOpt_2.Tag = 2
        Me._selOpt_2.Text = "２単位の時どちらか一つは午前に配置"
        Me.ToolTip1.SetToolTip(Me._selOpt_2, "いづれか一つを選択します")
        Me._selOpt_2.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_1
        '
        Me._comKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_1.Location = New System.Drawing.Point(144, 112)
        Me._comKekaNokori_1.Name = "_comKekaNokori_1"
        Me._comKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_1.Size = New System.Drawing.Size(67, 20)
        Me._comKekaNokori_1.TabIndex = 6
        Me._comKekaNokori_1.Tag = 1
        Me._comKekaNokori_1.Text = "ｷｬﾝｾﾙ"
        Me._comKekaNokori_1.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_0
        '
        Me._comKekaNokori_0.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_0.Location = New System.Drawing.Point(64, 112)
        Me._comKekaNokori_0.Name = "_comKekaNokori_0"
        Me._comKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_0.Size = New System.Drawing.Size(67, 20)
        Me._comKekaNokori_0.TabIndex = 0
        Me._comKekaNokori_0.Tag = 0
        Me._comKekaNokori_0.Text = "O　K"
        Me._comKekaNokori_0.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(199, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "変更する個別オプションを選択してください"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseMnemonic = False
        '
        'lblKekaNokori
        '
        Me.lblKekaNokori.BackColor = System.Drawing.Color.Transparent
        Me.lblKekaNokori.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKekaNokori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblKekaNokori.Location = New System.Drawing.Point(112, 3)
        Me.lblKekaNokori.Name = "lblKekaNokori"
        Me.lblKekaNokori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKekaNokori.Size = New System.Drawing.Size(49, 16)
        Me.lblKekaNokori.TabIndex = 1
        Me.lblKekaNokori.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmLessonOPTSel
        '
        Me.AcceptButton = Me._comKekaNokori_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(372, 165)
        Me.Controls.Add(Me._selOpt_3)
        Me.Controls.Add(Me._comKekaNokori_1)
        Me.Controls.Add(Me._selOpt_0)
        Me.Controls.Add(Me._selOpt_1)
        Me.Controls.Add(Me._selOpt_2)
        Me.Controls.Add(Me._comKekaNokori_0)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKekaNokori)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmLessonOPTSel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "科目個別オプション一括変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
