<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTeachA
#Region "Windows フォーム デザイナによって生成されたコード "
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
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents CheckR As System.Windows.Forms.CheckBox
    Public WithEvents _Command3_4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachA))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.CheckR = New System.Windows.Forms.CheckBox()
        Me._Command3_4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me._Picture1_0 = New System.Windows.Forms.PictureBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me._Command3_2 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me._Command3_0 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(888, 24)
        Me._Option1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(74, 24)
        Me._Option1_1.TabIndex = 15
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = "1"
        Me._Option1_1.Text = "条件"
        Me.ToolTip1.SetToolTip(Me._Option1_1, "オプションの設定内容を表示")
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Checked = True
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(812, 24)
        Me._Option1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(74, 24)
        Me._Option1_0.TabIndex = 14
        Me._Option1_0.TabStop = True
        Me._Option1_0.Tag = "0"
        Me._Option1_0.Text = "属性"
        Me.ToolTip1.SetToolTip(Me._Option1_0, "属性の設定内容を表示")
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(8, 39)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(82, 30)
        Me.Command6.TabIndex = 13
        Me.Command6.Text = "検 索"
        Me.ToolTip1.SetToolTip(Me.Command6, "先生名称を検索し検索文字列が含まれている先生の詳細設定ウインドウを開きます")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'CheckR
        '
        Me.CheckR.BackColor = System.Drawing.SystemColors.Control
        Me.CheckR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckR.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckR.Location = New System.Drawing.Point(694, 48)
        Me.CheckR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckR.Name = "CheckR"
        Me.CheckR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckR.Size = New System.Drawing.Size(188, 21)
        Me.CheckR.TabIndex = 12
        Me.CheckR.Text = "ｸﾗｽ略称2の表示"
        Me.ToolTip1.SetToolTip(Me.CheckR, "配置済みの授業のｸﾗｽ略称2の先頭文字を表示します")
        Me.CheckR.UseVisualStyleBackColor = False
        '
        '_Command3_4
        '
        Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_4.Location = New System.Drawing.Point(460, 6)
        Me._Command3_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_4.Name = "_Command3_4"
        Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_4.Size = New System.Drawing.Size(93, 63)
        Me._Command3_4.TabIndex = 11
        Me._Command3_4.Tag = "4"
        Me._Command3_4.Text = "先生禁制一括設定"
        Me.ToolTip1.SetToolTip(Me._Command3_4, "先生の禁制時間をまとめて設定／解除します")
        Me._Command3_4.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(93, 39)
        Me.Command5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(194, 30)
        Me.Command5.TabIndex = 10
        Me.Command5.Text = "ﾌｧｲﾙから追加取込"
        Me.ToolTip1.SetToolTip(Me.Command5, "テキストファイルから名称などを読み込み末尾に追加します")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(192, 6)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(98, 30)
        Me.Command4.TabIndex = 9
        Me.Command4.Text = "並べ替え"
        Me.ToolTip1.SetToolTip(Me.Command4, "先生の順番を並べ替えます")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(694, 0)
        Me.Check2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(190, 24)
        Me.Check2.TabIndex = 8
        Me.Check2.Text = "名称にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check2, "先生の名称や略称を指定した色（カラー）文字で表示します")
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(694, 23)
        Me.Check1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(108, 24)
        Me.Check1.TabIndex = 7
        Me.Check1.Text = "属性表示"
        Me.ToolTip1.SetToolTip(Me.Check1, "略称や条件などを文字で表示します")
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Location = New System.Drawing.Point(0, 72)
        Me._Picture1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(132, 144)
        Me._Picture1_0.TabIndex = 6
        Me._Picture1_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Picture1_0, "右クリックでメニュー選択")
        Me._Picture1_0.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(93, 6)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(93, 30)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "追 加"
        Me.ToolTip1.SetToolTip(Me.Command2, "末尾に「新規」の先生を一つ追加します")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(562, 6)
        Me.Command7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(123, 63)
        Me.Command7.TabIndex = 16
        Me.Command7.Tag = "4"
        Me.Command7.Text = "個別オプションの一括変更"
        Me.ToolTip1.SetToolTip(Me.Command7, "先生の禁制時間をまとめて設定／解除します")
        Me.Command7.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(376, 39)
        Me._Command3_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(80, 30)
        Me._Command3_3.TabIndex = 5
        Me._Command3_3.Tag = "3"
        Me._Command3_3.Text = "縮 小"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(376, 6)
        Me._Command3_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(80, 30)
        Me._Command3_2.TabIndex = 4
        Me._Command3_2.Tag = "2"
        Me._Command3_2.Text = "拡 大"
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(292, 39)
        Me._Command3_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(80, 30)
        Me._Command3_1.TabIndex = 3
        Me._Command3_1.Tag = "1"
        Me._Command3_1.Text = "前 頁"
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(292, 6)
        Me._Command3_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(80, 30)
        Me._Command3_0.TabIndex = 2
        Me._Command3_0.Tag = "0"
        Me._Command3_0.Text = "次 頁"
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 4)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(82, 33)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'frmTeachA
        '
        Me.AcceptButton = Me._Command3_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1038, 368)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me._Option1_1)
        Me.Controls.Add(Me._Option1_0)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.CheckR)
        Me.Controls.Add(Me._Command3_4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._Picture1_0)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me._Command3_1)
        Me.Controls.Add(Me._Command3_0)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmTeachA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生"
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Command7 As System.Windows.Forms.Button
#End Region
End Class
