<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClassT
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
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblClass As System.Windows.Forms.Label
    Friend WithEvents grdTest As System.Windows.Forms.DataGridView
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblClass = New System.Windows.Forms.Label()
        Me.grdTest = New System.Windows.Forms.DataGridView()
        CType(Me.grdTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(100, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(44, 18)
        Me.Command5.TabIndex = 2
        Me.Command5.Text = "前へ"
        Me.ToolTip1.SetToolTip(Me.Command5, "前の試験時間割クラスを表示します")
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(52, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(44, 18)
        Me.Command4.TabIndex = 1
        Me.Command4.Text = "次へ"
        Me.ToolTip1.SetToolTip(Me.Command4, "次の試験時間割クラスを表示します")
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
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "時限をダブルクリックして試験科目と待機する先生を設定します"
        '
        'lblClass
        '
        Me.lblClass.Location = New System.Drawing.Point(16, 56)
        Me.lblClass.Name = "lblClass"
        Me.lblClass.Size = New System.Drawing.Size(9, 9)
        Me.lblClass.TabIndex = 4
        Me.lblClass.Text = "0"
        Me.lblClass.Visible = False
        '
        'grdTest
        '
        Me.grdTest.AllowUserToAddRows = False
        Me.grdTest.AllowUserToDeleteRows = False
        Me.grdTest.AllowUserToResizeRows = False
        Me.grdTest.ColumnHeadersVisible = False
        Me.grdTest.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.grdTest.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdTest.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdTest.Location = New System.Drawing.Point(0, 48)
        Me.grdTest.Name = "grdTest"
        Me.grdTest.ReadOnly = True
        Me.grdTest.RowHeadersVisible = False
        Me.grdTest.Size = New System.Drawing.Size(384, 242)
        Me.grdTest.TabIndex = 6
        '
        'frmClassT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(384, 290)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdTest)
        Me.Controls.Add(Me.lblClass)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmClassT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "試験時間割の詳細"
        CType(Me.grdTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
