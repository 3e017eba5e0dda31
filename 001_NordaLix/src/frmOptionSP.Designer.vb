<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptionSP
#Region "Windows フォーム デザイナーで生成されたコード "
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
    Public WithEvents Checkv3 As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASKL As System.Windows.Forms.Button
    Public WithEvents CheckMASKL As System.Windows.Forms.CheckBox
    Public WithEvents CheckIdoSel As System.Windows.Forms.CheckBox
    Public WithEvents CheckDGuide As System.Windows.Forms.CheckBox
    Public WithEvents CheckMASKC As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASKC As System.Windows.Forms.Button
    Public WithEvents CheckRNULL As System.Windows.Forms.CheckBox
    Public WithEvents CheckBUNKATU As System.Windows.Forms.CheckBox
    Public WithEvents CheckTNULL As System.Windows.Forms.CheckBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Picture3_1 As System.Windows.Forms.Panel
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Picture3_0 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public Label1() As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Checkv3 = New System.Windows.Forms.CheckBox()
        Me.CommandMASKL = New System.Windows.Forms.Button()
        Me.CheckMASKL = New System.Windows.Forms.CheckBox()
        Me.CheckIdoSel = New System.Windows.Forms.CheckBox()
        Me.CheckDGuide = New System.Windows.Forms.CheckBox()
        Me.CheckMASKC = New System.Windows.Forms.CheckBox()
        Me.CommandMASKC = New System.Windows.Forms.Button()
        Me.CheckRNULL = New System.Windows.Forms.CheckBox()
        Me.CheckBUNKATU = New System.Windows.Forms.CheckBox()
        Me.CheckTNULL = New System.Windows.Forms.CheckBox()
        Me._Picture3_1 = New System.Windows.Forms.Panel()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._Picture3_0 = New System.Windows.Forms.Panel()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._Picture3_1.SuspendLayout()
        Me._Picture3_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'Checkv3
        '
        Me.Checkv3.BackColor = System.Drawing.SystemColors.Control
        Me.Checkv3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkv3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Checkv3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkv3.Location = New System.Drawing.Point(8, 232)
        Me.Checkv3.Name = "Checkv3"
        Me.Checkv3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkv3.Size = New System.Drawing.Size(313, 20)
        Me.Checkv3.TabIndex = 15
        Me.Checkv3.Text = "関連情報表示を一覧形式で行う"
        Me.ToolTip1.SetToolTip(Me.Checkv3, "関連情報を一覧形式で表示します。一覧形式では提案作成やドラッグ&ドロップが行えます")
        Me.Checkv3.UseVisualStyleBackColor = False
        '
        'CommandMASKL
        '
        Me.CommandMASKL.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKL.Location = New System.Drawing.Point(176, 168)
        Me.CommandMASKL.Name = "CommandMASKL"
        Me.CommandMASKL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKL.Size = New System.Drawing.Size(113, 19)
        Me.CommandMASKL.TabIndex = 14
        Me.CommandMASKL.Text = "科目マスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASKL, "クラスにチェックをつけてマスクするクラスを設定します")
        Me.CommandMASKL.UseVisualStyleBackColor = False
        '
        'CheckMASKL
        '
        Me.CheckMASKL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKL.Location = New System.Drawing.Point(8, 170)
        Me.CheckMASKL.Name = "CheckMASKL"
        Me.CheckMASKL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKL.Size = New System.Drawing.Size(161, 20)
        Me.CheckMASKL.TabIndex = 13
        Me.CheckMASKL.Text = "科目マスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASKL, "科目単位でマスク（保護）を指定します。マスクした科目は提案から除外されます")
        Me.CheckMASKL.UseVisualStyleBackColor = False
        '
        'CheckIdoSel
        '
        Me.CheckIdoSel.BackColor = System.Drawing.SystemColors.Control
        Me.CheckIdoSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckIdoSel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckIdoSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckIdoSel.Location = New System.Drawing.Point(8, 212)
        Me.CheckIdoSel.Name = "CheckIdoSel"
        Me.CheckIdoSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckIdoSel.Size = New System.Drawing.Size(313, 20)
        Me.CheckIdoSel.TabIndex = 12
        Me.CheckIdoSel.Text = "移動提案で教室から押し出す授業を複数の中から指定する"
        Me.ToolTip1.SetToolTip(Me.CheckIdoSel, "チェックがあると移動提案で使用教室を変更するために他の教室にドラッグした際に押し出す対象" & _
                "の授業が複数のとき、押し出す授業を指定することができます")
        Me.CheckIdoSel.UseVisualStyleBackColor = False
        '
        'CheckDGuide
        '
        Me.CheckDGuide.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDGuide.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDGuide.Location = New System.Drawing.Point(8, 192)
        Me.CheckDGuide.Name = "CheckDGuide"
        Me.CheckDGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDGuide.Size = New System.Drawing.Size(313, 20)
        Me.CheckDGuide.TabIndex = 11
        Me.CheckDGuide.Text = "AI一覧表示（教室一覧)のドラッグで教室変更ガイドを表示する"
        Me.ToolTip1.SetToolTip(Me.CheckDGuide, "授業の使用教室を変更するために他の教室にドラッグする際のガイドを小さく表示します")
        Me.CheckDGuide.UseVisualStyleBackColor = False
        '
        'CheckMASKC
        '
        Me.CheckMASKC.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKC.Location = New System.Drawing.Point(8, 147)
        Me.CheckMASKC.Name = "CheckMASKC"
        Me.CheckMASKC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKC.Size = New System.Drawing.Size(161, 20)
        Me.CheckMASKC.TabIndex = 10
        Me.CheckMASKC.Text = "クラスマスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASKC, "クラス単位でマスク（保護）を指定します。マスクしたクラスは提案から除外されます")
        Me.CheckMASKC.UseVisualStyleBackColor = False
        '
        'CommandMASKC
        '
        Me.CommandMASKC.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKC.Location = New System.Drawing.Point(176, 147)
        Me.CommandMASKC.Name = "CommandMASKC"
        Me.CommandMASKC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKC.Size = New System.Drawing.Size(113, 19)
        Me.CommandMASKC.TabIndex = 9
        Me.CommandMASKC.Text = "クラスマスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASKC, "クラスにチェックをつけてマスクするクラスを設定します")
        Me.CommandMASKC.UseVisualStyleBackColor = False
        '
        'CheckRNULL
        '
        Me.CheckRNULL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRNULL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRNULL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRNULL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRNULL.Location = New System.Drawing.Point(8, 75)
        Me.CheckRNULL.Name = "CheckRNULL"
        Me.CheckRNULL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRNULL.Size = New System.Drawing.Size(305, 15)
        Me.CheckRNULL.TabIndex = 8
        Me.CheckRNULL.Text = "教室欄が空白の授業や選択合同展開TT授業も駒入れする"
        Me.ToolTip1.SetToolTip(Me.CheckRNULL, "チェックをつけると有効になります")
        Me.CheckRNULL.UseVisualStyleBackColor = False
        '
        'CheckBUNKATU
        '
        Me.CheckBUNKATU.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBUNKATU.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBUNKATU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBUNKATU.Location = New System.Drawing.Point(8, 126)
        Me.CheckBUNKATU.Name = "CheckBUNKATU"
        Me.CheckBUNKATU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBUNKATU.Size = New System.Drawing.Size(313, 20)
        Me.CheckBUNKATU.TabIndex = 7
        Me.CheckBUNKATU.Text = "AI一覧表示のシフト+ドラッグで駒わけ機能を有効にする"
        Me.ToolTip1.SetToolTip(Me.CheckBUNKATU, "シフトキーを押しながら他の教室にドラッグすると授業を分割して１教室だけ使用教室を変更します")
        Me.CheckBUNKATU.UseVisualStyleBackColor = False
        '
        'CheckTNULL
        '
        Me.CheckTNULL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTNULL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTNULL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTNULL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTNULL.Location = New System.Drawing.Point(8, 54)
        Me.CheckTNULL.Name = "CheckTNULL"
        Me.CheckTNULL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTNULL.Size = New System.Drawing.Size(313, 15)
        Me.CheckTNULL.TabIndex = 6
        Me.CheckTNULL.Text = "先生欄が空白の授業や選択合同展開TT授業も駒入れする"
        Me.ToolTip1.SetToolTip(Me.CheckTNULL, "チェックをつけると有効になります")
        Me.CheckTNULL.UseVisualStyleBackColor = False
        '
        '_Picture3_1
        '
        Me._Picture3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Picture3_1.Controls.Add(Me._Label1_1)
        Me._Picture3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_1.Location = New System.Drawing.Point(8, 99)
        Me._Picture3_1.Name = "_Picture3_1"
        Me._Picture3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_1.Size = New System.Drawing.Size(81, 22)
        Me._Picture3_1.TabIndex = 3
        Me._Picture3_1.TabStop = True
        Me._Picture3_1.Tag = CType(1, Object)
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(10, 6)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(54, 12)
        Me._Label1_1.TabIndex = 4
        Me._Label1_1.Tag = CType(1, Object)
        Me._Label1_1.Text = "ＡＩ 手直し"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(232, 8)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 25)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_0.Controls.Add(Me._Label1_0)
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_0.Location = New System.Drawing.Point(8, 24)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(81, 22)
        Me._Picture3_0.TabIndex = 0
        Me._Picture3_0.TabStop = True
        Me._Picture3_0.Tag = CType(0, Object)
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(8, 6)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(64, 12)
        Me._Label1_0.TabIndex = 1
        Me._Label1_0.Tag = CType(0, Object)
        Me._Label1_0.Text = "駒入れ条件"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(201, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "スクールパックでのみ指定できる条件です"
        '
        'frmOptionSP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(321, 279)
        Me.Controls.Add(Me.Checkv3)
        Me.Controls.Add(Me.CommandMASKL)
        Me.Controls.Add(Me.CheckMASKL)
        Me.Controls.Add(Me.CheckIdoSel)
        Me.Controls.Add(Me.CheckDGuide)
        Me.Controls.Add(Me.CheckMASKC)
        Me.Controls.Add(Me.CommandMASKC)
        Me.Controls.Add(Me.CheckRNULL)
        Me.Controls.Add(Me.CheckBUNKATU)
        Me.Controls.Add(Me.CheckTNULL)
        Me.Controls.Add(Me._Picture3_1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Picture3_0)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmOptionSP"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "スクールパック・オプション設定"
        Me._Picture3_1.ResumeLayout(False)
        Me._Picture3_1.PerformLayout()
        Me._Picture3_0.ResumeLayout(False)
        Me._Picture3_0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
