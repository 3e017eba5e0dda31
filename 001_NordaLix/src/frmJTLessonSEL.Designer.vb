<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJTLessonSEL
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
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
    Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_2 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_3 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TextTani As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox()
        Me._comSenPrn1_0 = New System.Windows.Forms.Button()
        Me._comSenPrn1_1 = New System.Windows.Forms.Button()
        Me._comSenPrn1_2 = New System.Windows.Forms.Button()
        Me._comSenPrn1_3 = New System.Windows.Forms.Button()
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextTani = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        '_comSenPrn1_0
        '
        Me._comSenPrn1_0.Location = New System.Drawing.Point(12, 12)
        Me._comSenPrn1_0.Name = "_comSenPrn1_0"
        Me._comSenPrn1_0.Size = New System.Drawing.Size(86, 30)
        Me._comSenPrn1_0.TabIndex = 0
        Me._comSenPrn1_0.Tag = 0
        Me._comSenPrn1_0.Text = "次 へ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "チェックした科目の授業を持つクラスの指定に進みます")
        '
        '_comSenPrn1_1
        '
        Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn1_1.Location = New System.Drawing.Point(105, 12)
        Me._comSenPrn1_1.Name = "_comSenPrn1_1"
        Me._comSenPrn1_1.Size = New System.Drawing.Size(84, 30)
        Me._comSenPrn1_1.TabIndex = 1
        Me._comSenPrn1_1.Tag = 1
        Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
        '
        '_comSenPrn1_2
        '
        Me._comSenPrn1_2.Location = New System.Drawing.Point(195, 12)
        Me._comSenPrn1_2.Name = "_comSenPrn1_2"
        Me._comSenPrn1_2.Size = New System.Drawing.Size(74, 30)
        Me._comSenPrn1_2.TabIndex = 2
        Me._comSenPrn1_2.Tag = 2
        Me._comSenPrn1_2.Text = "全選択"
        '
        '_comSenPrn1_3
        '
        Me._comSenPrn1_3.Location = New System.Drawing.Point(270, 12)
        Me._comSenPrn1_3.Name = "_comSenPrn1_3"
        Me._comSenPrn1_3.Size = New System.Drawing.Size(74, 30)
        Me._comSenPrn1_3.TabIndex = 3
        Me._comSenPrn1_3.Tag = 3
        Me._comSenPrn1_3.Text = "全解除"
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(350, 12)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(74, 30)
        Me.Command6.TabIndex = 4
        Me.Command6.Text = "検 索"
        '
        '_comSenPrn1_4
        '
        Me._comSenPrn1_4.Location = New System.Drawing.Point(430, 12)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.Size = New System.Drawing.Size(100, 30)
        Me._comSenPrn1_4.TabIndex = 5
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 18)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "チェックする科目の新しい単位数（時間数）"
        '
        'TextTani
        '
        Me.TextTani.Location = New System.Drawing.Point(276, 53)
        Me.TextTani.Name = "TextTani"
        Me.TextTani.Size = New System.Drawing.Size(40, 19)
        Me.TextTani.TabIndex = 7
        Me.TextTani.Text = "3"
        Me.ToolTip1.SetToolTip(Me.TextTani, "この単位数をこれからチェックする科目に設定します")
        '
        '_chkSenPrn1_0
        '
        Me._chkSenPrn1_0.Location = New System.Drawing.Point(12, 84)
        Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
        Me._chkSenPrn1_0.Size = New System.Drawing.Size(106, 16)
        Me._chkSenPrn1_0.TabIndex = 8
        Me._chkSenPrn1_0.Tag = 0
        Me._chkSenPrn1_0.Visible = False
        '
        'frmJTLessonSEL
        '
        Me.AcceptButton = Me._comSenPrn1_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me._comSenPrn1_1
        Me.ClientSize = New System.Drawing.Size(540, 333)
        Me.Controls.Add(Me._comSenPrn1_0)
        Me.Controls.Add(Me._comSenPrn1_1)
        Me.Controls.Add(Me._comSenPrn1_2)
        Me.Controls.Add(Me._comSenPrn1_3)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextTani)
        Me.Controls.Add(Me._chkSenPrn1_0)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJTLessonSEL"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "指定授業（単駒）の単位数を変更（科目の指定）"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
