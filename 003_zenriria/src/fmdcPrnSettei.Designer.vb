Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdcPrnSettei
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _comPrnSetOK_3 As System.Windows.Forms.Button
    Public WithEvents _comPrnSetOK_2 As System.Windows.Forms.Button
    Public WithEvents cmbPrnSet3 As System.Windows.Forms.ComboBox
    Public WithEvents cmbPrnSet1 As System.Windows.Forms.ComboBox
    Public WithEvents _comPrnSetOK_1 As System.Windows.Forms.Button
    Public WithEvents _comPrnSetOK_0 As System.Windows.Forms.Button
    Public WithEvents comPrnSetPrinter As System.Windows.Forms.Button
    Public WithEvents comPrnSetFont As System.Windows.Forms.Button
    Public WithEvents _lblFontSET_2 As System.Windows.Forms.Label
    Public WithEvents _lblFontSET_3 As System.Windows.Forms.Label
    Public WithEvents _lblFontSET_1 As System.Windows.Forms.Label
    Public WithEvents _lblFontSET_0 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnSettei))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comPrnSetOK_3 = New System.Windows.Forms.Button()
        Me._comPrnSetOK_2 = New System.Windows.Forms.Button()
        Me.cmbPrnSet3 = New System.Windows.Forms.ComboBox()
        Me.cmbPrnSet1 = New System.Windows.Forms.ComboBox()
        Me._comPrnSetOK_1 = New System.Windows.Forms.Button()
        Me._comPrnSetOK_0 = New System.Windows.Forms.Button()
        Me.comPrnSetPrinter = New System.Windows.Forms.Button()
        Me.comPrnSetFont = New System.Windows.Forms.Button()
        Me._lblFontSET_2 = New System.Windows.Forms.Label()
        Me._lblFontSET_3 = New System.Windows.Forms.Label()
        Me._lblFontSET_1 = New System.Windows.Forms.Label()
        Me._lblFontSET_0 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '_comPrnSetOK_3
        '
        Me._comPrnSetOK_3.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_3.Location = New System.Drawing.Point(376, 176)
        Me._comPrnSetOK_3.Name = "_comPrnSetOK_3"
        Me._comPrnSetOK_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_3.Size = New System.Drawing.Size(67, 27)
        Me._comPrnSetOK_3.TabIndex = 21
        Me._comPrnSetOK_3.Tag = 3
        Me._comPrnSetOK_3.Text = "ﾍﾙﾌﾟ"
        Me._comPrnSetOK_3.UseVisualStyleBackColor = False
        '
        '_comPrnSetOK_2
        '
        Me._comPrnSetOK_2.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_2.Location = New System.Drawing.Point(304, 176)
        Me._comPrnSetOK_2.Name = "_comPrnSetOK_2"
        Me._comPrnSetOK_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_2.Size = New System.Drawing.Size(67, 27)
        Me._comPrnSetOK_2.TabIndex = 20
        Me._comPrnSetOK_2.Tag = 2
        Me._comPrnSetOK_2.Text = "印刷"
        Me._comPrnSetOK_2.UseVisualStyleBackColor = False
        '
        'cmbPrnSet3
        '
        Me.cmbPrnSet3.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPrnSet3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPrnSet3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrnSet3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPrnSet3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cmbPrnSet3.Location = New System.Drawing.Point(356, 80)
        Me.cmbPrnSet3.Name = "cmbPrnSet3"
        Me.cmbPrnSet3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPrnSet3.Size = New System.Drawing.Size(88, 20)
        Me.cmbPrnSet3.TabIndex = 9
        '
        'cmbPrnSet1
        '
        Me.cmbPrnSet1.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPrnSet1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPrnSet1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrnSet1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPrnSet1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cmbPrnSet1.Location = New System.Drawing.Point(356, 55)
        Me.cmbPrnSet1.Name = "cmbPrnSet1"
        Me.cmbPrnSet1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPrnSet1.Size = New System.Drawing.Size(88, 20)
        Me.cmbPrnSet1.TabIndex = 8
        '
        '_comPrnSetOK_1
        '
        Me._comPrnSetOK_1.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_1.Location = New System.Drawing.Point(376, 208)
        Me._comPrnSetOK_1.Name = "_comPrnSetOK_1"
        Me._comPrnSetOK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_1.Size = New System.Drawing.Size(67, 27)
        Me._comPrnSetOK_1.TabIndex = 6
        Me._comPrnSetOK_1.Tag = 1
        Me._comPrnSetOK_1.Text = "ｷｬﾝｾﾙ"
        Me._comPrnSetOK_1.UseVisualStyleBackColor = False
        '
        '_comPrnSetOK_0
        '
        Me._comPrnSetOK_0.BackColor = System.Drawing.SystemColors.Control
        Me._comPrnSetOK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comPrnSetOK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comPrnSetOK_0.Location = New System.Drawing.Point(304, 208)
        Me._comPrnSetOK_0.Name = "_comPrnSetOK_0"
        Me._comPrnSetOK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comPrnSetOK_0.Size = New System.Drawing.Size(67, 27)
        Me._comPrnSetOK_0.TabIndex = 5
        Me._comPrnSetOK_0.Tag = 0
        Me._comPrnSetOK_0.Text = "OK"
        Me._comPrnSetOK_0.UseVisualStyleBackColor = False
        '
        'comPrnSetPrinter
        '
        Me.comPrnSetPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.comPrnSetPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrnSetPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrnSetPrinter.Location = New System.Drawing.Point(16, 125)
        Me.comPrnSetPrinter.Name = "comPrnSetPrinter"
        Me.comPrnSetPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrnSetPrinter.Size = New System.Drawing.Size(94, 27)
        Me.comPrnSetPrinter.TabIndex = 1
        Me.comPrnSetPrinter.Text = "プリンタの設定"
        Me.comPrnSetPrinter.UseVisualStyleBackColor = False
        '
        'comPrnSetFont
        '
        Me.comPrnSetFont.BackColor = System.Drawing.SystemColors.Control
        Me.comPrnSetFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrnSetFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrnSetFont.Location = New System.Drawing.Point(16, 26)
        Me.comPrnSetFont.Name = "comPrnSetFont"
        Me.comPrnSetFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrnSetFont.Size = New System.Drawing.Size(94, 27)
        Me.comPrnSetFont.TabIndex = 0
        Me.comPrnSetFont.Text = "フォントの設定"
        Me.comPrnSetFont.UseVisualStyleBackColor = False
        '
        '_lblFontSET_2
        '
        Me._lblFontSET_2.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me._lblFontSET_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFontSET_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFontSET_2.Location = New System.Drawing.Point(16, 215)
        Me._lblFontSET_2.Name = "_lblFontSET_2"
        Me._lblFontSET_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFontSET_2.Size = New System.Drawing.Size(270, 24)
        Me._lblFontSET_2.TabIndex = 19
        Me._lblFontSET_2.Tag = 2
        Me._lblFontSET_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFontSET_3
        '
        Me._lblFontSET_3.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me._lblFontSET_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFontSET_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFontSET_3.Location = New System.Drawing.Point(106, 100)
        Me._lblFontSET_3.Name = "_lblFontSET_3"
        Me._lblFontSET_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFontSET_3.Size = New System.Drawing.Size(62, 14)
        Me._lblFontSET_3.TabIndex = 18
        Me._lblFontSET_3.Tag = 3
        Me._lblFontSET_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFontSET_1
        '
        Me._lblFontSET_1.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me._lblFontSET_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFontSET_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFontSET_1.Location = New System.Drawing.Point(16, 170)
        Me._lblFontSET_1.Name = "_lblFontSET_1"
        Me._lblFontSET_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFontSET_1.Size = New System.Drawing.Size(267, 24)
        Me._lblFontSET_1.TabIndex = 17
        Me._lblFontSET_1.Tag = 1
        Me._lblFontSET_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFontSET_0
        '
        Me._lblFontSET_0.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me._lblFontSET_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFontSET_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFontSET_0.Location = New System.Drawing.Point(16, 74)
        Me._lblFontSET_0.Name = "_lblFontSET_0"
        Me._lblFontSET_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFontSET_0.Size = New System.Drawing.Size(264, 24)
        Me._lblFontSET_0.TabIndex = 16
        Me._lblFontSET_0.Tag = 0
        Me._lblFontSET_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(88, 14)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "フォントサイズ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(16, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(88, 14)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "フォント名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 199)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(88, 14)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "用紙サイズ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(16, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(88, 14)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "プリンタ名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(298, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(56, 14)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "左余白"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(298, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 14)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "上余白"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(301, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(136, 14)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "余白の設定"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(136, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "印刷の各種設定"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(119, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(136, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "現在のプリンタ設定値"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(119, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(136, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "現在のフォント設定値"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fmdcPrnSettei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(452, 243)
        Me.Controls.Add(Me._comPrnSetOK_3)
        Me.Controls.Add(Me._comPrnSetOK_2)
        Me.Controls.Add(Me.cmbPrnSet3)
        Me.Controls.Add(Me.cmbPrnSet1)
        Me.Controls.Add(Me._comPrnSetOK_1)
        Me.Controls.Add(Me._comPrnSetOK_0)
        Me.Controls.Add(Me.comPrnSetPrinter)
        Me.Controls.Add(Me.comPrnSetFont)
        Me.Controls.Add(Me._lblFontSET_2)
        Me.Controls.Add(Me._lblFontSET_3)
        Me.Controls.Add(Me._lblFontSET_1)
        Me.Controls.Add(Me._lblFontSET_0)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(81, 139)
        Me.Name = "fmdcPrnSettei"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "印刷設定"
        Me.ResumeLayout(False)

    End Sub
End Class
