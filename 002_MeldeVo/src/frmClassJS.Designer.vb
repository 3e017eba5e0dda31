<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmClassJS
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
	Public WithEvents CheckSS As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblClass As System.Windows.Forms.Label
	Friend WithEvents grdJyu As DBDataGridView
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.CheckSS = New System.Windows.Forms.CheckBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblClass = New System.Windows.Forms.Label
		Me.grdJyu = New MeldeVo.DBDataGridView
		CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(15, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(160, 18)
		Me.Label1.Text = "合計授業時間"
		'
		'CheckSS
		'
		Me.CheckSS.Location = New System.Drawing.Point(15, 32)
		Me.CheckSS.Name = "CheckSS"
		Me.CheckSS.Size = New System.Drawing.Size(300, 20)
		Me.CheckSS.TabIndex = 1
		Me.CheckSS.Text = "選択合同展開ＴＴ授業の内訳を複数行で全て表示する"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(320, 8)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(73, 22)
		Me.Command1.TabIndex = 2
		Me.Command1.Text = "閉じる"
		'
		'lblClass
		'
		Me.lblClass.Location = New System.Drawing.Point(250, 10)
		Me.lblClass.Name = "lblClass"
		Me.lblClass.Size = New System.Drawing.Size(30, 15)
		Me.lblClass.Visible = False
		'
		'grdJyu
		'
		Me.grdJyu.AllowUserToAddRows = False
		Me.grdJyu.AllowUserToDeleteRows = False
		Me.grdJyu.ColumnHeadersVisible = False
		Me.grdJyu.Location = New System.Drawing.Point(15, 56)
		Me.grdJyu.Name = "grdJyu"
		Me.grdJyu.ReadOnly = True
		Me.grdJyu.RowHeadersVisible = False
		Me.grdJyu.Size = New System.Drawing.Size(413, 262)
		Me.grdJyu.TabIndex = 0
		'
		'frmClassJS
		'
		Me.ClientSize = New System.Drawing.Size(435, 325)
		Me.Controls.Add(Me.grdJyu)
		Me.Controls.Add(Me.lblClass)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.CheckSS)
		Me.Controls.Add(Me.Label1)
		Me.Name = "frmClassJS"
		Me.Text = "クラスの詳細"
		CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
