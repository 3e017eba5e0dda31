<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSJyugyo
#Region "Windows フォーム デザイナにより生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		Me.MdiParent = mdi2010
		mdi2010.Show()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents ComboS As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _lblK_0 As System.Windows.Forms.Label
	Public WithEvents _lblK_1 As System.Windows.Forms.Label
	Public WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents grdSJyu As DBDataGridView
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ComboS = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me._lblK_0 = New System.Windows.Forms.Label
		Me._lblK_1 = New System.Windows.Forms.Label
		Me.Command1 = New System.Windows.Forms.Button
		Me.grdSJyu = New MeldeVo.DBDataGridView
		CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(70, 18)
		Me.Label1.Text = "選択授業名"
		'
		'ComboS
		'
		Me.ComboS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboS.Location = New System.Drawing.Point(80, 7)
		Me.ComboS.Name = "ComboS"
		Me.ComboS.Size = New System.Drawing.Size(160, 20)
		Me.ComboS.TabIndex = 0
		'
		'_lblK_0
		'
		Me._lblK_0.Location = New System.Drawing.Point(250, 10)
		Me._lblK_0.Name = "_lblK_0"
		Me._lblK_0.Size = New System.Drawing.Size(90, 18)
		Me._lblK_0.Text = "選択授業登録数"
		'
		'_lblK_1
		'
		Me._lblK_1.Location = New System.Drawing.Point(340, 10)
		Me._lblK_1.Name = "_lblK_1"
		Me._lblK_1.Size = New System.Drawing.Size(30, 18)
		Me._lblK_1.Text = "0"
		'
		'Command1
		'
		Me.Command1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command1.Location = New System.Drawing.Point(438, 6)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(73, 22)
		Me.Command1.TabIndex = 2
		Me.Command1.Text = "閉じる"
		'
		'grdSJyu
		'
		Me.grdSJyu.AllowUserToAddRows = False
		Me.grdSJyu.AllowUserToDeleteRows = False
		Me.grdSJyu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdSJyu.ColumnHeadersVisible = False
		Me.grdSJyu.Location = New System.Drawing.Point(8, 34)
		Me.grdSJyu.Name = "grdSJyu"
		Me.grdSJyu.ReadOnly = True
		Me.grdSJyu.RowHeadersVisible = False
		Me.grdSJyu.Size = New System.Drawing.Size(503, 300)
		Me.grdSJyu.TabIndex = 1
		'
		'frmSJyugyo
		'
		Me.ClientSize = New System.Drawing.Size(519, 341)
		Me.Controls.Add(Me.grdSJyu)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me._lblK_1)
		Me.Controls.Add(Me._lblK_0)
		Me.Controls.Add(Me.ComboS)
		Me.Controls.Add(Me.Label1)
		Me.Name = "frmSJyugyo"
		Me.Text = "選択・合同・展開・TT授業の設定"
		CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
