<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNOKORI
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2019
	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents grdNOKORI As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.grdNOKORI = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		CType(Me.grdNOKORI, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(300, 16)
		Me.Label1.TabIndex = 0
		'
		'Command1
		'
		Me.Command1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command1.Location = New System.Drawing.Point(436, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(76, 22)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "印 刷"
		Me.Command1.UseVisualStyleBackColor = True
		'
		'Command2
		'
		Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command2.Location = New System.Drawing.Point(516, 4)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(76, 22)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "閉じる"
		Me.Command2.UseVisualStyleBackColor = True
		'
		'grdNOKORI
		'
		Me.grdNOKORI.AllowUserToAddRows = False
		Me.grdNOKORI.AllowUserToDeleteRows = False
		Me.grdNOKORI.AllowUserToResizeRows = False
		Me.grdNOKORI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdNOKORI.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
		Me.grdNOKORI.Location = New System.Drawing.Point(0, 30)
		Me.grdNOKORI.MultiSelect = False
		Me.grdNOKORI.Name = "grdNOKORI"
		Me.grdNOKORI.ReadOnly = True
		Me.grdNOKORI.RowHeadersVisible = False
		Me.grdNOKORI.RowTemplate.Height = 18
		Me.grdNOKORI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.grdNOKORI.Size = New System.Drawing.Size(596, 250)
		Me.grdNOKORI.TabIndex = 3
		'
		'Column1
		'
		Me.Column1.HeaderText = "No"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column1.Width = 36
		'
		'Column2
		'
		Me.Column2.HeaderText = "授業名"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column2.Width = 110
		'
		'Column3
		'
		Me.Column3.HeaderText = "選択"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column3.Width = 40
		'
		'Column4
		'
		Me.Column4.HeaderText = "連"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column4.Width = 40
		'
		'Column5
		'
		Me.Column5.HeaderText = "クラス"
		Me.Column5.Name = "Column5"
		Me.Column5.ReadOnly = True
		Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column5.Width = 80
		'
		'Column6
		'
		Me.Column6.HeaderText = "教室"
		Me.Column6.Name = "Column6"
		Me.Column6.ReadOnly = True
		Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column6.Width = 80
		'
		'Column7
		'
		Me.Column7.HeaderText = "科目"
		Me.Column7.Name = "Column7"
		Me.Column7.ReadOnly = True
		Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column7.Width = 80
		'
		'Column8
		'
		Me.Column8.HeaderText = "先生"
		Me.Column8.Name = "Column8"
		Me.Column8.ReadOnly = True
		Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.Column8.Width = 80
		'
		'frmNOKORI
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(596, 280)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.grdNOKORI)
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Name = "frmNOKORI"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "残り駒表示"
		CType(Me.grdNOKORI, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
