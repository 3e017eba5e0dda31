Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenav3
	Inherits System.Windows.Forms.Form

	'Windows フォーム デザイナで必要です。
	Public WithEvents Button1 As System.Windows.Forms.Button

#Region "Windows フォーム デザイナによって生成されたコード "
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して 変更できます。
	'コード エディタを使って 変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTenav3))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command6 = New System.Windows.Forms.Button()
		Me.Command8 = New System.Windows.Forms.Button()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me._Option4_12 = New System.Windows.Forms.RadioButton()
		Me._Option4_10 = New System.Windows.Forms.RadioButton()
		Me._Option4_7 = New System.Windows.Forms.RadioButton()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me._Check1_0 = New System.Windows.Forms.CheckBox()
		Me._Check1_1 = New System.Windows.Forms.CheckBox()
		Me._Check1_2 = New System.Windows.Forms.CheckBox()
		Me._Check1_3 = New System.Windows.Forms.CheckBox()
		Me.Command9 = New System.Windows.Forms.Button()
		Me.PictIcon2 = New System.Windows.Forms.PictureBox()
		Me.Command7 = New System.Windows.Forms.Button()
		Me._Command2_1 = New System.Windows.Forms.Button()
		Me._Command2_0 = New System.Windows.Forms.Button()
		Me._Com1_0 = New System.Windows.Forms.Button()
		Me.Pic1 = New System.Windows.Forms.PictureBox()
		Me.Vbar = New System.Windows.Forms.VScrollBar()
		Me.Hbar = New System.Windows.Forms.HScrollBar()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.Frame4.SuspendLayout()
		Me.Frame3.SuspendLayout()
		CType(Me.PictIcon2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(97, 10)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(108, 37)
		Me.Command6.TabIndex = 22
		Me.Command6.Text = "一手戻し"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.SystemColors.Control
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(97, 50)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(108, 37)
		Me.Command8.TabIndex = 21
		Me.Command8.Text = "一手戻しUndo"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me._Option4_12)
		Me.Frame4.Controls.Add(Me._Option4_10)
		Me.Frame4.Controls.Add(Me._Option4_7)
		Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(360, 60)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(150, 32)
		Me.Frame4.TabIndex = 17
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "文字サイズ"
		'
		'_Option4_12
		'
		Me._Option4_12.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_12.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_12.Location = New System.Drawing.Point(8, 13)
		Me._Option4_12.Name = "_Option4_12"
		Me._Option4_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_12.Size = New System.Drawing.Size(42, 15)
		Me._Option4_12.TabIndex = 20
		Me._Option4_12.TabStop = True
		Me._Option4_12.Tag = 12
		Me._Option4_12.Text = "大"
		Me._Option4_12.UseVisualStyleBackColor = False
		'
		'_Option4_10
		'
		Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_10.Location = New System.Drawing.Point(55, 13)
		Me._Option4_10.Name = "_Option4_10"
		Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_10.Size = New System.Drawing.Size(42, 15)
		Me._Option4_10.TabIndex = 19
		Me._Option4_10.TabStop = True
		Me._Option4_10.Tag = 10
		Me._Option4_10.Text = "中"
		Me._Option4_10.UseVisualStyleBackColor = False
		'
		'_Option4_7
		'
		Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_7.Location = New System.Drawing.Point(98, 13)
		Me._Option4_7.Name = "_Option4_7"
		Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_7.Size = New System.Drawing.Size(42, 15)
		Me._Option4_7.TabIndex = 18
		Me._Option4_7.TabStop = True
		Me._Option4_7.Tag = 7
		Me._Option4_7.Text = "小"
		Me._Option4_7.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._Check1_0)
		Me.Frame3.Controls.Add(Me._Check1_1)
		Me.Frame3.Controls.Add(Me._Check1_2)
		Me.Frame3.Controls.Add(Me._Check1_3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(210, 0)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(142, 90)
		Me.Frame3.TabIndex = 12
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "表示項目"
		'
		'_Check1_0
		'
		Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_0.Checked = True
		Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_0.Location = New System.Drawing.Point(5, 15)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_0.Size = New System.Drawing.Size(132, 17)
		Me._Check1_0.TabIndex = 16
		Me._Check1_0.Tag = 0
		Me._Check1_0.Text = "先生名/クラス名"
		Me._Check1_0.UseVisualStyleBackColor = False
		'
		'_Check1_1
		'
		Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_1.Checked = True
		Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_1.Location = New System.Drawing.Point(5, 34)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_1.Size = New System.Drawing.Size(100, 17)
		Me._Check1_1.TabIndex = 15
		Me._Check1_1.Tag = 1
		Me._Check1_1.Text = "科目(選択)名"
		Me._Check1_1.UseVisualStyleBackColor = False
		'
		'_Check1_2
		'
		Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_2.Location = New System.Drawing.Point(5, 70)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_2.Size = New System.Drawing.Size(92, 17)
		Me._Check1_2.TabIndex = 14
		Me._Check1_2.Tag = 2
		Me._Check1_2.Text = "授業ID"
		Me._Check1_2.UseVisualStyleBackColor = False
		'
		'_Check1_3
		'
		Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_3.Location = New System.Drawing.Point(5, 52)
		Me._Check1_3.Name = "_Check1_3"
		Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_3.Size = New System.Drawing.Size(133, 17)
		Me._Check1_3.TabIndex = 13
		Me._Check1_3.Tag = 3
		Me._Check1_3.Text = "教室名/クラス名"
		Me._Check1_3.UseVisualStyleBackColor = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(355, 2)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(75, 22)
		Me.Command9.TabIndex = 11
		Me.Command9.Text = "横幅一杯"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'PictIcon2
		'
		Me.PictIcon2.BackColor = System.Drawing.SystemColors.Window
		Me.PictIcon2.Cursor = System.Windows.Forms.Cursors.Default
		Me.PictIcon2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.PictIcon2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PictIcon2.Location = New System.Drawing.Point(670, 0)
		Me.PictIcon2.Name = "PictIcon2"
		Me.PictIcon2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PictIcon2.Size = New System.Drawing.Size(22, 12)
		Me.PictIcon2.TabIndex = 10
		Me.PictIcon2.TabStop = False
		Me.PictIcon2.Visible = False
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(433, 2)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(75, 22)
		Me.Command7.TabIndex = 9
		Me.Command7.Text = "全体表示"
		Me.Command7.UseVisualStyleBackColor = False
		'
		'_Command2_1
		'
		Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command2_1.Location = New System.Drawing.Point(433, 27)
		Me._Command2_1.Name = "_Command2_1"
		Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_1.Size = New System.Drawing.Size(75, 20)
		Me._Command2_1.TabIndex = 8
		Me._Command2_1.Tag = 1
		Me._Command2_1.Text = ">>|"
		Me._Command2_1.UseVisualStyleBackColor = False
		'
		'_Command2_0
		'
		Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command2_0.Location = New System.Drawing.Point(355, 27)
		Me._Command2_0.Name = "_Command2_0"
		Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_0.Size = New System.Drawing.Size(75, 20)
		Me._Command2_0.TabIndex = 7
		Me._Command2_0.Tag = 0
		Me._Command2_0.Text = "|<<"
		Me._Command2_0.UseVisualStyleBackColor = False
		'
		'_Com1_0
		'
		Me._Com1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Com1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Com1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Com1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Com1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Com1_0.Location = New System.Drawing.Point(5, 10)
		Me._Com1_0.Name = "_Com1_0"
		Me._Com1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Com1_0.Size = New System.Drawing.Size(92, 52)
		Me._Com1_0.TabIndex = 6
		Me._Com1_0.Tag = 0
		Me._Com1_0.Text = "閉じる"
		Me._Com1_0.UseVisualStyleBackColor = False
		'
		'Pic1
		'
		Me.Pic1.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Pic1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Pic1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Pic1.ForeColor = System.Drawing.Color.Black
		Me.Pic1.Location = New System.Drawing.Point(20, 92)
		Me.Pic1.Name = "Pic1"
		Me.Pic1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Pic1.Size = New System.Drawing.Size(190, 100)
		Me.Pic1.TabIndex = 5
		Me.Pic1.TabStop = False
		Me.Pic1.Tag = 0
		'
		'Vbar
		'
		Me.Vbar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Vbar.Location = New System.Drawing.Point(250, 130)
		Me.Vbar.Maximum = 32776
		Me.Vbar.Name = "Vbar"
		Me.Vbar.Size = New System.Drawing.Size(17, 152)
		Me.Vbar.TabIndex = 4
		Me.Vbar.Value = 1
		'
		'Hbar
		'
		Me.Hbar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Hbar.Location = New System.Drawing.Point(60, 190)
		Me.Hbar.Maximum = 32776
		Me.Hbar.Name = "Hbar"
		Me.Hbar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Hbar.Size = New System.Drawing.Size(132, 17)
		Me.Hbar.TabIndex = 3
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(5, 63)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(92, 22)
		Me.Button1.TabIndex = 23
		Me.Button1.Tag = 0
		Me.Button1.Text = "タイル表示へ"
		Me.Button1.UseVisualStyleBackColor = False
		'
		'frmTenav3
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(942, 545)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Command6)
		Me.Controls.Add(Me.Command8)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Command9)
		Me.Controls.Add(Me.PictIcon2)
		Me.Controls.Add(Me.Command7)
		Me.Controls.Add(Me._Command2_1)
		Me.Controls.Add(Me._Command2_0)
		Me.Controls.Add(Me._Com1_0)
		Me.Controls.Add(Me.Pic1)
		Me.Controls.Add(Me.Vbar)
		Me.Controls.Add(Me.Hbar)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.MinimumSize = New System.Drawing.Size(418, 181)
		Me.Name = "frmTenav3"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "関連情報の一覧表示"
		Me.Frame4.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		CType(Me.PictIcon2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region

	''' <summary>
	''' This always returns 0, so Disp1 receives 0 as its third argument.
	''' </summary>
	Private Function fRGuide(ByRef i As Integer, ByRef j As Integer, ByRef intSJ As Integer, ByRef Js As Integer) As Integer

		Dim uaa As Integer
		Dim intWork() As Integer
		ReDim intWork(50)
		Dim iWork() As Integer
		ReDim iWork(50)

		Return 0
		Dim uab, uac, uad, uae, uaf, uag, uah As Integer
		Dim uai As Boolean
		Dim uaj As Integer
		Dim uak As Boolean
		Dim ual As Boolean
		Dim uam As Integer
		Dim uan As Boolean
		Dim uao As Boolean
		Dim uap As Boolean
		Dim uaq As Boolean
		Dim uar As Integer

		Dim uas, uat, uau, uav, uaw As Boolean

	End Function

	''' <summary>
	''' Each entry of inTCR fills CC, RR, LL and TT from either JUGYO or a Sentaku group. iCRLTFlg
	''' picks which value is passed to subiCTNINC: 1 uses CC, 3 uses TT, 4 uses the local r and 2
	''' uses none. The ByRef outputs let the caller read back the last values set, along with JJ and
	''' SS.
	''' </summary>
	Private Sub subiCTNSet(ByRef inTCR As 定義.tblINDH, ByRef inTCR2 As 定義.tblINDH2, ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, ByRef SS As Integer)

		Dim i As Integer
		Dim j As Integer
		Dim L As Integer
		'追加
		Dim r As Integer
		Dim s As Integer

		Dim iMax As Integer

		s = 1
		' r starts from the incoming TT and is only advanced in case 4, separately from TT.
		r = TT
		iMax = inTCR.intNum(0)
		' intNum(0) holds the entry count and entries sit at 1..iMax. They are walked from last to
		' first, so the ByRef outputs end up holding the values of entry 1.
		For i = iMax To 1 Step -1

			' An intHOPT below 29 means a single lesson read from JUGYO. Anything else is a
			' selection group in Sentaku.
			If inTCR2.intHOPT(i) < 29 Then
				' JJ is the JUGYO index for this entry. Setting SS to 0 marks it as a plain
				' lesson, not a group.
				JJ = inTCR.intNum(i)
				CC = 定義.JUGYO(JJ).CRLT.intC
				RR = 定義.JUGYO(JJ).CRLT.intR
				LL = 定義.JUGYO(JJ).CRLT.intL
				TT = 定義.JUGYO(JJ).CRLT.intT
				SS = 0
				Select Case iCRLTFlg
					Case 1
						subiCTNINC(CC)
						j = CC
					Case 2
						'無し
					Case 3
						subiCTNINC(TT)
						j = TT
					Case 4
						' Case 4 works on r instead of TT, and s takes that room's row span.
						subiCTNINC(r)
						' The room entry spans vRoomNo(2, r) rows. For example, r = 5 with a span
						' of 3 gives j = 7.
						j = r + vRoomNo(2, r) - 1
						s = vRoomNo(2, r)
				End Select
			Else
				' Here SS is the Sentaku index, and JJ is zeroed for each matching row, so a group
				' entry leaves JJ = 0.
				SS = inTCR.intNum(i)
				' Rows are visited from intCRLTMAX down to 1, so each output ends up holding the
				' value from the lowest-numbered matching row.
				For L = 定義.Sentaku(SS).intCRLTMAX To 1 Step -1

					' A CRLT row of the group counts only if its jFlg has "○" at position
					' intKnum(i).
					If Mid(New String(定義.Sentaku(SS).CRLT(L).jFlg), inTCR.intKnum(i), 1) = "○" Then
						JJ = 0
						Select Case iCRLTFlg
							Case 1
								' Case 1 takes C, R and L from the row but keeps TT. That lets the
								' TT comparison below test the row against the carried-in value.
								CC = 定義.Sentaku(SS).CRLT(L).intC
								RR = 定義.Sentaku(SS).CRLT(L).intR
								LL = 定義.Sentaku(SS).CRLT(L).intL
								JJ = 0
								subiCTNINC(CC)
								' TT here still holds the caller's value or the one from the
								' previous entry.
								If TT = 定義.Sentaku(SS).CRLT(L).intT Then j = CC
							Case 2
								'無し
							Case 3, 4
								' Cases 3 and 4 both take R, L and T but keep CC. Case 4 gets no
								' room-span handling here, unlike the single-lesson branch.
								RR = 定義.Sentaku(SS).CRLT(L).intR
								LL = 定義.Sentaku(SS).CRLT(L).intL
								TT = 定義.Sentaku(SS).CRLT(L).intT
								JJ = 0
								subiCTNINC(TT)
								If CC = 定義.Sentaku(SS).CRLT(L).intC Then j = TT
						End Select
					End If
				Next L
			End If
		Next i

	End Sub

	''' <summary>
	''' Builds the ordered list of day/hour slots whose iNM count is positive and stores it in
	''' AIgogo.
	''' </summary>
	Public Sub sNarabiSET()

		Dim i, j, Cnt As Integer

		' Index 0 is unused and Cnt starts at 1, so at most 225 slots with iNM > 0 fit. For
		' example, 6 days × 8 hours needs 48.
		ReDim AIgogo.intNarabiD(225)
		ReDim AIgogo.intNarabiH(225)

		' ReDim without Preserve has already cleared both arrays, and Cnt restarts at 0. Each call
		' therefore rebuilds the list from scratch.
		Cnt = 0
		' The list is in day-major order. If only day 1 hour 2 and day 2 hour 1 are active, then
		' Narabi = 2, D = (1, 2) and H = (2, 1).
		For i = 1 To 定義.gintDay
			For j = 1 To 定義.gintHour
				If 定義.gintKihon.iNM(i, j) > 0 Then
					Cnt = Cnt + 1
					AIgogo.intNarabiD(Cnt) = i
					AIgogo.intNarabiH(Cnt) = j
				End If
			Next j
		Next i
		AIgogo.Narabi = Cnt
	End Sub

	''' <summary>
	''' Redraws the grid after a horizontal scroll. Hbar.Value becomes Xstart, then every cell from
	''' column 1 is passed to Disp1. All cells share one Graphics over Pic1.Image.
	''' </summary>
	Private Sub subXDisp()

		Xstart = Hbar.Value
		' Graphics.FromImage needs an image, so a blank one is made first.
		If Pic1.Image Is Nothing Then
			FandS.ClsP(Pic1)
		End If
		Dim i, j As Integer
		Dim clsEx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Pic1.Image)

		' Input is blocked while every cell is redrawn.
		Me.Enabled = False

		' This starts at column 1, so column 0 is left as drawn. subYDisp starts at 0.
		For i = 1 To XMAX
			For j = 0 To YMAX
				Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), clsEx)
			Next j
		Next i
		' The Graphics is released before the form is re-enabled. It must not outlive this pass,
		' because ClsP may replace Pic1.Image later.
		clsEx.Dispose()
		Pic1.Visible = True
		Me.Enabled = True

	End Sub

	''' <summary>
	''' This is the vertical-scroll counterpart. It stores Vbar.Value in Ystart and then redraws
	''' every cell, including column 0.
	''' </summary>
	Private Sub subYDisp()

		Ystart = Vbar.Value
		If Pic1.Image Is Nothing Then FandS.ClsP(Pic1)
		Dim i, j As Integer
		Dim clsEx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Pic1.Image)

		Me.Enabled = False

		For i = 0 To XMAX
			For j = 0 To YMAX
				Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), clsEx)

			Next j
		Next i
		clsEx.Dispose()
		Me.Enabled = True
		Pic1.Visible = True
	End Sub


	'**********************


	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
		Dim Index As Integer

		'色の選択
		'1で表示
		'0で非表示

		Dim s As String
		'簡易判定の設定
		If sFin = False Then
			Return
		End If
		' Tags 0 to 3 come from the designer. Tag 3 sits above tag 2 on screen, so screen order
		' does not follow index order.
		Index = CInt(eventSender.Tag)

		s = Trim(CStr(Index))
		' Checked counts 1 and Unchecked 0, so this is the number of items shown, from 0 to 4.
		iLcnt = Check1(0).CheckState + Check1(1).CheckState + Check1(2).CheckState + Check1(3).CheckState
		If iLcnt = 0 Then
			MsgBox("どれかひとつにチェックをつける必要があります", MsgBoxStyle.Information, "表示項目の選択")
			' Setting it back raises this handler again for the same box.
			Check1(Index).CheckState = System.Windows.Forms.CheckState.Checked
		End If
		' The key joins "Chk1" and the tag, so tag 2 is stored as "Chk12".
		SaveSetting("nordaLixT", "v3SIZE" & sAA, "Chk1" & s, Check1(Index).CheckState)
		' This calls the resize handler directly; the form size does not have to change.
		frmTenav3_Resize(Me, New System.EventArgs())

		' DoEvents lets the redraw triggered by the resize handler paint before the handler
		' returns.
		System.Windows.Forms.Application.DoEvents()
	End Sub


	Private Sub Check1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)

		' Dropping here clears sCC and sTT.
		TeDDS.sCC = 0
		TeDDS.sTT = 0
		System.Windows.Forms.Application.DoEvents()

	End Sub


	''' <summary>
	''' While something is dragged over a box, Pic1DGI is set to PictIcnMou.
	''' </summary>
	Private Sub Check1_DragOver(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)

		Pic1DGI = 定義.PictIcnMou
	End Sub


	Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Check1_0.KeyPress, _Check1_1.KeyPress, _Check1_2.KeyPress, _Check1_3.KeyPress
		Dim vbKeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = CInt(eventSender.Tag)

		' Escape raises the cancel flag only while gintDAME is 1.
		If vbKeyAscii = 27 And 定義.gintDAME = 1 Then 定義.gintCHUDAN = 1

		' The character is written back unchanged. In effect, only a key code of 0 changes how the
		' key is handled.
		eventArgs.KeyChar = Chr(vbKeyAscii)
		' A key code of 0 is swallowed.
		If vbKeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Index is read from the tag, but closing does not depend on it.
	''' </summary>
	Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click
		Dim Index As Integer = CInt(eventSender.Tag)
		' Any error while closing is ignored.
		On Error Resume Next
		Me.Close()

	End Sub

	''' <summary>
	''' This is the same reset of sCC and sTT as Check1_DragDrop.
	''' </summary>
	Private Sub Com1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)

		TeDDS.sCC = 0
		TeDDS.sTT = 0
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' This is the same Escape and zero-key handling as the Check1 boxes.
	''' </summary>
	Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress
		Dim vbKeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = CInt(eventSender.Tag)

		If vbKeyAscii = 27 And 定義.gintDAME = 1 Then 定義.gintCHUDAN = 1

		eventArgs.KeyChar = Chr(vbKeyAscii)
		If vbKeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' This also clears sCC and sTT and then yields with DoEvents.
	''' </summary>
	Private Sub Command1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)

		TeDDS.sCC = 0
		TeDDS.sTT = 0
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' It has no Handles clause, so it runs only if attached elsewhere. Its Escape and zero-key
	''' handling matches Com1_KeyPress.
	''' </summary>
	Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

		Dim vbKeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = CInt(eventSender.Tag)

		If vbKeyAscii = 27 And 定義.gintDAME = 1 Then 定義.gintCHUDAN = 1

		eventArgs.KeyChar = Chr(vbKeyAscii)
		If vbKeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
End Class
