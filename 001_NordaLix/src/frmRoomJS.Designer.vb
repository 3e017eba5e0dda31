<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoomJS
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CheckSS As System.Windows.Forms.CheckBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblRoom As System.Windows.Forms.Label
    Friend WithEvents grdJyu As System.Windows.Forms.DataGridView
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckSS = New System.Windows.Forms.CheckBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRoom = New System.Windows.Forms.Label()
        Me.grdJyu = New System.Windows.Forms.DataGridView()
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckSS
        '
        Me.CheckSS.Location = New System.Drawing.Point(12, 27)
        Me.CheckSS.Name = "CheckSS"
        Me.CheckSS.Size = New System.Drawing.Size(289, 17)
        Me.CheckSS.TabIndex = 5
        Me.CheckSS.Text = "選択合同展開ＴＴ授業の内訳を複数行で全て表示する"
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(100, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(44, 18)
        Me.Command5.TabIndex = 2
        Me.Command5.Text = "前へ"
        Me.ToolTip1.SetToolTip(Me.Command5, "前の教室を表示します")
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(52, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(44, 18)
        Me.Command4.TabIndex = 1
        Me.Command4.Text = "次へ"
        Me.ToolTip1.SetToolTip(Me.Command4, "次の教室を表示します")
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(44, 18)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(160, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "合計"
        '
        'lblRoom
        '
        Me.lblRoom.Location = New System.Drawing.Point(16, 56)
        Me.lblRoom.Name = "lblRoom"
        Me.lblRoom.Size = New System.Drawing.Size(9, 9)
        Me.lblRoom.TabIndex = 4
        Me.lblRoom.Text = "0"
        Me.lblRoom.Visible = False
        '
        'grdJyu
        '
        Me.grdJyu.AllowUserToAddRows = False
        Me.grdJyu.AllowUserToDeleteRows = False
        Me.grdJyu.AllowUserToResizeRows = False
        Me.grdJyu.ColumnHeadersVisible = False
        Me.grdJyu.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.grdJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdJyu.Location = New System.Drawing.Point(0, 48)
        Me.grdJyu.Name = "grdJyu"
        Me.grdJyu.ReadOnly = True
        Me.grdJyu.RowHeadersVisible = False
        Me.grdJyu.Size = New System.Drawing.Size(384, 242)
        Me.grdJyu.TabIndex = 6
        '
        'frmRoomJS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(384, 290)
        Me.Controls.Add(Me.CheckSS)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdJyu)
        Me.Controls.Add(Me.lblRoom)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmRoomJS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "教室の詳細"
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
