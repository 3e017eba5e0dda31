<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsasikae
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		MdiParent = mdi2010
		mdi2010.Show()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
    Public WithEvents PictIcon As System.Windows.Forms.PictureBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command1_2 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmsasikae))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.PicJ = New System.Windows.Forms.PictureBox
        Me.PicY = New System.Windows.Forms.PictureBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me._Command1_0 = New System.Windows.Forms.Button
        Me._Command1_1 = New System.Windows.Forms.Button
        Me._Command1_2 = New System.Windows.Forms.Button
        Me.PictIcon = New System.Windows.Forms.PictureBox
        Me.Frame3.SuspendLayout()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.PicJ)
        Me.Frame3.Controls.Add(Me.PicY)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(4, 43)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(467, 332)
        Me.Frame3.TabIndex = 3
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "帯スライドの設定"
        Me.ToolTip1.SetToolTip(Me.Frame3, "学校全体の授業時間を設定します")
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(4, 34)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(24, 289)
        Me.PicJ.TabIndex = 6
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(32, 15)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(427, 17)
        Me.PicY.TabIndex = 5
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(32, 32)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(428, 292)
        Me.Picture1.TabIndex = 4
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "Ｆ１キーでヘルプ表示")
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(8, 8)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(153, 25)
        Me._Command1_0.TabIndex = 0
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "帯スライドの実行と保存"
        Me.ToolTip1.SetToolTip(Me._Command1_0, "基本設定を終わります")
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(264, 8)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(89, 25)
        Me._Command1_1.TabIndex = 1
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "ヘルプ"
        Me.ToolTip1.SetToolTip(Me._Command1_1, "helpを表示します")
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_2
        '
        Me._Command1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_2.Location = New System.Drawing.Point(168, 8)
        Me._Command1_2.Name = "_Command1_2"
        Me._Command1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_2.Size = New System.Drawing.Size(89, 25)
        Me._Command1_2.TabIndex = 2
        Me._Command1_2.Tag = 2
        Me._Command1_2.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me._Command1_2, "設定を無効にします")
        Me._Command1_2.UseVisualStyleBackColor = False
        '
        'PictIcon
        '
        Me.PictIcon.BackColor = System.Drawing.SystemColors.Window
        Me.PictIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictIcon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PictIcon.Location = New System.Drawing.Point(0, 0)
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictIcon.Size = New System.Drawing.Size(17, 9)
        Me.PictIcon.TabIndex = 7
        Me.PictIcon.TabStop = False
        Me.PictIcon.Visible = False
        '
        'frmsasikae
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(476, 378)
        Me.Controls.Add(Me.PictIcon)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me._Command1_0)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me._Command1_2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmsasikae"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "帯スライドの実行"
        Me.Frame3.ResumeLayout(False)
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
