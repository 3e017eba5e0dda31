<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSName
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
	Public WithEvents ComboZ As System.Windows.Forms.ComboBox
	Public WithEvents _TextName_2 As System.Windows.Forms.TextBox
	Public WithEvents _TextName_1 As System.Windows.Forms.TextBox
	Public WithEvents ChkKaigi As System.Windows.Forms.CheckBox
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents ComboS As System.Windows.Forms.ComboBox
	Public WithEvents ComboN As System.Windows.Forms.ComboBox
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents _TextName_0 As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSName))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ComboZ = New System.Windows.Forms.ComboBox()
		Me._TextName_2 = New System.Windows.Forms.TextBox()
		Me._TextName_1 = New System.Windows.Forms.TextBox()
		Me.ChkKaigi = New System.Windows.Forms.CheckBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me._Option1_2 = New System.Windows.Forms.RadioButton()
		Me._Option1_1 = New System.Windows.Forms.RadioButton()
		Me._Option1_0 = New System.Windows.Forms.RadioButton()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.ComboS = New System.Windows.Forms.ComboBox()
		Me.ComboN = New System.Windows.Forms.ComboBox()
		Me._Command1_0 = New System.Windows.Forms.Button()
		Me._Command1_1 = New System.Windows.Forms.Button()
		Me._TextName_0 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me._Label1_5 = New System.Windows.Forms.Label()
		Me._Label1_4 = New System.Windows.Forms.Label()
		Me._Label1_3 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me._Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.ComboZ.BackColor = System.Drawing.SystemColors.Window
		Me.ComboZ.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboZ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboZ.Location = New System.Drawing.Point(132, 372)
		Me.ComboZ.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.ComboZ.Name = "ComboZ"
		Me.ComboZ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboZ.Size = New System.Drawing.Size(201, 26)
		Me.ComboZ.TabIndex = 19
		Me.ComboZ.Visible = False
		Me._TextName_2.AcceptsReturn = True
		Me._TextName_2.BackColor = System.Drawing.SystemColors.Window
		Me._TextName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextName_2.Location = New System.Drawing.Point(133, 100)
		Me._TextName_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._TextName_2.MaxLength = 0
		Me._TextName_2.Name = "_TextName_2"
		Me._TextName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextName_2.Size = New System.Drawing.Size(199, 25)
		Me._TextName_2.TabIndex = 16
		Me._TextName_2.Tag = 2
		Me._TextName_2.Text = "Text1"
		Me._TextName_1.AcceptsReturn = True
		Me._TextName_1.BackColor = System.Drawing.SystemColors.Window
		Me._TextName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextName_1.Location = New System.Drawing.Point(133, 69)
		Me._TextName_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._TextName_1.MaxLength = 0
		Me._TextName_1.Name = "_TextName_1"
		Me._TextName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextName_1.Size = New System.Drawing.Size(199, 25)
		Me._TextName_1.TabIndex = 15
		Me._TextName_1.Tag = 1
		Me._TextName_1.Text = "Text1"
		Me.ChkKaigi.BackColor = System.Drawing.SystemColors.Control
		Me.ChkKaigi.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkKaigi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkKaigi.Location = New System.Drawing.Point(13, 174)
		Me.ChkKaigi.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.ChkKaigi.Name = "ChkKaigi"
		Me.ChkKaigi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkKaigi.Size = New System.Drawing.Size(362, 26)
		Me.ChkKaigi.TabIndex = 14
		Me.ChkKaigi.Text = "会議科目を授業にカウントしない"
		Me.ChkKaigi.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._Option1_2)
		Me.Frame1.Controls.Add(Me._Option1_1)
		Me.Frame1.Controls.Add(Me._Option1_0)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(13, 270)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(362, 98)
		Me.Frame1.TabIndex = 10
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "授業IDの指定"
		Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_2.Location = New System.Drawing.Point(13, 72)
		Me._Option1_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Option1_2.Name = "_Option1_2"
		Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_2.Size = New System.Drawing.Size(308, 18)
		Me._Option1_2.TabIndex = 13
		Me._Option1_2.TabStop = True
		Me._Option1_2.Tag = 2
		Me._Option1_2.Text = "空白(変更しない)"
		Me._Option1_2.UseVisualStyleBackColor = False
		Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_1.Location = New System.Drawing.Point(13, 48)
		Me._Option1_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_1.Size = New System.Drawing.Size(308, 18)
		Me._Option1_1.TabIndex = 12
		Me._Option1_1.TabStop = True
		Me._Option1_1.Tag = 1
		Me._Option1_1.Text = "同じ行の科目名を登録"
		Me._Option1_1.UseVisualStyleBackColor = False
		Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_0.Location = New System.Drawing.Point(13, 24)
		Me._Option1_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_0.Size = New System.Drawing.Size(335, 18)
		Me._Option1_0.TabIndex = 11
		Me._Option1_0.TabStop = True
		Me._Option1_0.Tag = 0
		Me._Option1_0.Text = "選択・合同・展開授業名を登録"
		Me._Option1_0.UseVisualStyleBackColor = False
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(13, 204)
		Me.Check1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(362, 26)
		Me.Check1.TabIndex = 8
		Me.Check1.Text = "登録済の選択授業の設定を参照"
		Me.Check1.UseVisualStyleBackColor = False
		Me.ComboS.BackColor = System.Drawing.SystemColors.Window
		Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboS.Enabled = False
		Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboS.Location = New System.Drawing.Point(187, 234)
		Me.ComboS.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.ComboS.Name = "ComboS"
		Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboS.Size = New System.Drawing.Size(186, 26)
		Me.ComboS.TabIndex = 7
		Me.ComboS.Text = "ComboS"
		Me.ComboN.BackColor = System.Drawing.SystemColors.Window
		Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboN.Location = New System.Drawing.Point(133, 144)
		Me.ComboN.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.ComboN.Name = "ComboN"
		Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboN.Size = New System.Drawing.Size(121, 26)
		Me.ComboN.TabIndex = 6
		Me.ComboN.Text = "単位数"
		Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_0.Location = New System.Drawing.Point(93, 420)
		Me._Command1_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Command1_0.Name = "_Command1_0"
		Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_0.Size = New System.Drawing.Size(135, 30)
		Me._Command1_0.TabIndex = 2
		Me._Command1_0.Tag = 0
		Me._Command1_0.Text = "キャンセル"
		Me._Command1_0.UseVisualStyleBackColor = False
		Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_1.Location = New System.Drawing.Point(240, 420)
		Me._Command1_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._Command1_1.Name = "_Command1_1"
		Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_1.Size = New System.Drawing.Size(135, 30)
		Me._Command1_1.TabIndex = 1
		Me._Command1_1.Tag = 1
		Me._Command1_1.Text = "次　へ"
		Me._Command1_1.UseVisualStyleBackColor = False
		Me._TextName_0.AcceptsReturn = True
		Me._TextName_0.BackColor = System.Drawing.SystemColors.Window
		Me._TextName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextName_0.Location = New System.Drawing.Point(133, 36)
		Me._TextName_0.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me._TextName_0.MaxLength = 0
		Me._TextName_0.Name = "_TextName_0"
		Me._TextName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextName_0.Size = New System.Drawing.Size(199, 25)
		Me._TextName_0.TabIndex = 0
		Me._TextName_0.Tag = 0
		Me._TextName_0.Text = "Text1"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(13, 380)
		Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(122, 26)
		Me.Label3.TabIndex = 20
		Me.Label3.Text = "授業タイプ"
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.Color.Transparent
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(53, 102)
		Me._Label1_5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(56, 18)
		Me._Label1_5.TabIndex = 18
		Me._Label1_5.Tag = 5
		Me._Label1_5.Text = "略称２"
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.Color.Transparent
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(53, 72)
		Me._Label1_4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(56, 18)
		Me._Label1_4.TabIndex = 17
		Me._Label1_4.Tag = 4
		Me._Label1_4.Text = "略称１"
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.Color.Transparent
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.Enabled = False
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(13, 240)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(145, 18)
		Me._Label1_3.TabIndex = 9
		Me._Label1_3.Tag = 3
		Me._Label1_3.Text = "参照する選択授業"
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.Color.Transparent
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(53, 150)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(62, 18)
		Me._Label1_0.TabIndex = 5
		Me._Label1_0.Tag = 0
		Me._Label1_0.Text = "単位数"
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.Color.Transparent
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(13, 42)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(98, 18)
		Me._Label1_2.TabIndex = 4
		Me._Label1_2.Tag = 2
		Me._Label1_2.Text = "選択授業名"
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.Color.Transparent
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(13, 6)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(308, 18)
		Me._Label1_1.TabIndex = 3
		Me._Label1_1.Tag = 1
		Me._Label1_1.Text = "選択・合同・展開授業を新たに登録します"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(387, 486)
		Me.Controls.Add(Me.ComboZ)
		Me.Controls.Add(Me._TextName_2)
		Me.Controls.Add(Me._TextName_1)
		Me.Controls.Add(Me.ChkKaigi)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.ComboS)
		Me.Controls.Add(Me.ComboN)
		Me.Controls.Add(Me._Command1_0)
		Me.Controls.Add(Me._Command1_1)
		Me.Controls.Add(Me._TextName_0)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me._Label1_5)
		Me.Controls.Add(Me._Label1_4)
		Me.Controls.Add(Me._Label1_3)
		Me.Controls.Add(Me._Label1_0)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Label1_1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSName"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "新規"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
