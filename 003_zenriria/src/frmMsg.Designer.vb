<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsg
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = fmdiNenkan
        fmdiNenkan.Show()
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
    Public WithEvents comCHUDAN As System.Windows.Forms.Button
    Public WithEvents Pict1 As System.Windows.Forms.PictureBox
    Public WithEvents picBox As System.Windows.Forms.PictureBox
    Public WithEvents lblMessage As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。コード エディタは使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsg))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comCHUDAN = New System.Windows.Forms.Button()
        Me.Pict1 = New System.Windows.Forms.PictureBox()
        Me.picBox = New System.Windows.Forms.PictureBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.Pict1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'comCHUDAN
        '
        Me.comCHUDAN.BackColor = System.Drawing.SystemColors.Control
        Me.comCHUDAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCHUDAN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.comCHUDAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCHUDAN.Location = New System.Drawing.Point(224, 47)
        Me.comCHUDAN.Name = "comCHUDAN"
        Me.comCHUDAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCHUDAN.Size = New System.Drawing.Size(49, 20)
        Me.comCHUDAN.TabIndex = 3
        Me.comCHUDAN.Text = "中断"
        Me.comCHUDAN.UseVisualStyleBackColor = False
        Me.comCHUDAN.Visible = False
        '
        'Pict1
        '
        Me.Pict1.BackColor = System.Drawing.SystemColors.Control
        Me.Pict1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pict1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pict1.Location = New System.Drawing.Point(6, 12)
        Me.Pict1.Name = "Pict1"
        Me.Pict1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pict1.Size = New System.Drawing.Size(32, 32)
        Me.Pict1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pict1.TabIndex = 2
        Me.Pict1.TabStop = False
        '
        'picBox
        '
        Me.picBox.BackColor = System.Drawing.SystemColors.Control
        Me.picBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBox.Location = New System.Drawing.Point(8, 72)
        Me.picBox.Name = "picBox"
        Me.picBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBox.Size = New System.Drawing.Size(267, 25)
        Me.picBox.TabIndex = 1
        Me.picBox.TabStop = False
        Me.picBox.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMessage.Location = New System.Drawing.Point(40, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.Size = New System.Drawing.Size(221, 14)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "実行中です。そのままお待ち下さい。"
        Me.lblMessage.UseMnemonic = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 10
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "nen2017List0.png")
        Me.ImageList1.Images.SetKeyName(1, "nen2017List1.png")
        Me.ImageList1.Images.SetKeyName(2, "nen2017List2.png")
        Me.ImageList1.Images.SetKeyName(3, "nen2017List3.png")
        Me.ImageList1.Images.SetKeyName(4, "nen2017List4.png")
        Me.ImageList1.Images.SetKeyName(5, "nen2017List3.png")
        Me.ImageList1.Images.SetKeyName(6, "nen2017List2.png")
        Me.ImageList1.Images.SetKeyName(7, "nen2017List1.png")
        Me.ImageList1.Images.SetKeyName(8, "nen2017List0.png")
        '
        'frmMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(282, 102)
        Me.ControlBox = False
        Me.Controls.Add(Me.comCHUDAN)
        Me.Controls.Add(Me.Pict1)
        Me.Controls.Add(Me.picBox)
        Me.Controls.Add(Me.lblMessage)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximumSize = New System.Drawing.Size(298, 140)
        Me.MinimumSize = New System.Drawing.Size(288, 128)
        Me.Name = "frmMsg"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "年間実績"
        CType(Me.Pict1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
#End Region
End Class
