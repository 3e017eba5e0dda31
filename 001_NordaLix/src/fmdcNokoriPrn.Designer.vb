Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class fmdcNokoriPrn
	Inherits System.Windows.Forms.Form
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
    Public WithEvents _comKekaNokori_2 As Button
    Public WithEvents _comKekaNokori_1 As Button
    Public WithEvents _optKekaNokori_0 As RadioButton
    Public WithEvents _optKekaNokori_1 As RadioButton
    Public WithEvents _optKekaNokori_2 As RadioButton
    Public WithEvents _comKekaNokori_0 As Button
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents lblKekaNokori As Label
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public comKekaNokori() As System.Windows.Forms.Button
    Public optKekaNokori() As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._optKekaNokori_0 = New System.Windows.Forms.RadioButton
        Me._optKekaNokori_1 = New System.Windows.Forms.RadioButton
        Me._optKekaNokori_2 = New System.Windows.Forms.RadioButton
        Me._comKekaNokori_2 = New System.Windows.Forms.Button
        Me._comKekaNokori_1 = New System.Windows.Forms.Button
        Me._comKekaNokori_0 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblKekaNokori = New System.Windows.Forms.Label
        Me._comKekaNokori_3 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        '_optKekaNokori_0
        '
        Me._optKekaNokori_0.BackColor = System.Drawing.SystemColors.Control
        Me._optKekaNokori_0.Checked = True
        Me._optKekaNokori_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKekaNokori_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKekaNokori_0.Location = New System.Drawing.Point(13, 48)
        Me._optKekaNokori_0.Name = "_optKekaNokori_0"
        Me._optKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKekaNokori_0.Size = New System.Drawing.Size(139, 16)
        Me._optKekaNokori_0.TabIndex = 6
        Me._optKekaNokori_0.TabStop = True
        Me._optKekaNokori_0.Tag = 0
        Me._optKekaNokori_0.Text = "先生順"
        Me.ToolTip1.SetToolTip(Me._optKekaNokori_0, "先生の登録順に残り駒を印刷します")
        Me._optKekaNokori_0.UseVisualStyleBackColor = False
        '
        '_optKekaNokori_1
        '
        Me._optKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
        Me._optKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKekaNokori_1.Location = New System.Drawing.Point(13, 68)
        Me._optKekaNokori_1.Name = "_optKekaNokori_1"
        Me._optKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKekaNokori_1.Size = New System.Drawing.Size(139, 16)
        Me._optKekaNokori_1.TabIndex = 5
        Me._optKekaNokori_1.TabStop = True
        Me._optKekaNokori_1.Tag = 1
        Me._optKekaNokori_1.Text = "科目順"
        Me.ToolTip1.SetToolTip(Me._optKekaNokori_1, "科目の登録順に残り駒を印刷します")
        Me._optKekaNokori_1.UseVisualStyleBackColor = False
        '
        '_optKekaNokori_2
        '
        Me._optKekaNokori_2.BackColor = System.Drawing.SystemColors.Control
        Me._optKekaNokori_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKekaNokori_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKekaNokori_2.Location = New System.Drawing.Point(13, 87)
        Me._optKekaNokori_2.Name = "_optKekaNokori_2"
        Me._optKekaNokori_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKekaNokori_2.Size = New System.Drawing.Size(139, 16)
        Me._optKekaNokori_2.TabIndex = 4
        Me._optKekaNokori_2.TabStop = True
        Me._optKekaNokori_2.Tag = 2
        Me._optKekaNokori_2.Text = "クラス順"
        Me.ToolTip1.SetToolTip(Me._optKekaNokori_2, "クラスの登録順に残り駒を印刷します")
        Me._optKekaNokori_2.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_2
        '
        Me._comKekaNokori_2.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comKekaNokori_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_2.Location = New System.Drawing.Point(191, 112)
        Me._comKekaNokori_2.Name = "_comKekaNokori_2"
        Me._comKekaNokori_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_2.Size = New System.Drawing.Size(48, 20)
        Me._comKekaNokori_2.TabIndex = 8
        Me._comKekaNokori_2.Tag = 2
        Me._comKekaNokori_2.Text = "ﾍﾙﾌﾟ"
        Me._comKekaNokori_2.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_1
        '
        Me._comKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_1.Location = New System.Drawing.Point(60, 112)
        Me._comKekaNokori_1.Name = "_comKekaNokori_1"
        Me._comKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_1.Size = New System.Drawing.Size(54, 20)
        Me._comKekaNokori_1.TabIndex = 7
        Me._comKekaNokori_1.Tag = 1
        Me._comKekaNokori_1.Text = "ｷｬﾝｾﾙ"
        Me._comKekaNokori_1.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_0
        '
        Me._comKekaNokori_0.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_0.Location = New System.Drawing.Point(3, 112)
        Me._comKekaNokori_0.Name = "_comKekaNokori_0"
        Me._comKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_0.Size = New System.Drawing.Size(54, 20)
        Me._comKekaNokori_0.TabIndex = 0
        Me._comKekaNokori_0.Tag = 0
        Me._comKekaNokori_0.Text = "OK"
        Me._comKekaNokori_0.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(8, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(99, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "印刷順の指定"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(8, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(99, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "残り駒の合計数"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseMnemonic = False
        '
        'lblKekaNokori
        '
        Me.lblKekaNokori.BackColor = System.Drawing.Color.Transparent
        Me.lblKekaNokori.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKekaNokori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblKekaNokori.Location = New System.Drawing.Point(112, 3)
        Me.lblKekaNokori.Name = "lblKekaNokori"
        Me.lblKekaNokori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKekaNokori.Size = New System.Drawing.Size(49, 16)
        Me.lblKekaNokori.TabIndex = 1
        Me.lblKekaNokori.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_comKekaNokori_3
        '
        Me._comKekaNokori_3.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_3.Location = New System.Drawing.Point(116, 112)
        Me._comKekaNokori_3.Name = "_comKekaNokori_3"
        Me._comKekaNokori_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_3.Size = New System.Drawing.Size(73, 20)
        Me._comKekaNokori_3.TabIndex = 9
        Me._comKekaNokori_3.Tag = "3"
        Me._comKekaNokori_3.Text = "適用して戻る"
        Me._comKekaNokori_3.UseVisualStyleBackColor = False
        '
        'fmdcNokoriPrn
        '
        Me.AcceptButton = Me._comKekaNokori_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comKekaNokori_1
        Me.ClientSize = New System.Drawing.Size(241, 140)
        Me.Controls.Add(Me._comKekaNokori_3)
        Me.Controls.Add(Me._comKekaNokori_2)
        Me.Controls.Add(Me._comKekaNokori_1)
        Me.Controls.Add(Me._optKekaNokori_0)
        Me.Controls.Add(Me._optKekaNokori_1)
        Me.Controls.Add(Me._optKekaNokori_2)
        Me.Controls.Add(Me._comKekaNokori_0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKekaNokori)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "fmdcNokoriPrn"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "残り駒　印刷順指定"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents _comKekaNokori_3 As System.Windows.Forms.Button
#End Region 
End Class
