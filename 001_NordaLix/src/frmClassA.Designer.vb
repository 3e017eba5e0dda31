<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmClassA
#Region "Windows Form デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'フォーム デザイナで必要です。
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
    Public WithEvents CheckR As System.Windows.Forms.CheckBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.CheckR = New System.Windows.Forms.CheckBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me._Command3_2 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me._Command3_0 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CheckR
        '
        Me.CheckR.Location = New System.Drawing.Point(280, 32)
        Me.CheckR.Name = "CheckR"
        Me.CheckR.Size = New System.Drawing.Size(113, 14)
        Me.CheckR.TabIndex = 11
        Me.CheckR.Text = "科目略称2の表示"
        Me.ToolTip1.SetToolTip(Me.CheckR, "配置済みの授業の科目略称2の先頭文字を表示します")
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(56, 26)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(116, 20)
        Me.Command5.TabIndex = 10
        Me.Command5.Text = "ﾌｧｲﾙから追加取込"
        Me.ToolTip1.SetToolTip(Me.Command5, "テキストファイルから名称などを読み込み末尾に追加します")
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(115, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(58, 20)
        Me.Command4.TabIndex = 9
        Me.Command4.Text = "並べ替え"
        Me.ToolTip1.SetToolTip(Me.Command4, "クラスの順番を並べ替えます")
        '
        'Check2
        '
        Me.Check2.Location = New System.Drawing.Point(280, 2)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(124, 14)
        Me.Check2.TabIndex = 8
        Me.Check2.Text = "名称にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check2, "クラスの名称や略称を指定した色（カラー）文字で表示します")
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(280, 17)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(81, 14)
        Me.Check1.TabIndex = 7
        Me.Check1.Text = "属性表示"
        Me.ToolTip1.SetToolTip(Me.Check1, "略称や学年、担任、登録授業時数などを文字で表示します")
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(56, 4)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(56, 20)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "追加"
        Me.ToolTip1.SetToolTip(Me.Command2, "末尾に「新規」のクラスを一つ追加します")
        '
        '_Command3_3
        '
        Me._Command3_3.Location = New System.Drawing.Point(226, 26)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.Size = New System.Drawing.Size(48, 20)
        Me._Command3_3.TabIndex = 5
        Me._Command3_3.Tag = "3"
        Me._Command3_3.Text = "縮小"
        '
        '_Command3_2
        '
        Me._Command3_2.Location = New System.Drawing.Point(226, 4)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.Size = New System.Drawing.Size(48, 20)
        Me._Command3_2.TabIndex = 4
        Me._Command3_2.Tag = "2"
        Me._Command3_2.Text = "拡大"
        '
        '_Command3_1
        '
        Me._Command3_1.Location = New System.Drawing.Point(175, 26)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.Size = New System.Drawing.Size(48, 20)
        Me._Command3_1.TabIndex = 3
        Me._Command3_1.Tag = "1"
        Me._Command3_1.Text = "前頁"
        '
        '_Command3_0
        '
        Me._Command3_0.Location = New System.Drawing.Point(175, 4)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.Size = New System.Drawing.Size(48, 20)
        Me._Command3_0.TabIndex = 2
        Me._Command3_0.Tag = "0"
        Me._Command3_0.Text = "次頁"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(50, 42)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        '
        'frmClassA
        '
        Me.AcceptButton = Me._Command3_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 246)
        Me.Controls.Add(Me.CheckR)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me._Command3_1)
        Me.Controls.Add(Me._Command3_0)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmClassA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラス"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
