<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetteiWZ3
#Region "Windows フォーム デザイナで生成されたコード "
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
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents ComboS As System.Windows.Forms.ComboBox
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents _Picture2_24 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_7 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Labelg As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents Picture5 As System.Windows.Forms.Panel
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	Public Label1() As System.Windows.Forms.Label
	Public Label3() As System.Windows.Forms.Label
	Public Option1() As System.Windows.Forms.RadioButton
	Public Picture2() As System.Windows.Forms.PictureBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.Command2 = New System.Windows.Forms.Button
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Picture5 = New System.Windows.Forms.Panel
		Me.ComboS = New System.Windows.Forms.ComboBox
		Me._Option1_1 = New System.Windows.Forms.RadioButton
		Me._Option1_0 = New System.Windows.Forms.RadioButton
		Me._Picture2_24 = New System.Windows.Forms.PictureBox
		Me._Picture2_7 = New System.Windows.Forms.PictureBox
		Me._Picture2_1 = New System.Windows.Forms.PictureBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.Labelg = New System.Windows.Forms.Label
		Me._Label3_2 = New System.Windows.Forms.Label
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Picture5.SuspendLayout()
		CType(Me._Picture2_24, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(23, 144)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(17, 268)
		Me.PicJ.TabIndex = 20
		Me.PicJ.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(40, 129)
		Me.PicY.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(442, 15)
		Me.PicY.TabIndex = 19
		Me.PicY.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(400, 12)
		Me.Command2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(95, 38)
		Me.Command2.TabIndex = 15
		Me.Command2.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me.Command2, "行事と授業カットの指定をすべて解除します")
		Me.Command2.UseVisualStyleBackColor = False
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(240, 60)
		Me.Text1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(239, 25)
		Me.Text1.TabIndex = 7
		Me.Text1.Text = "新規行事"
		Me.ToolTip1.SetToolTip(Me.Text1, "行う行事の名称を入力します")
		Me.Picture5.BackColor = System.Drawing.SystemColors.Control
		Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture5.Controls.Add(Me.PicJ)
		Me.Picture5.Controls.Add(Me.PicY)
		Me.Picture5.Controls.Add(Me.ComboS)
		Me.Picture5.Controls.Add(Me._Option1_1)
		Me.Picture5.Controls.Add(Me._Option1_0)
		Me.Picture5.Controls.Add(Me.Command2)
		Me.Picture5.Controls.Add(Me._Picture2_24)
		Me.Picture5.Controls.Add(Me._Picture2_7)
		Me.Picture5.Controls.Add(Me._Picture2_1)
		Me.Picture5.Controls.Add(Me.Text1)
		Me.Picture5.Controls.Add(Me.Command1)
		Me.Picture5.Controls.Add(Me.Command4)
		Me.Picture5.Controls.Add(Me.Picture1)
		Me.Picture5.Controls.Add(Me._Label1_2)
		Me.Picture5.Controls.Add(Me._Label1_1)
		Me.Picture5.Controls.Add(Me._Label1_0)
		Me.Picture5.Controls.Add(Me.Labelg)
		Me.Picture5.Controls.Add(Me._Label3_2)
		Me.Picture5.Controls.Add(Me._Label3_1)
		Me.Picture5.Controls.Add(Me._Label3_0)
		Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture5.Location = New System.Drawing.Point(13, 12)
		Me.Picture5.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Picture5.Name = "Picture5"
		Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture5.Size = New System.Drawing.Size(509, 559)
		Me.Picture5.TabIndex = 0
		Me.Picture5.TabStop = True
		Me.ComboS.BackColor = System.Drawing.SystemColors.Window
		Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboS.Enabled = False
		Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboS.Location = New System.Drawing.Point(240, 60)
		Me.ComboS.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.ComboS.Name = "ComboS"
		Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboS.Size = New System.Drawing.Size(239, 26)
		Me.ComboS.TabIndex = 18
		Me.ComboS.Text = "ComboS"
		Me.ComboS.Visible = False
		Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_1.Location = New System.Drawing.Point(27, 96)
		Me._Option1_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_1.Size = New System.Drawing.Size(122, 26)
		Me._Option1_1.TabIndex = 17
		Me._Option1_1.TabStop = True
		Me._Option1_1.Tag = 1
		Me._Option1_1.Text = "変更・修正"
		Me._Option1_1.UseVisualStyleBackColor = False
		Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_0.Location = New System.Drawing.Point(27, 60)
		Me._Option1_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_0.Size = New System.Drawing.Size(122, 26)
		Me._Option1_0.TabIndex = 16
		Me._Option1_0.TabStop = True
		Me._Option1_0.Tag = 0
		Me._Option1_0.Text = "新規登録"
		Me._Option1_0.UseVisualStyleBackColor = False
		Me._Picture2_24.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_24.BackgroundImage = Global.NordaLix.My.Resources.Resources.New_Mark_24
		Me._Picture2_24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me._Picture2_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture2_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_24.Location = New System.Drawing.Point(433, 96)
		Me._Picture2_24.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Picture2_24.Name = "_Picture2_24"
		Me._Picture2_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_24.Size = New System.Drawing.Size(44, 29)
		Me._Picture2_24.TabIndex = 11
		Me._Picture2_24.TabStop = False
		Me._Picture2_24.Tag = 24
		Me._Picture2_7.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture2_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_7.Image = Global.NordaLix.My.Resources.Resources.New_Mark_7
		Me._Picture2_7.Location = New System.Drawing.Point(293, 96)
		Me._Picture2_7.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Picture2_7.Name = "_Picture2_7"
		Me._Picture2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_7.Size = New System.Drawing.Size(44, 29)
		Me._Picture2_7.TabIndex = 10
		Me._Picture2_7.TabStop = False
		Me._Picture2_7.Tag = 7
		Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_1.Image = Global.NordaLix.My.Resources.Resources.New_Mark_1
		Me._Picture2_1.Location = New System.Drawing.Point(200, 96)
		Me._Picture2_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Picture2_1.Name = "_Picture2_1"
		Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_1.Size = New System.Drawing.Size(44, 29)
		Me._Picture2_1.TabIndex = 9
		Me._Picture2_1.TabStop = False
		Me._Picture2_1.Tag = 1
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(267, 12)
		Me.Command1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(122, 38)
		Me.Command1.TabIndex = 4
		Me.Command1.Text = "キャンセル"
		Me.Command1.UseVisualStyleBackColor = False
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(27, 12)
		Me.Command4.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(228, 38)
		Me.Command4.TabIndex = 2
		Me.Command4.Text = "指定の行事を設定する"
		Me.Command4.UseVisualStyleBackColor = False
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(40, 144)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(439, 276)
		Me.Picture1.TabIndex = 1
		Me.Picture1.TabStop = False
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(360, 102)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(82, 21)
		Me._Label1_2.TabIndex = 14
		Me._Label1_2.Tag = 2
		Me._Label1_2.Text = "授業カット"
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(253, 102)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(42, 21)
		Me._Label1_1.TabIndex = 13
		Me._Label1_1.Tag = 1
		Me._Label1_1.Text = "行事"
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(160, 102)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(35, 21)
		Me._Label1_0.TabIndex = 12
		Me._Label1_0.Tag = 0
		Me._Label1_0.Text = "通常"
		Me.Labelg.AutoSize = True
		Me.Labelg.BackColor = System.Drawing.SystemColors.Control
		Me.Labelg.Cursor = System.Windows.Forms.Cursors.Default
		Me.Labelg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Labelg.Location = New System.Drawing.Point(165, 63)
		Me.Labelg.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Labelg.Name = "Labelg"
		Me.Labelg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Labelg.Size = New System.Drawing.Size(62, 18)
		Me.Labelg.TabIndex = 8
		Me.Labelg.Text = "行事名"
		Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_2.Location = New System.Drawing.Point(27, 510)
		Me._Label3_2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label3_2.Name = "_Label3_2"
		Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_2.Size = New System.Drawing.Size(455, 30)
		Me._Label3_2.TabIndex = 6
		Me._Label3_2.Tag = 2
		Me._Label3_2.Text = "指定時間の授業は確定授業も連続授業も駒はずしします"
		Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_1.Location = New System.Drawing.Point(27, 438)
		Me._Label3_1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(455, 38)
		Me._Label3_1.TabIndex = 5
		Me._Label3_1.Tag = 1
		Me._Label3_1.Text = "行事を入れる時間をクリックして指定して下さい。対象の先生とクラスの指定はこの後で行いま" & _
			"す。"
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_0.Location = New System.Drawing.Point(27, 486)
		Me._Label3_0.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(455, 30)
		Me._Label3_0.TabIndex = 3
		Me._Label3_0.Tag = 0
		Me._Label3_0.Text = "クリックすると「通常」→「行事」→「カット」の順に切り替ります"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(543, 568)
		Me.Controls.Add(Me.Picture5)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Name = "frmSetteiWZ3"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "行事の簡単設定"
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Picture5.ResumeLayout(False)
		Me.Picture5.PerformLayout()
		CType(Me._Picture2_24, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
