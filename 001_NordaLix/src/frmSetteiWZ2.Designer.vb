<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSetteiWZ2
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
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
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents ComboNen As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TextName As System.Windows.Forms.TextBox
    Public WithEvents grdJyu As System.Windows.Forms.DataGridView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.ComboNen = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.grdJyu = New System.Windows.Forms.DataGridView()
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(8, 8)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(72, 28)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "完 了"
        Me.ToolTip1.SetToolTip(Me.Command1, "登録した内容で授業を作成して終了します")
        '
        'Command5
        '
        Me.Command5.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command5.Location = New System.Drawing.Point(84, 8)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(72, 28)
        Me.Command5.TabIndex = 1
        Me.Command5.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me.Command5, "授業を作成せずに終了します")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "学年"
        '
        'ComboNen
        '
        Me.ComboNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNen.Location = New System.Drawing.Point(204, 11)
        Me.ComboNen.Name = "ComboNen"
        Me.ComboNen.Size = New System.Drawing.Size(90, 20)
        Me.ComboNen.TabIndex = 3
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(300, 8)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(72, 28)
        Me.Command2.TabIndex = 4
        Me.Command2.Text = "追 加"
        Me.ToolTip1.SetToolTip(Me.Command2, "先生・科目・クラスを指定して授業を追加します")
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(376, 8)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(72, 28)
        Me.Command3.TabIndex = 5
        Me.Command3.Text = "読 込"
        Me.ToolTip1.SetToolTip(Me.Command3, "授業簡単設定データ(*.idx)を読み込みます")
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(452, 8)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(72, 28)
        Me.Command4.TabIndex = 6
        Me.Command4.Text = "保 存"
        Me.ToolTip1.SetToolTip(Me.Command4, "授業簡単設定データ(*.idx)に書き出します")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(320, 18)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "右クリックで行の挿入・複写・削除・分割ができます"
        '
        'TextName
        '
        Me.TextName.Location = New System.Drawing.Point(336, 42)
        Me.TextName.Name = "TextName"
        Me.TextName.ReadOnly = True
        Me.TextName.Size = New System.Drawing.Size(188, 19)
        Me.TextName.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TextName, "選択・合同・展開・ＴＴ授業名")
        '
        'grdJyu
        '
        Me.grdJyu.AllowUserToAddRows = False
        Me.grdJyu.AllowUserToDeleteRows = False
        Me.grdJyu.AllowUserToResizeRows = False
        Me.grdJyu.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.grdJyu.ColumnHeadersVisible = False
        Me.grdJyu.Location = New System.Drawing.Point(8, 68)
        Me.grdJyu.Name = "grdJyu"
        Me.grdJyu.RowHeadersVisible = False
        Me.grdJyu.Size = New System.Drawing.Size(516, 272)
        Me.grdJyu.TabIndex = 9
        '
        'frmSetteiWZ2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Command5
        Me.ClientSize = New System.Drawing.Size(532, 348)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboNen)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.grdJyu)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MinimizeBox = False
        Me.Name = "frmSetteiWZ2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "授業の簡単設定"
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
