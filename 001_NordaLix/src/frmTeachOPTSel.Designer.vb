<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeachOPTSel
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2019
		mdi2019.Show()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _selOpt_5 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_4 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_3 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_1 As System.Windows.Forms.Button
	Public WithEvents _selOpt_0 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_0 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblKekaNokori As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachOPTSel))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._selOpt_5 = New System.Windows.Forms.RadioButton()
        Me._selOpt_4 = New System.Windows.Forms.RadioButton()
        Me._selOpt_3 = New System.Windows.Forms.RadioButton()
        Me._selOpt_0 = New System.Windows.Forms.RadioButton()
        Me._selOpt_1 = New System.Windows.Forms.RadioButton()
        Me._selOpt_2 = New System.Windows.Forms.RadioButton()
        Me._comKekaNokori_1 = New System.Windows.Forms.Button()
        Me._comKekaNokori_0 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKekaNokori = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '_selOpt_5
        '
        Me._selOpt_5.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_5.Location = New System.Drawing.Point(27, 184)
        Me._selOpt_5.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_5.Name = "_selOpt_5"
        Me._selOpt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_5.Size = New System.Drawing.Size(467, 21)
        Me._selOpt_5.TabIndex = 9
        Me._selOpt_5.TabStop = True
        Me._selOpt_5.Tag = 5
        Me._selOpt_5.Text = "個別に一日に同じクラスで２度授業しない"
        Me.ToolTip1.SetToolTip(Me._selOpt_5, "いづれか一つを選択します")
        Me._selOpt_5.UseVisualStyleBackColor = False
        '
        '_selOpt_4
        '
        Me._selOpt_4.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_4.Location = New System.Drawing.Point(27, 159)
        Me._selOpt_4.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_4.Name = "_selOpt_4"
        Me._selOpt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_4.Size = New System.Drawing.Size(467, 21)
        Me._selOpt_4.TabIndex = 8
        Me._selOpt_4.TabStop = True
        Me._selOpt_4.Tag = 4
        Me._selOpt_4.Text = "個別に一日に最低N時間は空ける"
        Me.ToolTip1.SetToolTip(Me._selOpt_4, "いづれか一つを選択します")
        Me._selOpt_4.UseVisualStyleBackColor = False
        '
        '_selOpt_3
        '
        Me._selOpt_3.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_3.Location = New System.Drawing.Point(27, 132)
        Me._selOpt_3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_3.Name = "_selOpt_3"
        Me._selOpt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_3.Size = New System.Drawing.Size(578, 21)
        Me._selOpt_3.TabIndex = 7
        Me._selOpt_3.TabStop = True
        Me._selOpt_3.Tag = 3
        Me._selOpt_3.Text = "個別に一日の授業時間を制限する"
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
        Me._selOpt_0.Location = New System.Drawing.Point(27, 48)
        Me._selOpt_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_0.Name = "_selOpt_0"
        Me._selOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_0.Size = New System.Drawing.Size(467, 21)
        Me._selOpt_0.TabIndex = 5
        Me._selOpt_0.TabStop = True
        Me._selOpt_0.Tag = 0
        Me._selOpt_0.Text = "非常勤"
        Me.ToolTip1.SetToolTip(Me._selOpt_0, "いづれか一つを選択します")
        Me._selOpt_0.UseVisualStyleBackColor = False
        '
        '_selOpt_1
        '
        Me._selOpt_1.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_1.Location = New System.Drawing.Point(27, 75)
        Me._selOpt_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_1.Name = "_selOpt_1"
        Me._selOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_1.Size = New System.Drawing.Size(467, 21)
        Me._selOpt_1.TabIndex = 4
        Me._selOpt_1.TabStop = True
        Me._selOpt_1.Tag = 1
        Me._selOpt_1.Text = "連続可"
        Me.ToolTip1.SetToolTip(Me._selOpt_1, "いづれか一つを選択します")
        Me._selOpt_1.UseVisualStyleBackColor = False
        '
        '_selOpt_2
        '
        Me._selOpt_2.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_2.Location = New System.Drawing.Point(27, 105)
        Me._selOpt_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._selOpt_2.Name = "_selOpt_2"
        Me._selOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_2.Size = New System.Drawing.Size(467, 21)
        Me._selOpt_2.TabIndex = 3
        Me._selOpt_2.TabStop = True
        Me._selOpt_2.Tag = 2
        Me._selOpt_2.Text = "休憩不要"
        Me.ToolTip1.SetToolTip(Me._selOpt_2, "いづれか一つを選択します")
        Me._selOpt_2.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_1
        '
        Me._comKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_1.Location = New System.Drawing.Point(227, 228)
        Me._comKekaNokori_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comKekaNokori_1.Name = "_comKekaNokori_1"
        Me._comKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_1.Size = New System.Drawing.Size(112, 30)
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
        Me._comKekaNokori_0.Location = New System.Drawing.Point(93, 228)
        Me._comKekaNokori_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me._comKekaNokori_0.Name = "_comKekaNokori_0"
        Me._comKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_0.Size = New System.Drawing.Size(112, 30)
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
        Me.Label1.Location = New System.Drawing.Point(27, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(301, 18)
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
        Me.lblKekaNokori.Location = New System.Drawing.Point(187, 4)
        Me.lblKekaNokori.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblKekaNokori.Name = "lblKekaNokori"
        Me.lblKekaNokori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKekaNokori.Size = New System.Drawing.Size(82, 24)
        Me.lblKekaNokori.TabIndex = 1
        Me.lblKekaNokori.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmTeachOPTSel
        '
        Me.AcceptButton = Me._comKekaNokori_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(485, 286)
        Me.Controls.Add(Me._selOpt_5)
        Me.Controls.Add(Me._selOpt_4)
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
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmTeachOPTSel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生個別オプション一括変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
