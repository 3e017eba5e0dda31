<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKMKakikae
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents comboT As System.Windows.Forms.ComboBox
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents comboR As System.Windows.Forms.ComboBox
    Public WithEvents comboC As System.Windows.Forms.ComboBox
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
    Public WithEvents _Label_8 As System.Windows.Forms.Label
    Public WithEvents _Label_7 As System.Windows.Forms.Label
    Public WithEvents _Label_6 As System.Windows.Forms.Label
    Public WithEvents _Label_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label_4 As System.Windows.Forms.Label
    Public WithEvents _Label_3 As System.Windows.Forms.Label
    Public WithEvents _Label_2 As System.Windows.Forms.Label
    Public WithEvents _Label_1 As System.Windows.Forms.Label
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public Command1() As System.Windows.Forms.Button
    Public Label() As System.Windows.Forms.Label
    Public Label1() As System.Windows.Forms.Label
    Public Label2() As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKMKakikae))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comboT = New System.Windows.Forms.ComboBox()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me.comboR = New System.Windows.Forms.ComboBox()
        Me.comboC = New System.Windows.Forms.ComboBox()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me._Label_8 = New System.Windows.Forms.Label()
        Me._Label_7 = New System.Windows.Forms.Label()
        Me._Label_6 = New System.Windows.Forms.Label()
        Me._Label_5 = New System.Windows.Forms.Label()
        Me._Label1_4 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label_4 = New System.Windows.Forms.Label()
        Me._Label_3 = New System.Windows.Forms.Label()
        Me._Label_2 = New System.Windows.Forms.Label()
        Me._Label_1 = New System.Windows.Forms.Label()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(12, 204)
        Me.comboT.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(148, 26)
        Me.comboT.TabIndex = 22
        Me.comboT.Visible = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(204, 204)
        Me.comboL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(148, 26)
        Me.comboL.TabIndex = 21
        Me.comboL.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(540, 216)
        Me.comboR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(148, 26)
        Me.comboR.TabIndex = 20
        Me.comboR.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(372, 204)
        Me.comboC.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(148, 26)
        Me.comboC.TabIndex = 19
        Me.comboC.Visible = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.Enabled = False
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(24, 180)
        Me._Command1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(192, 33)
        Me._Command1_1.TabIndex = 1
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "駒書き換えを実行"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(240, 180)
        Me._Command1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(96, 33)
        Me._Command1_0.TabIndex = 0
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "ｷｬﾝｾﾙ"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_Label_8
        '
        Me._Label_8.AutoSize = True
        Me._Label_8.BackColor = System.Drawing.Color.Transparent
        Me._Label_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_8.Location = New System.Drawing.Point(570, 108)
        Me._Label_8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_8.Name = "_Label_8"
        Me._Label_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_8.Size = New System.Drawing.Size(26, 18)
        Me._Label_8.TabIndex = 18
        Me._Label_8.Tag = 8
        Me._Label_8.Text = "↓"
        '
        '_Label_7
        '
        Me._Label_7.AutoSize = True
        Me._Label_7.BackColor = System.Drawing.Color.Transparent
        Me._Label_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_7.Location = New System.Drawing.Point(390, 108)
        Me._Label_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_7.Name = "_Label_7"
        Me._Label_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_7.Size = New System.Drawing.Size(26, 18)
        Me._Label_7.TabIndex = 17
        Me._Label_7.Tag = 7
        Me._Label_7.Text = "↓"
        '
        '_Label_6
        '
        Me._Label_6.AutoSize = True
        Me._Label_6.BackColor = System.Drawing.Color.Transparent
        Me._Label_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_6.Location = New System.Drawing.Point(210, 108)
        Me._Label_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_6.Name = "_Label_6"
        Me._Label_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_6.Size = New System.Drawing.Size(26, 18)
        Me._Label_6.TabIndex = 16
        Me._Label_6.Tag = 6
        Me._Label_6.Text = "↓"
        '
        '_Label_5
        '
        Me._Label_5.AutoSize = True
        Me._Label_5.BackColor = System.Drawing.Color.Transparent
        Me._Label_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_5.Location = New System.Drawing.Point(30, 108)
        Me._Label_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_5.Name = "_Label_5"
        Me._Label_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_5.Size = New System.Drawing.Size(26, 18)
        Me._Label_5.TabIndex = 15
        Me._Label_5.Tag = 5
        Me._Label_5.Text = "↓"
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(561, 81)
        Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(62, 26)
        Me._Label1_4.TabIndex = 14
        Me._Label1_4.Tag = 4
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(21, 81)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(62, 26)
        Me._Label1_1.TabIndex = 13
        Me._Label1_1.Tag = 1
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(201, 81)
        Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(62, 26)
        Me._Label1_2.TabIndex = 12
        Me._Label1_2.Tag = 2
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(381, 81)
        Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(62, 26)
        Me._Label1_3.TabIndex = 11
        Me._Label1_3.Tag = 3
        '
        '_Label2_4
        '
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(561, 132)
        Me._Label2_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(62, 26)
        Me._Label2_4.TabIndex = 10
        Me._Label2_4.Tag = 4
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(381, 132)
        Me._Label2_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(62, 26)
        Me._Label2_3.TabIndex = 9
        Me._Label2_3.Tag = 3
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(201, 132)
        Me._Label2_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(62, 26)
        Me._Label2_2.TabIndex = 8
        Me._Label2_2.Tag = 2
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(21, 132)
        Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(62, 26)
        Me._Label2_1.TabIndex = 7
        Me._Label2_1.Tag = 1
        '
        '_Label_4
        '
        Me._Label_4.AutoSize = True
        Me._Label_4.BackColor = System.Drawing.Color.Transparent
        Me._Label_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_4.Location = New System.Drawing.Point(561, 48)
        Me._Label_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_4.Name = "_Label_4"
        Me._Label_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_4.Size = New System.Drawing.Size(44, 18)
        Me._Label_4.TabIndex = 6
        Me._Label_4.Tag = 4
        Me._Label_4.Text = "教室"
        '
        '_Label_3
        '
        Me._Label_3.AutoSize = True
        Me._Label_3.BackColor = System.Drawing.Color.Transparent
        Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_3.Location = New System.Drawing.Point(381, 48)
        Me._Label_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_3.Name = "_Label_3"
        Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_3.Size = New System.Drawing.Size(46, 18)
        Me._Label_3.TabIndex = 5
        Me._Label_3.Tag = 3
        Me._Label_3.Text = "クラス"
        '
        '_Label_2
        '
        Me._Label_2.AutoSize = True
        Me._Label_2.BackColor = System.Drawing.Color.Transparent
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_2.Location = New System.Drawing.Point(201, 48)
        Me._Label_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(44, 18)
        Me._Label_2.TabIndex = 4
        Me._Label_2.Tag = 2
        Me._Label_2.Text = "科目"
        '
        '_Label_1
        '
        Me._Label_1.AutoSize = True
        Me._Label_1.BackColor = System.Drawing.Color.Transparent
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_1.Location = New System.Drawing.Point(21, 48)
        Me._Label_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(44, 18)
        Me._Label_1.TabIndex = 3
        Me._Label_1.Tag = 1
        Me._Label_1.Text = "先生"
        '
        '_Label_0
        '
        Me._Label_0.AutoSize = True
        Me._Label_0.BackColor = System.Drawing.Color.Transparent
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_0.Location = New System.Drawing.Point(12, 12)
        Me._Label_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(201, 18)
        Me._Label_0.TabIndex = 2
        Me._Label_0.Tag = 0
        Me._Label_0.Text = "変更する内容を指定します"
        '
        'frmKMKakikae
        '
        Me.AcceptButton = Me._Command1_1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(770, 237)
        Me.Controls.Add(Me.comboT)
        Me.Controls.Add(Me.comboL)
        Me.Controls.Add(Me.comboR)
        Me.Controls.Add(Me.comboC)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me._Command1_0)
        Me.Controls.Add(Me._Label_8)
        Me.Controls.Add(Me._Label_7)
        Me.Controls.Add(Me._Label_6)
        Me.Controls.Add(Me._Label_5)
        Me.Controls.Add(Me._Label1_4)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_2)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me._Label2_4)
        Me.Controls.Add(Me._Label2_3)
        Me.Controls.Add(Me._Label2_2)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me._Label_4)
        Me.Controls.Add(Me._Label_3)
        Me.Controls.Add(Me._Label_2)
        Me.Controls.Add(Me._Label_1)
        Me.Controls.Add(Me._Label_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKMKakikae"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "駒書き換え"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
