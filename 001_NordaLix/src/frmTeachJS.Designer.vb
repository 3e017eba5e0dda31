<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeachJS
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents CheckSS As System.Windows.Forms.CheckBox
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents comboR As System.Windows.Forms.ComboBox
    Public WithEvents comboC As System.Windows.Forms.ComboBox
    Public WithEvents ComboN As System.Windows.Forms.ComboBox
    Public WithEvents TextName As System.Windows.Forms.TextBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTeach As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachJS))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.CheckSS = New System.Windows.Forms.CheckBox()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me.comboR = New System.Windows.Forms.ComboBox()
        Me.comboC = New System.Windows.Forms.ComboBox()
        Me.ComboN = New System.Windows.Forms.ComboBox()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTeach = New System.Windows.Forms.Label()
        Me.grdJyu = New NordaLix.DBDataGridView()
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(148, 4)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(50, 18)
        Me.Command12.TabIndex = 12
        Me.Command12.Text = "幅を戻す"
        Me.ToolTip1.SetToolTip(Me.Command12, "未設定項目（空欄）のある行をチェックします")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(312, 4)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(65, 18)
        Me.Command9.TabIndex = 14
        Me.Command9.Text = "一手戻し"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(312, 24)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(65, 18)
        Me.Command10.TabIndex = 13
        Me.Command10.Text = "一手戻しUndo"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'CheckSS
        '
        Me.CheckSS.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSS.Location = New System.Drawing.Point(12, 27)
        Me.CheckSS.Name = "CheckSS"
        Me.CheckSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSS.Size = New System.Drawing.Size(289, 17)
        Me.CheckSS.TabIndex = 11
        Me.CheckSS.Text = "選択合同展開ＴＴ授業の内訳を複数行で全て表示する"
        Me.CheckSS.UseVisualStyleBackColor = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(24, 160)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(97, 20)
        Me.comboL.TabIndex = 9
        Me.comboL.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(24, 144)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(89, 20)
        Me.comboR.TabIndex = 8
        Me.comboR.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(24, 176)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(97, 20)
        Me.comboC.TabIndex = 7
        Me.comboC.Visible = False
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(264, 112)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(61, 20)
        Me.ComboN.TabIndex = 6
        Me.ComboN.Text = "単位数"
        Me.ComboN.Visible = False
        '
        'TextName
        '
        Me.TextName.AcceptsReturn = True
        Me.TextName.BackColor = System.Drawing.SystemColors.Window
        Me.TextName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextName.Location = New System.Drawing.Point(24, 112)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(65, 19)
        Me.TextName.TabIndex = 5
        Me.TextName.Visible = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(107, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(40, 18)
        Me.Command5.TabIndex = 3
        Me.Command5.Text = "前へ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(64, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(40, 18)
        Me.Command4.TabIndex = 0
        Me.Command4.Text = "次へ"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(56, 20)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(206, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "合計授業時間"
        '
        'lblTeach
        '
        Me.lblTeach.BackColor = System.Drawing.Color.Transparent
        Me.lblTeach.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTeach.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTeach.Location = New System.Drawing.Point(16, 56)
        Me.lblTeach.Name = "lblTeach"
        Me.lblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTeach.Size = New System.Drawing.Size(9, 9)
        Me.lblTeach.TabIndex = 2
        Me.lblTeach.Text = "0"
        Me.lblTeach.UseMnemonic = False
        Me.lblTeach.Visible = False
        '
        'grdJyu
        '
        Me.grdJyu.AllowUserToAddRows = False
        Me.grdJyu.AllowUserToDeleteRows = False
        Me.grdJyu.AllowUserToResizeRows = False
        Me.grdJyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdJyu.ColumnHeadersVisible = False
        Me.grdJyu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grdJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdJyu.Location = New System.Drawing.Point(0, 48)
        Me.grdJyu.Name = "grdJyu"
        Me.grdJyu.Pasting = False
        Me.grdJyu.ReadOnly = True
        Me.grdJyu.RowHeadersVisible = False
        Me.grdJyu.RowTemplate.Height = 21
        Me.grdJyu.Size = New System.Drawing.Size(384, 242)
        Me.grdJyu.StartingIndex = 0
        Me.grdJyu.TabIndex = 15
        '
        'frmTeachJS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(384, 290)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command12)
        Me.Controls.Add(Me.CheckSS)
        Me.Controls.Add(Me.comboL)
        Me.Controls.Add(Me.comboR)
        Me.Controls.Add(Me.comboC)
        Me.Controls.Add(Me.ComboN)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdJyu)
        Me.Controls.Add(Me.lblTeach)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmTeachJS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生の詳細"
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdJyu As DBDataGridView
End Class
