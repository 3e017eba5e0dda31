Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MdiStartForm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    'フォームをオーバーライドしてコンポーネント一覧を消去します。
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

    Public cdlgMdiOpen As System.Windows.Forms.OpenFileDialog
    Public cdlgMdiSave As System.Windows.Forms.SaveFileDialog
    Public cdlgMdiFont As System.Windows.Forms.FontDialog
    Public cdlgMdiColor As System.Windows.Forms.ColorDialog
    Public cdlgMdiPrint As System.Windows.Forms.PrintDialog
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MdiStartForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cdlgMdiOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cdlgMdiSave = New System.Windows.Forms.SaveFileDialog()
        Me.cdlgMdiFont = New System.Windows.Forms.FontDialog()
        Me.cdlgMdiColor = New System.Windows.Forms.ColorDialog()
        Me.cdlgMdiPrint = New System.Windows.Forms.PrintDialog()
        Me.SuspendLayout()
        '
        'MdiStartForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(116, 92)
        Me.ControlBox = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(138, 184)
        Me.MinimizeBox = False
        Me.Name = "MdiStartForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "comctl"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
