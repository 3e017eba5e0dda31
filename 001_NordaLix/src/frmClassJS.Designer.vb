<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClassJS
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents Command12 As System.Windows.Forms.Button
	Public WithEvents CheckSS As System.Windows.Forms.CheckBox
	Public WithEvents comboL As System.Windows.Forms.ComboBox
	Public WithEvents comboR As System.Windows.Forms.ComboBox
	Public WithEvents comboT As System.Windows.Forms.ComboBox
	Public WithEvents ComboN As System.Windows.Forms.ComboBox
	Public WithEvents TextName As System.Windows.Forms.TextBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblClass As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClassJS))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command12 = New System.Windows.Forms.Button
        Me.Command9 = New System.Windows.Forms.Button
        Me.Command10 = New System.Windows.Forms.Button
        Me.CheckSS = New System.Windows.Forms.CheckBox
        Me.comboL = New System.Windows.Forms.ComboBox
        Me.comboR = New System.Windows.Forms.ComboBox
        Me.comboT = New System.Windows.Forms.ComboBox
        Me.ComboN = New System.Windows.Forms.ComboBox
        Me.TextName = New System.Windows.Forms.TextBox
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblClass = New System.Windows.Forms.Label
        Me.grdJyu = New System.Windows.Forms.DataGridView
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
        Me.Command12.Location = New System.Drawing.Point(165, 4)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(55, 18)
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
        Me.Command9.Location = New System.Drawing.Point(347, 4)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(72, 18)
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
        Me.Command10.Location = New System.Drawing.Point(347, 24)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(72, 18)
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
        Me.CheckSS.Location = New System.Drawing.Point(13, 27)
        Me.CheckSS.Name = "CheckSS"
        Me.CheckSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSS.Size = New System.Drawing.Size(330, 17)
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
        Me.comboL.Location = New System.Drawing.Point(27, 160)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(107, 20)
        Me.comboL.TabIndex = 9
        Me.comboL.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(27, 144)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(99, 20)
        Me.comboR.TabIndex = 8
        Me.comboR.Visible = False
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(27, 176)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(107, 20)
        Me.comboT.TabIndex = 7
        Me.comboT.Visible = False
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(293, 112)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(54, 20)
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
        Me.TextName.Location = New System.Drawing.Point(27, 112)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(72, 19)
        Me.TextName.TabIndex = 5
        Me.TextName.Visible = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(119, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(45, 18)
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
        Me.Command4.Location = New System.Drawing.Point(71, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(45, 18)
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
        Me.Command1.Location = New System.Drawing.Point(5, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(62, 20)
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
        Me.Label1.Location = New System.Drawing.Point(229, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "合計授業時間"
        '
        'lblClass
        '
        Me.lblClass.BackColor = System.Drawing.Color.Transparent
        Me.lblClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClass.Location = New System.Drawing.Point(18, 56)
        Me.lblClass.Name = "lblClass"
        Me.lblClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClass.Size = New System.Drawing.Size(10, 9)
        Me.lblClass.TabIndex = 2
        Me.lblClass.Text = "0"
        Me.lblClass.UseMnemonic = False
        Me.lblClass.Visible = False
        '
        'grdJyu
        '
        Me.grdJyu.AllowUserToAddRows = False
        Me.grdJyu.AllowUserToDeleteRows = False
        Me.grdJyu.AllowUserToResizeRows = False
        Me.grdJyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdJyu.ColumnHeadersVisible = False
        Me.grdJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdJyu.Location = New System.Drawing.Point(5, 48)
        Me.grdJyu.Name = "grdJyu"
        Me.grdJyu.RowHeadersVisible = False
        Me.grdJyu.RowTemplate.Height = 21
        Me.grdJyu.Size = New System.Drawing.Size(418, 241)
        Me.grdJyu.TabIndex = 15
        '
        'frmClassJS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(427, 314)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command12)
        Me.Controls.Add(Me.CheckSS)
        Me.Controls.Add(Me.comboL)
        Me.Controls.Add(Me.comboR)
        Me.Controls.Add(Me.comboT)
        Me.Controls.Add(Me.ComboN)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdJyu)
        Me.Controls.Add(Me.lblClass)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmClassJS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラスの詳細"
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdJyu As System.Windows.Forms.DataGridView
#End Region
End Class
