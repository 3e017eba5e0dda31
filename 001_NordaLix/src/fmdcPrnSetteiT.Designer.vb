<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdcPrnSetteiT
#Region "Windows フォーム デザイナでサポートされているコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = My.Forms.mdi2019
        My.Forms.mdi2019.Show()
    End Sub
	'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
	Public WithEvents CheckKobetu As System.Windows.Forms.CheckBox
	Public WithEvents CheckNNoPrintN As System.Windows.Forms.CheckBox
	Public WithEvents CheckNNoPrintP As System.Windows.Forms.CheckBox
	Public WithEvents CheckNNoPrintT As System.Windows.Forms.CheckBox
	Public WithEvents CheckNNoPrint As System.Windows.Forms.CheckBox
	Public WithEvents Frame17 As System.Windows.Forms.GroupBox
    Public WithEvents _Option4_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
	Public WithEvents CommandDate As System.Windows.Forms.Button
	Public WithEvents CheckDATE As System.Windows.Forms.CheckBox
	Public WithEvents TextCMT As System.Windows.Forms.TextBox
	Public WithEvents ChkCMT As System.Windows.Forms.CheckBox
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents comPrnSetOK As System.Windows.Forms.Button
    Public Option4 As System.Windows.Forms.RadioButton()
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnSetteiT))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckNNoPrintN = New System.Windows.Forms.CheckBox
        Me.CheckNNoPrintP = New System.Windows.Forms.CheckBox
        Me.CheckNNoPrintT = New System.Windows.Forms.CheckBox
        Me.CheckNNoPrint = New System.Windows.Forms.CheckBox
        Me._Option4_2 = New System.Windows.Forms.RadioButton
        Me._Option4_1 = New System.Windows.Forms.RadioButton
        Me._Option4_0 = New System.Windows.Forms.RadioButton
        Me.CommandDate = New System.Windows.Forms.Button
        Me.CheckDATE = New System.Windows.Forms.CheckBox
        Me.TextCMT = New System.Windows.Forms.TextBox
        Me.ChkCMT = New System.Windows.Forms.CheckBox
        Me.comPrnSetOK = New System.Windows.Forms.Button
        Me.CheckKobetu = New System.Windows.Forms.CheckBox
        Me.Frame17 = New System.Windows.Forms.GroupBox
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.Frame17.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckNNoPrintN
        '
        Me.CheckNNoPrintN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNNoPrintN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNNoPrintN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNNoPrintN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckNNoPrintN.Location = New System.Drawing.Point(8, 16)
        Me.CheckNNoPrintN.Name = "CheckNNoPrintN"
        Me.CheckNNoPrintN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNNoPrintN.Size = New System.Drawing.Size(107, 14)
        Me.CheckNNoPrintN.TabIndex = 13
        Me.CheckNNoPrintN.Text = "時間割名を印字"
        Me.ToolTip1.SetToolTip(Me.CheckNNoPrintN, "チェックすると選択科目の名称を小さく印字します")
        Me.CheckNNoPrintN.UseVisualStyleBackColor = False
        '
        'CheckNNoPrintP
        '
        Me.CheckNNoPrintP.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNNoPrintP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNNoPrintP.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNNoPrintP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckNNoPrintP.Location = New System.Drawing.Point(115, 16)
        Me.CheckNNoPrintP.Name = "CheckNNoPrintP"
        Me.CheckNNoPrintP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNNoPrintP.Size = New System.Drawing.Size(92, 14)
        Me.CheckNNoPrintP.TabIndex = 12
        Me.CheckNNoPrintP.Text = "ページを印字"
        Me.ToolTip1.SetToolTip(Me.CheckNNoPrintP, "チェックすると選択科目の名称を小さく印字します")
        Me.CheckNNoPrintP.UseVisualStyleBackColor = False
        '
        'CheckNNoPrintT
        '
        Me.CheckNNoPrintT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNNoPrintT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNNoPrintT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNNoPrintT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckNNoPrintT.Location = New System.Drawing.Point(8, 32)
        Me.CheckNNoPrintT.Name = "CheckNNoPrintT"
        Me.CheckNNoPrintT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNNoPrintT.Size = New System.Drawing.Size(156, 14)
        Me.CheckNNoPrintT.TabIndex = 11
        Me.CheckNNoPrintT.Text = "先生名などの項目ﾀｲﾄﾙを印字"
        Me.ToolTip1.SetToolTip(Me.CheckNNoPrintT, "チェックすると選択科目の名称を小さく印字します")
        Me.CheckNNoPrintT.UseVisualStyleBackColor = False
        '
        'CheckNNoPrint
        '
        Me.CheckNNoPrint.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNNoPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNNoPrint.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNNoPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckNNoPrint.Location = New System.Drawing.Point(0, 0)
        Me.CheckNNoPrint.Name = "CheckNNoPrint"
        Me.CheckNNoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNNoPrint.Size = New System.Drawing.Size(217, 14)
        Me.CheckNNoPrint.TabIndex = 10
        Me.CheckNNoPrint.Text = "枠外のタイトルや日時や頁などを印刷しない"
        Me.ToolTip1.SetToolTip(Me.CheckNNoPrint, "チェックするとフォントサイズを自動計算して一覧を一枚に納めます")
        Me.CheckNNoPrint.UseVisualStyleBackColor = False
        '
        '_Option4_2
        '
        Me._Option4_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_2.Location = New System.Drawing.Point(119, 26)
        Me._Option4_2.Name = "_Option4_2"
        Me._Option4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_2.Size = New System.Drawing.Size(87, 12)
        Me._Option4_2.TabIndex = 8
        Me._Option4_2.TabStop = True
        Me._Option4_2.Tag = "2"
        Me._Option4_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Option4_2, "一覧などの出力に略称２を使用します")
        Me._Option4_2.UseVisualStyleBackColor = False
        '
        '_Option4_1
        '
        Me._Option4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_1.Location = New System.Drawing.Point(119, 10)
        Me._Option4_1.Name = "_Option4_1"
        Me._Option4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_1.Size = New System.Drawing.Size(87, 12)
        Me._Option4_1.TabIndex = 7
        Me._Option4_1.TabStop = True
        Me._Option4_1.Tag = "1"
        Me._Option4_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Option4_1, "一覧などの出力に略称１を使用します")
        Me._Option4_1.UseVisualStyleBackColor = False
        '
        '_Option4_0
        '
        Me._Option4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_0.Location = New System.Drawing.Point(8, 14)
        Me._Option4_0.Name = "_Option4_0"
        Me._Option4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_0.Size = New System.Drawing.Size(86, 17)
        Me._Option4_0.TabIndex = 6
        Me._Option4_0.TabStop = True
        Me._Option4_0.Tag = "0"
        Me._Option4_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Option4_0, "一覧などの出力に名称を使用します")
        Me._Option4_0.UseVisualStyleBackColor = False
        '
        'CommandDate
        '
        Me.CommandDate.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandDate.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDate.Location = New System.Drawing.Point(160, 62)
        Me.CommandDate.Name = "CommandDate"
        Me.CommandDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDate.Size = New System.Drawing.Size(73, 18)
        Me.CommandDate.TabIndex = 3
        Me.CommandDate.Text = "日付設定"
        Me.ToolTip1.SetToolTip(Me.CommandDate, "プリンタの設定ウインドウを開きます")
        Me.CommandDate.UseVisualStyleBackColor = False
        '
        'CheckDATE
        '
        Me.CheckDATE.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDATE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDATE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckDATE.Location = New System.Drawing.Point(16, 64)
        Me.CheckDATE.Name = "CheckDATE"
        Me.CheckDATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDATE.Size = New System.Drawing.Size(137, 14)
        Me.CheckDATE.TabIndex = 2
        Me.CheckDATE.Text = "曜日欄に日付も出力する"
        Me.ToolTip1.SetToolTip(Me.CheckDATE, "チェックするとフォントサイズを自動計算して一覧を一枚に納めます")
        Me.CheckDATE.UseVisualStyleBackColor = False
        '
        'TextCMT
        '
        Me.TextCMT.AcceptsReturn = True
        Me.TextCMT.BackColor = System.Drawing.SystemColors.Window
        Me.TextCMT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextCMT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextCMT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextCMT.Location = New System.Drawing.Point(4, 17)
        Me.TextCMT.MaxLength = 0
        Me.TextCMT.Name = "TextCMT"
        Me.TextCMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextCMT.Size = New System.Drawing.Size(212, 12)
        Me.TextCMT.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TextCMT, "クラス（モームルーム）名を入力します")
        '
        'ChkCMT
        '
        Me.ChkCMT.BackColor = System.Drawing.SystemColors.Control
        Me.ChkCMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCMT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkCMT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChkCMT.Location = New System.Drawing.Point(6, 0)
        Me.ChkCMT.Name = "ChkCMT"
        Me.ChkCMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCMT.Size = New System.Drawing.Size(121, 14)
        Me.ChkCMT.TabIndex = 4
        Me.ChkCMT.Text = "コメント行(メモ)を印字"
        Me.ToolTip1.SetToolTip(Me.ChkCMT, "チェックするとフォントサイズを自動計算して一覧を一枚に納めます")
        Me.ChkCMT.UseVisualStyleBackColor = False
        '
        'comPrnSetOK
        '
        Me.comPrnSetOK.BackColor = System.Drawing.SystemColors.Control
        Me.comPrnSetOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrnSetOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.comPrnSetOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrnSetOK.Location = New System.Drawing.Point(8, 207)
        Me.comPrnSetOK.Name = "comPrnSetOK"
        Me.comPrnSetOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrnSetOK.Size = New System.Drawing.Size(228, 27)
        Me.comPrnSetOK.TabIndex = 0
        Me.comPrnSetOK.Text = "閉じる"
        Me.ToolTip1.SetToolTip(Me.comPrnSetOK, "設定のウインドウを閉じます")
        Me.comPrnSetOK.UseVisualStyleBackColor = False
        '
        'CheckKobetu
        '
        Me.CheckKobetu.BackColor = System.Drawing.SystemColors.Control
        Me.CheckKobetu.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckKobetu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckKobetu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckKobetu.Location = New System.Drawing.Point(16, 187)
        Me.CheckKobetu.Name = "CheckKobetu"
        Me.CheckKobetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckKobetu.Size = New System.Drawing.Size(233, 14)
        Me.CheckKobetu.TabIndex = 14
        Me.CheckKobetu.Text = "時間割形式では個々にタイトルとメモを印字"
        Me.CheckKobetu.UseVisualStyleBackColor = False
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.SystemColors.Control
        Me.Frame17.Controls.Add(Me.CheckNNoPrintN)
        Me.Frame17.Controls.Add(Me.CheckNNoPrintP)
        Me.Frame17.Controls.Add(Me.CheckNNoPrintT)
        Me.Frame17.Controls.Add(Me.CheckNNoPrint)
        Me.Frame17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame17.Location = New System.Drawing.Point(11, 7)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(222, 51)
        Me.Frame17.TabIndex = 9
        Me.Frame17.TabStop = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me._Option4_2)
        Me.Frame14.Controls.Add(Me._Option4_1)
        Me.Frame14.Controls.Add(Me._Option4_0)
        Me.Frame14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(11, 134)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(222, 43)
        Me.Frame14.TabIndex = 5
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "見出し部分の名称設定"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.TextCMT)
        Me.Frame10.Controls.Add(Me.ChkCMT)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(11, 82)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(222, 43)
        Me.Frame10.TabIndex = 1
        Me.Frame10.TabStop = False
        '
        'fmdcPrnSetteiT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(252, 258)
        Me.Controls.Add(Me.CheckKobetu)
        Me.Controls.Add(Me.Frame17)
        Me.Controls.Add(Me.Frame14)
        Me.Controls.Add(Me.CommandDate)
        Me.Controls.Add(Me.CheckDATE)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.comPrnSetOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmdcPrnSetteiT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "タイトルやメモの印刷設定"
        Me.Frame17.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
