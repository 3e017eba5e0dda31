<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJyuDilgClass
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
    Public WithEvents _comJyu1_0 As System.Windows.Forms.Button
    Public WithEvents _comJyu1_2 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'注: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyuDilgClass))
        Me._comJyu1_0 = New System.Windows.Forms.Button
        Me._comJyu1_2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbClass = New System.Windows.Forms.ComboBox
        Me.grdJyuCls = New System.Windows.Forms.DataGridView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        CType(Me.grdJyuCls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_comJyu1_0
        '
        Me._comJyu1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comJyu1_0.Location = New System.Drawing.Point(3, 3)
        Me._comJyu1_0.Name = "_comJyu1_0"
        Me._comJyu1_0.Size = New System.Drawing.Size(54, 20)
        Me._comJyu1_0.TabIndex = 2
        Me._comJyu1_0.Tag = 0
        Me._comJyu1_0.Text = "終了"
        '
        '_comJyu1_2
        '
        Me._comJyu1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comJyu1_2.Location = New System.Drawing.Point(65, 3)
        Me._comJyu1_2.Name = "_comJyu1_2"
        Me._comJyu1_2.Size = New System.Drawing.Size(54, 20)
        Me._comJyu1_2.TabIndex = 1
        Me._comJyu1_2.Tag = 2
        Me._comJyu1_2.Text = "ヘルプ"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(145, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(265, 29)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "計算期間　99/99/99～99/99/99"
        '
        'cmbClass
        '
        Me.cmbClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClass.Location = New System.Drawing.Point(416, 3)
        Me.cmbClass.Name = "cmbClass"
        Me.cmbClass.Size = New System.Drawing.Size(160, 20)
        Me.cmbClass.TabIndex = 0
        '
        'grdJyuCls
        '
        Me.grdJyuCls.AllowUserToAddRows = False
        Me.grdJyuCls.ColumnHeadersVisible = False
        Me.grdJyuCls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdJyuCls.Location = New System.Drawing.Point(0, 0)
        Me.grdJyuCls.Name = "grdJyuCls"
        Me.grdJyuCls.ReadOnly = True
        Me.grdJyuCls.RowHeadersVisible = False
        Me.grdJyuCls.Size = New System.Drawing.Size(791, 287)
        Me.grdJyuCls.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(797, 334)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me._comJyu1_0)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me._comJyu1_2)
        Me.Panel1.Controls.Add(Me.cmbClass)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(791, 35)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grdJyuCls)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(791, 287)
        Me.Panel2.TabIndex = 1
        '
        'frmJyuDilgClass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(797, 334)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJyuDilgClass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラスの授業実績の集計"
        CType(Me.grdJyuCls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbClass As System.Windows.Forms.ComboBox
    Friend WithEvents grdJyuCls As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region
End Class
