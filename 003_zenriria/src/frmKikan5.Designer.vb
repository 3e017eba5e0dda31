<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmKikan5
#Region "Windows フォーム デザイナーで生成されたコード "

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
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _hinichi_1 As System.Windows.Forms.ComboBox
    Public WithEvents _hinichi_0 As System.Windows.Forms.ComboBox
    Public WithEvents _ComOkCancel_0 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_1 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_2 As System.Windows.Forms.Button
    Public WithEvents _cmbNenGetu_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbNenGetu_0 As System.Windows.Forms.ComboBox
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKikan5))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._hinichi_1 = New System.Windows.Forms.ComboBox()
        Me._hinichi_0 = New System.Windows.Forms.ComboBox()
        Me._ComOkCancel_0 = New System.Windows.Forms.Button()
        Me._ComOkCancel_1 = New System.Windows.Forms.Button()
        Me._ComOkCancel_2 = New System.Windows.Forms.Button()
        Me._cmbNenGetu_1 = New System.Windows.Forms.ComboBox()
        Me._cmbNenGetu_0 = New System.Windows.Forms.ComboBox()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '_hinichi_1
        '
        Me._hinichi_1.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_1.Location = New System.Drawing.Point(161, 56)
        Me._hinichi_1.Name = "_hinichi_1"
        Me._hinichi_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_1.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_1.TabIndex = 10
        Me._hinichi_1.Tag = 1
        '
        '_hinichi_0
        '
        Me._hinichi_0.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_0.Location = New System.Drawing.Point(8, 56)
        Me._hinichi_0.Name = "_hinichi_0"
        Me._hinichi_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_0.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_0.TabIndex = 8
        Me._hinichi_0.Tag = 0
        '
        '_ComOkCancel_0
        '
        Me._ComOkCancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_0.Location = New System.Drawing.Point(8, 88)
        Me._ComOkCancel_0.Name = "_ComOkCancel_0"
        Me._ComOkCancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_0.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_0.TabIndex = 7
        Me._ComOkCancel_0.Tag = 0
        Me._ComOkCancel_0.Text = "O K"
        Me._ComOkCancel_0.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_1
        '
        Me._ComOkCancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_1.Location = New System.Drawing.Point(96, 88)
        Me._ComOkCancel_1.Name = "_ComOkCancel_1"
        Me._ComOkCancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_1.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_1.TabIndex = 6
        Me._ComOkCancel_1.Tag = 1
        Me._ComOkCancel_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCancel_1.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_2
        '
        Me._ComOkCancel_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_2.Location = New System.Drawing.Point(185, 88)
        Me._ComOkCancel_2.Name = "_ComOkCancel_2"
        Me._ComOkCancel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_2.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_2.TabIndex = 5
        Me._ComOkCancel_2.Tag = 2
        Me._ComOkCancel_2.Text = "ヘルプ"
        Me._ComOkCancel_2.UseVisualStyleBackColor = False
        '
        '_cmbNenGetu_1
        '
        Me._cmbNenGetu_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_1.Location = New System.Drawing.Point(161, 24)
        Me._cmbNenGetu_1.Name = "_cmbNenGetu_1"
        Me._cmbNenGetu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_1.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_1.TabIndex = 1
        Me._cmbNenGetu_1.Tag = 1
        '
        '_cmbNenGetu_0
        '
        Me._cmbNenGetu_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_0.Location = New System.Drawing.Point(8, 24)
        Me._cmbNenGetu_0.Name = "_cmbNenGetu_0"
        Me._cmbNenGetu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_0.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_0.TabIndex = 0
        Me._cmbNenGetu_0.Tag = 0
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(112, 60)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(33, 15)
        Me._Label3_1.TabIndex = 9
        Me._Label3_1.Tag = 1
        Me._Label3_1.Text = "－"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(112, 28)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(33, 15)
        Me._Label3_0.TabIndex = 4
        Me._Label3_0.Tag = 0
        Me._Label3_0.Text = "－"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(161, 8)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(89, 17)
        Me._Label2_1.TabIndex = 3
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "削除終了日付"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(8, 8)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(89, 17)
        Me._Label2_0.TabIndex = 2
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "削除開始日付"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmKikan5
        '
        Me.AcceptButton = Me._ComOkCancel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(259, 132)
        Me.Controls.Add(Me._hinichi_1)
        Me.Controls.Add(Me._hinichi_0)
        Me.Controls.Add(Me._ComOkCancel_0)
        Me.Controls.Add(Me._ComOkCancel_1)
        Me.Controls.Add(Me._ComOkCancel_2)
        Me.Controls.Add(Me._cmbNenGetu_1)
        Me.Controls.Add(Me._cmbNenGetu_0)
        Me.Controls.Add(Me._Label3_1)
        Me.Controls.Add(Me._Label3_0)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me._Label2_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmKikan5"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "授業実績一括解除"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
