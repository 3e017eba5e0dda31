<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJiTeachSEL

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_13 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJiTeachSEL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command6 = New System.Windows.Forms.Button()
        Me._comSenPrn1_0 = New System.Windows.Forms.Button()
        Me._comSenPrn1_1 = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._Option4_7 = New System.Windows.Forms.RadioButton()
        Me._Option4_10 = New System.Windows.Forms.RadioButton()
        Me._Option4_13 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._chkSenPrn1_0 = New System.Windows.Forms.RadioButton()
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(6, 36)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(74, 30)
        Me.Command6.TabIndex = 11
        Me.Command6.Text = "検 索"
        Me.ToolTip1.SetToolTip(Me.Command6, "先生名称を検索し検索文字列が含まれている最初に見つけた先生を選択します")
        Me.Command6.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_0
        '
        Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_0.Location = New System.Drawing.Point(6, 3)
        Me._comSenPrn1_0.Margin = New System.Windows.Forms.Padding(4)
        Me._comSenPrn1_0.Name = "_comSenPrn1_0"
        Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_0.Size = New System.Drawing.Size(108, 30)
        Me._comSenPrn1_0.TabIndex = 4
        Me._comSenPrn1_0.Tag = 0
        Me._comSenPrn1_0.Text = "設 定"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "選択された先生を出力します")
        Me._comSenPrn1_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn1_1
        '
        Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_1.Location = New System.Drawing.Point(120, 3)
        Me._comSenPrn1_1.Margin = New System.Windows.Forms.Padding(4)
        Me._comSenPrn1_1.Name = "_comSenPrn1_1"
        Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_1.Size = New System.Drawing.Size(105, 30)
        Me._comSenPrn1_1.TabIndex = 3
        Me._comSenPrn1_1.Tag = 1
        Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "取りやめます")
        Me._comSenPrn1_1.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option4_7)
        Me.Frame4.Controls.Add(Me._Option4_10)
        Me.Frame4.Controls.Add(Me._Option4_13)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(84, 32)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(138, 36)
        Me.Frame4.TabIndex = 6
        Me.Frame4.TabStop = False
        '
        '_Option4_7
        '
        Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_7.Location = New System.Drawing.Point(93, 12)
        Me._Option4_7.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_7.Name = "_Option4_7"
        Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_7.Size = New System.Drawing.Size(40, 20)
        Me._Option4_7.TabIndex = 9
        Me._Option4_7.TabStop = True
        Me._Option4_7.Tag = 7
        Me._Option4_7.Text = "小"
        Me._Option4_7.UseVisualStyleBackColor = False
        '
        '_Option4_10
        '
        Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_10.Location = New System.Drawing.Point(51, 12)
        Me._Option4_10.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_10.Name = "_Option4_10"
        Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_10.Size = New System.Drawing.Size(40, 20)
        Me._Option4_10.TabIndex = 8
        Me._Option4_10.TabStop = True
        Me._Option4_10.Tag = 10
        Me._Option4_10.Text = "中"
        Me._Option4_10.UseVisualStyleBackColor = False
        '
        '_Option4_13
        '
        Me._Option4_13.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_13.Location = New System.Drawing.Point(9, 12)
        Me._Option4_13.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_13.Name = "_Option4_13"
        Me._Option4_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_13.Size = New System.Drawing.Size(40, 20)
        Me._Option4_13.TabIndex = 7
        Me._Option4_13.TabStop = True
        Me._Option4_13.Tag = 13
        Me._Option4_13.Text = "大"
        Me._Option4_13.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 18)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "文字サイズ"
        '
        '_chkSenPrn1_0
        '
        Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn1_0.Location = New System.Drawing.Point(12, 72)
        Me._chkSenPrn1_0.Margin = New System.Windows.Forms.Padding(4)
        Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
        Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn1_0.Size = New System.Drawing.Size(129, 22)
        Me._chkSenPrn1_0.TabIndex = 2
        Me._chkSenPrn1_0.TabStop = True
        Me._chkSenPrn1_0.Tag = 0
        Me._chkSenPrn1_0.UseVisualStyleBackColor = False
        Me._chkSenPrn1_0.Visible = False
        '
        '_comSenPrn1_4
        '
        Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_4.Enabled = False
        Me._comSenPrn1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_4.Location = New System.Drawing.Point(696, 3)
        Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(4)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(122, 30)
        Me._comSenPrn1_4.TabIndex = 1
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.UseVisualStyleBackColor = False
        Me._comSenPrn1_4.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(598, 3)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(98, 30)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "ﾍﾙﾌﾟ"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(232, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(374, 74)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "この時間に授業のない先生が選択できます。対象ｸﾗｽの授業を持っている先生は緑色とオレンジ色で表示されています。赤色とオレンジ色で表示の先生は、自習監督を入れるとオプションの時間数などを超過します"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmJiTeachSEL
        '
        Me.AcceptButton = Me._comSenPrn1_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn1_1
        Me.ClientSize = New System.Drawing.Size(798, 333)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me._chkSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_1)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmJiTeachSEL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "自習監督（補充）する先生の設定"
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
