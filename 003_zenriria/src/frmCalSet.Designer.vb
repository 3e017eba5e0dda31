<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalSet
#Region "Windows フォーム デザイナによって生成されたコード "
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

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _ComCal_1 As System.Windows.Forms.Button
    Public WithEvents _ComCal_0 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_3 As System.Windows.Forms.Button
    Public WithEvents picCalender As System.Windows.Forms.PictureBox
    Public WithEvents _ComOkCancel_2 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_1 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_0 As System.Windows.Forms.Button
    Public WithEvents cmbNenGetu As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalSet))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._ComCal_1 = New System.Windows.Forms.Button
        Me._ComCal_0 = New System.Windows.Forms.Button
        Me._ComOkCancel_3 = New System.Windows.Forms.Button
        Me.picCalender = New System.Windows.Forms.PictureBox
        Me._ComOkCancel_2 = New System.Windows.Forms.Button
        Me._ComOkCancel_1 = New System.Windows.Forms.Button
        Me._ComOkCancel_0 = New System.Windows.Forms.Button
        Me.cmbNenGetu = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.picCalender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_ComCal_1
        '
        Me._ComCal_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_1.Location = New System.Drawing.Point(162, 3)
        Me._ComCal_1.Name = "_ComCal_1"
        Me._ComCal_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCal_1.Size = New System.Drawing.Size(25, 19)
        Me._ComCal_1.TabIndex = 8
        Me._ComCal_1.Tag = 1
        Me._ComCal_1.Text = "▼"
        Me._ComCal_1.UseVisualStyleBackColor = False
        '
        '_ComCal_0
        '
        Me._ComCal_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_0.Location = New System.Drawing.Point(45, 3)
        Me._ComCal_0.Name = "_ComCal_0"
        Me._ComCal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCal_0.Size = New System.Drawing.Size(25, 19)
        Me._ComCal_0.TabIndex = 7
        Me._ComCal_0.Tag = 0
        Me._ComCal_0.Text = "▲"
        Me._ComCal_0.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_3
        '
        Me._ComOkCancel_3.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_3.Location = New System.Drawing.Point(392, 2)
        Me._ComOkCancel_3.Name = "_ComOkCancel_3"
        Me._ComOkCancel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_3.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_3.TabIndex = 6
        Me._ComOkCancel_3.Tag = 3
        Me._ComOkCancel_3.Text = "計算期間"
        Me._ComOkCancel_3.UseVisualStyleBackColor = False
        '
        'picCalender
        '
        Me.picCalender.BackColor = System.Drawing.SystemColors.Control
        Me.picCalender.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picCalender.Cursor = System.Windows.Forms.Cursors.Default
        Me.picCalender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picCalender.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picCalender.Location = New System.Drawing.Point(0, 0)
        Me.picCalender.Name = "picCalender"
        Me.picCalender.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picCalender.Size = New System.Drawing.Size(461, 304)
        Me.picCalender.TabIndex = 5
        Me.picCalender.TabStop = False
        '
        '_ComOkCancel_2
        '
        Me._ComOkCancel_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_2.Location = New System.Drawing.Point(325, 2)
        Me._ComOkCancel_2.Name = "_ComOkCancel_2"
        Me._ComOkCancel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_2.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_2.TabIndex = 3
        Me._ComOkCancel_2.Tag = 2
        Me._ComOkCancel_2.Text = "ヘルプ"
        Me._ComOkCancel_2.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_1
        '
        Me._ComOkCancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_1.Location = New System.Drawing.Point(258, 2)
        Me._ComOkCancel_1.Name = "_ComOkCancel_1"
        Me._ComOkCancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_1.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_1.TabIndex = 2
        Me._ComOkCancel_1.Tag = 1
        Me._ComOkCancel_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCancel_1.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_0
        '
        Me._ComOkCancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_0.Location = New System.Drawing.Point(192, 2)
        Me._ComOkCancel_0.Name = "_ComOkCancel_0"
        Me._ComOkCancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_0.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_0.TabIndex = 1
        Me._ComOkCancel_0.Tag = 0
        Me._ComOkCancel_0.Text = "O K"
        Me._ComOkCancel_0.UseVisualStyleBackColor = False
        '
        'cmbNenGetu
        '
        Me.cmbNenGetu.BackColor = System.Drawing.SystemColors.Window
        Me.cmbNenGetu.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbNenGetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNenGetu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbNenGetu.Location = New System.Drawing.Point(72, 3)
        Me.cmbNenGetu.Name = "cmbNenGetu"
        Me.cmbNenGetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbNenGetu.Size = New System.Drawing.Size(89, 20)
        Me.cmbNenGetu.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(2, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "年／月"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(467, 343)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me._ComCal_0)
        Me.Panel1.Controls.Add(Me._ComCal_1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbNenGetu)
        Me.Panel1.Controls.Add(Me._ComOkCancel_3)
        Me.Panel1.Controls.Add(Me._ComOkCancel_0)
        Me.Panel1.Controls.Add(Me._ComOkCancel_2)
        Me.Panel1.Controls.Add(Me._ComOkCancel_1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(461, 27)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.picCalender)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(461, 304)
        Me.Panel2.TabIndex = 1
        '
        'frmCalSet
        '
        Me.AcceptButton = Me._ComOkCancel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(467, 343)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(30, 114)
        Me.MaximumSize = New System.Drawing.Size(485, 383)
        Me.MinimumSize = New System.Drawing.Size(483, 381)
        Me.Name = "frmCalSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "カレンダ設定"
        CType(Me.picCalender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region
End Class
