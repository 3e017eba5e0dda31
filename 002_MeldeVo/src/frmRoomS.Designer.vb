<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRoomS
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		Me.MdiParent = mdi2010
		mdi2010.Show()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents lblRoom As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.lblRoom = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(8, 6)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(81, 22)
		Me.Command2.TabIndex = 0
		Me.Command2.Text = "手直しへ"
		'
		'Command1
		'
		Me.Command1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Command1.Location = New System.Drawing.Point(312, 6)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(73, 22)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "閉じる"
		'
		'lblRoom
		'
		Me.lblRoom.Location = New System.Drawing.Point(100, 10)
		Me.lblRoom.Name = "lblRoom"
		Me.lblRoom.Size = New System.Drawing.Size(30, 15)
		Me.lblRoom.Visible = False
		'
		'PicY
		'
		Me.PicY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PicY.Location = New System.Drawing.Point(28, 34)
		Me.PicY.Name = "PicY"
		Me.PicY.Size = New System.Drawing.Size(357, 20)
		Me.PicY.TabStop = False
		'
		'PicJ
		'
		Me.PicJ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.PicJ.Location = New System.Drawing.Point(8, 56)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.Size = New System.Drawing.Size(20, 290)
		Me.PicJ.TabStop = False
		'
		'Picture1
		'
		Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Picture1.BackColor = System.Drawing.SystemColors.Window
		Me.Picture1.Location = New System.Drawing.Point(28, 56)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.Size = New System.Drawing.Size(357, 290)
		Me.Picture1.TabStop = False
		'
		'frmRoomS
		'
		Me.ClientSize = New System.Drawing.Size(393, 354)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.PicJ)
		Me.Controls.Add(Me.PicY)
		Me.Controls.Add(Me.lblRoom)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Name = "frmRoomS"
		Me.Text = "教室(施設)の詳細"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
