<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeianV
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        '注意: Dispose を破棄する InitializeComponent() 呼び出しの後に
        '他の初期化を追加します。
        InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _Picture4_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture3_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeianV))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Picture4_0 = New System.Windows.Forms.PictureBox()
        Me._Picture3_0 = New System.Windows.Forms.PictureBox()
        Me._Picture2_0 = New System.Windows.Forms.PictureBox()
        Me._Picture1_0 = New System.Windows.Forms.PictureBox()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me._Command3_2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me._Picture4_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture3_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture4_0
        '
        Me._Picture4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture4_0.Location = New System.Drawing.Point(43, 80)
        Me._Picture4_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Picture4_0.Name = "_Picture4_0"
        Me._Picture4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture4_0.Size = New System.Drawing.Size(41, 55)
        Me._Picture4_0.TabIndex = 8
        Me._Picture4_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Picture4_0, "右クリックでメニュー選択")
        Me._Picture4_0.Visible = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture3_0.Location = New System.Drawing.Point(0, 139)
        Me._Picture3_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(41, 55)
        Me._Picture3_0.TabIndex = 5
        Me._Picture3_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Picture3_0, "右クリックでメニュー選択")
        Me._Picture3_0.Visible = False
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture2_0.Location = New System.Drawing.Point(0, 80)
        Me._Picture2_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(41, 55)
        Me._Picture2_0.TabIndex = 4
        Me._Picture2_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Picture2_0, "右クリックでメニュー選択")
        Me._Picture2_0.Visible = False
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Location = New System.Drawing.Point(0, 21)
        Me._Picture1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(41, 55)
        Me._Picture1_0.TabIndex = 3
        Me._Picture1_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Picture1_0, "右クリックでメニュー選択")
        Me._Picture1_0.Visible = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(72, 3)
        Me._Command3_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(23, 13)
        Me._Command3_3.TabIndex = 2
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "縮小"
        Me._Command3_3.UseVisualStyleBackColor = False
        Me._Command3_3.Visible = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(48, 3)
        Me._Command3_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(23, 13)
        Me._Command3_2.TabIndex = 1
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "拡大"
        Me._Command3_2.UseVisualStyleBackColor = False
        Me._Command3_2.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(2, 3)
        Me.Command1.Margin = New System.Windows.Forms.Padding(2)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(39, 13)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        Me.Command1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(308, 29)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'frmTeianV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(320, 209)
        Me.ControlBox = False
        Me.Controls.Add(Me._Picture4_0)
        Me.Controls.Add(Me._Picture3_0)
        Me.Controls.Add(Me._Picture2_0)
        Me.Controls.Add(Me._Picture1_0)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTeianV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "提案のグラフィック表示"
        CType(Me._Picture4_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture3_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
#End Region
End Class
