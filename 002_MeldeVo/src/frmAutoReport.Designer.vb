<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoReport
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
        MdiParent = mdi2010
		mdi2010.Show()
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
	Public WithEvents Timer1 As System.Windows.Forms.Timer
  Public Label1() As System.Windows.Forms.Label
  Public Label2() As System.Windows.Forms.Label
  Public Label3() As System.Windows.Forms.Label
  '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoReport))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me._Label2_5 = New System.Windows.Forms.Label
		Me._Label2_4 = New System.Windows.Forms.Label
		Me._Label2_3 = New System.Windows.Forms.Label
		Me._Label2_2 = New System.Windows.Forms.Label
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._Label3_2 = New System.Windows.Forms.Label
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Frame1.SuspendLayout()
		CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer2.Panel1.SuspendLayout()
		Me.SplitContainer2.Panel2.SuspendLayout()
		Me.SplitContainer2.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Timer1
		'
		Me.Timer1.Interval = 1500
		'
		'Frame1
		'
		Me.Frame1.AutoSize = True
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._Label1_2)
		Me.Frame1.Controls.Add(Me._Label1_1)
		Me.Frame1.Controls.Add(Me._Label1_0)
		Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(3, 0)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(314, 61)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(7, 37)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(77, 12)
		Me._Label1_2.TabIndex = 3
		Me._Label1_2.Tag = 2
		Me._Label1_2.Text = "前回保存日時"
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(7, 23)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(53, 12)
		Me._Label1_1.TabIndex = 2
		Me._Label1_1.Tag = 1
		Me._Label1_1.Text = "時間割名"
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(7, 10)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(51, 12)
		Me._Label1_0.TabIndex = 1
		Me._Label1_0.Tag = 0
		Me._Label1_0.Text = "ファイル名"
		'
		'SplitContainer2
		'
		Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer2.IsSplitterFixed = True
		Me.SplitContainer2.Location = New System.Drawing.Point(3, 64)
		Me.SplitContainer2.Name = "SplitContainer2"
		'
		'SplitContainer2.Panel1
		'
		Me.SplitContainer2.Panel1.Controls.Add(Me.Frame2)
		'
		'SplitContainer2.Panel2
		'
		Me.SplitContainer2.Panel2.Controls.Add(Me.Frame3)
		Me.SplitContainer2.Size = New System.Drawing.Size(314, 95)
		Me.SplitContainer2.SplitterDistance = 154
		Me.SplitContainer2.SplitterWidth = 2
		Me.SplitContainer2.TabIndex = 0
		'
		'Frame2
		'
		Me.Frame2.AutoSize = True
		Me.Frame2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me._Label2_5)
		Me.Frame2.Controls.Add(Me._Label2_4)
		Me.Frame2.Controls.Add(Me._Label2_3)
		Me.Frame2.Controls.Add(Me._Label2_2)
		Me.Frame2.Controls.Add(Me._Label2_1)
		Me.Frame2.Controls.Add(Me._Label2_0)
		Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(0, 0)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(0)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(154, 95)
		Me.Frame2.TabIndex = 5
		Me.Frame2.TabStop = False
		'
		'_Label2_5
		'
		Me._Label2_5.AutoSize = True
		Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_5.Location = New System.Drawing.Point(7, 77)
		Me._Label2_5.Name = "_Label2_5"
		Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_5.Size = New System.Drawing.Size(53, 12)
		Me._Label2_5.TabIndex = 10
		Me._Label2_5.Tag = 5
		Me._Label2_5.Text = "授業設定"
		'
		'_Label2_4
		'
		Me._Label2_4.AutoSize = True
		Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_4.Location = New System.Drawing.Point(7, 63)
		Me._Label2_4.Name = "_Label2_4"
		Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_4.Size = New System.Drawing.Size(53, 12)
		Me._Label2_4.TabIndex = 9
		Me._Label2_4.Tag = 4
		Me._Label2_4.Text = "先生設定"
		'
		'_Label2_3
		'
		Me._Label2_3.AutoSize = True
		Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_3.Location = New System.Drawing.Point(7, 50)
		Me._Label2_3.Name = "_Label2_3"
		Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_3.Size = New System.Drawing.Size(53, 12)
		Me._Label2_3.TabIndex = 8
		Me._Label2_3.Tag = 3
		Me._Label2_3.Text = "科目設定"
		'
		'_Label2_2
		'
		Me._Label2_2.AutoSize = True
		Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_2.Location = New System.Drawing.Point(7, 37)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(53, 12)
		Me._Label2_2.TabIndex = 7
		Me._Label2_2.Tag = 2
		Me._Label2_2.Text = "教室設定"
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(14, 23)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(50, 12)
		Me._Label2_1.TabIndex = 6
		Me._Label2_1.Tag = 1
		Me._Label2_1.Text = "ｸﾗｽ設定"
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(7, 10)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(53, 12)
		Me._Label2_0.TabIndex = 5
		Me._Label2_0.Tag = 0
		Me._Label2_0.Text = "基本設定"
		'
		'Frame3
		'
		Me.Frame3.AutoSize = True
		Me.Frame3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me._Label3_2)
		Me.Frame3.Controls.Add(Me._Label3_1)
		Me.Frame3.Controls.Add(Me._Label3_0)
		Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(0, 0)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(0)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(158, 95)
		Me.Frame3.TabIndex = 12
		Me.Frame3.TabStop = False
		'
		'_Label3_2
		'
		Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_2.Location = New System.Drawing.Point(7, 63)
		Me._Label3_2.Name = "_Label3_2"
		Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_2.Size = New System.Drawing.Size(37, 40)
		Me._Label3_2.TabIndex = 14
		Me._Label3_2.Tag = 2
		Me._Label3_2.Text = "状況２"
		'
		'_Label3_1
		'
		Me._Label3_1.AutoEllipsis = True
		Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_1.Location = New System.Drawing.Point(7, 28)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(38, 34)
		Me._Label3_1.TabIndex = 13
		Me._Label3_1.Tag = 1
		Me._Label3_1.Text = "状況１"
		Me._Label3_1.UseCompatibleTextRendering = True
		'
		'_Label3_0
		'
		Me._Label3_0.AutoSize = True
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_0.Location = New System.Drawing.Point(7, 13)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(79, 12)
		Me._Label3_0.TabIndex = 12
		Me._Label3_0.Tag = 0
		Me._Label3_0.Text = "残り駒数/駒数"
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer2, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Frame1, 0, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(320, 162)
		Me.TableLayoutPanel1.TabIndex = 16
		'
		'frmAutoReport
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(320, 162)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.MinimumSize = New System.Drawing.Size(336, 200)
		Me.Name = "frmAutoReport"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "時間割情報"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.SplitContainer2.Panel1.ResumeLayout(False)
		Me.SplitContainer2.Panel1.PerformLayout()
		Me.SplitContainer2.Panel2.ResumeLayout(False)
		Me.SplitContainer2.Panel2.PerformLayout()
		CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer2.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
  Public WithEvents Frame1 As System.Windows.Forms.GroupBox
  Public WithEvents _Label1_2 As System.Windows.Forms.Label
  Public WithEvents _Label1_1 As System.Windows.Forms.Label
  Public WithEvents _Label1_0 As System.Windows.Forms.Label
  Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
  Public WithEvents Frame2 As System.Windows.Forms.GroupBox
  Public WithEvents _Label2_5 As System.Windows.Forms.Label
  Public WithEvents _Label2_4 As System.Windows.Forms.Label
  Public WithEvents _Label2_3 As System.Windows.Forms.Label
  Public WithEvents _Label2_2 As System.Windows.Forms.Label
  Public WithEvents _Label2_1 As System.Windows.Forms.Label
  Public WithEvents _Label2_0 As System.Windows.Forms.Label
  Public WithEvents Frame3 As System.Windows.Forms.GroupBox
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Public WithEvents _Label3_2 As System.Windows.Forms.Label
  Public WithEvents _Label3_1 As System.Windows.Forms.Label
  Public WithEvents _Label3_0 As System.Windows.Forms.Label
#End Region 
End Class
