<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionV
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Picture3_0 As System.Windows.Forms.Panel
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents TextSavePath As System.Windows.Forms.TextBox
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents CheckGuideB As System.Windows.Forms.CheckBox
	Public WithEvents CheckGuide As System.Windows.Forms.CheckBox
	Public WithEvents CheckAutoNum As System.Windows.Forms.CheckBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents CheckTenAll As System.Windows.Forms.CheckBox
	Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
	Public WithEvents CheckSINTYOK As System.Windows.Forms.CheckBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents CheckLCNT As System.Windows.Forms.CheckBox
	Public WithEvents _Option3_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Option3_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option3_1 As System.Windows.Forms.RadioButton
	Public WithEvents CheckSSName As System.Windows.Forms.CheckBox
	Public WithEvents CheckDBL As System.Windows.Forms.CheckBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents CheckRY As System.Windows.Forms.CheckBox
	Public WithEvents CheckItteVA As System.Windows.Forms.CheckBox
	Public WithEvents CheckItteV As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents CheckColor As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Public WithEvents CheckTEIANV As System.Windows.Forms.CheckBox
	Public WithEvents CheckRENDO As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Picture3_2 As System.Windows.Forms.Panel
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Picture3_3 As System.Windows.Forms.Panel
	'メモ : 次のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptionV))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button
        Me.TextSavePath = New System.Windows.Forms.TextBox
        Me.CheckGuideB = New System.Windows.Forms.CheckBox
        Me.CheckGuide = New System.Windows.Forms.CheckBox
        Me.CheckAutoNum = New System.Windows.Forms.CheckBox
        Me.CheckTenAll = New System.Windows.Forms.CheckBox
        Me.CheckSINTYOK = New System.Windows.Forms.CheckBox
        Me.CheckLCNT = New System.Windows.Forms.CheckBox
        Me.CheckSSName = New System.Windows.Forms.CheckBox
        Me.CheckDBL = New System.Windows.Forms.CheckBox
        Me.CheckRY = New System.Windows.Forms.CheckBox
        Me.CheckItteVA = New System.Windows.Forms.CheckBox
        Me.CheckItteV = New System.Windows.Forms.CheckBox
        Me.CheckColor = New System.Windows.Forms.CheckBox
        Me.CheckTEIANV = New System.Windows.Forms.CheckBox
        Me.CheckRENDO = New System.Windows.Forms.CheckBox
        Me._Picture3_0 = New System.Windows.Forms.Panel
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._Option2_0 = New System.Windows.Forms.RadioButton
        Me._Option2_1 = New System.Windows.Forms.RadioButton
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._Option3_3 = New System.Windows.Forms.RadioButton
        Me._Option3_2 = New System.Windows.Forms.RadioButton
        Me._Option3_1 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._Check1_3 = New System.Windows.Forms.CheckBox
        Me._Check1_2 = New System.Windows.Forms.CheckBox
        Me._Check1_1 = New System.Windows.Forms.CheckBox
        Me._Check1_0 = New System.Windows.Forms.CheckBox
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me._Picture3_2 = New System.Windows.Forms.Panel
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Picture3_3 = New System.Windows.Forms.Panel
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Picture3_0.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._Picture3_2.SuspendLayout()
        Me._Picture3_3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(264, 11)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(49, 20)
        Me.Command2.TabIndex = 39
        Me.Command2.Text = "参照"
        Me.ToolTip1.SetToolTip(Me.Command2, "バックアップ先のファイルを指定します。書き込み権限のあるフォルダを指定します")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'TextSavePath
        '
        Me.TextSavePath.AcceptsReturn = True
        Me.TextSavePath.BackColor = System.Drawing.SystemColors.Window
        Me.TextSavePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSavePath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextSavePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextSavePath.Location = New System.Drawing.Point(8, 11)
        Me.TextSavePath.MaxLength = 0
        Me.TextSavePath.Name = "TextSavePath"
        Me.TextSavePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSavePath.Size = New System.Drawing.Size(249, 19)
        Me.TextSavePath.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TextSavePath, "自動バックアップが有効な場合このファイルにバックアップを作成します")
        '
        'CheckGuideB
        '
        Me.CheckGuideB.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGuideB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGuideB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckGuideB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGuideB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGuideB.Location = New System.Drawing.Point(8, 50)
        Me.CheckGuideB.Name = "CheckGuideB"
        Me.CheckGuideB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGuideB.Size = New System.Drawing.Size(273, 15)
        Me.CheckGuideB.TabIndex = 34
        Me.CheckGuideB.Text = "初心者用ガイドメッセージを表示する"
        Me.ToolTip1.SetToolTip(Me.CheckGuideB, "チェックがあると、ウインドウを最初に開いたときに初心者用ガイドメッセージを表示します")
        Me.CheckGuideB.UseVisualStyleBackColor = False
        '
        'CheckGuide
        '
        Me.CheckGuide.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGuide.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckGuide.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGuide.Location = New System.Drawing.Point(8, 32)
        Me.CheckGuide.Name = "CheckGuide"
        Me.CheckGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGuide.Size = New System.Drawing.Size(273, 15)
        Me.CheckGuide.TabIndex = 33
        Me.CheckGuide.Text = "ガイドメッセージを表示しない"
        Me.ToolTip1.SetToolTip(Me.CheckGuide, "チェックがあると、ガイド用のメッセージを表示しません")
        Me.CheckGuide.UseVisualStyleBackColor = False
        '
        'CheckAutoNum
        '
        Me.CheckAutoNum.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAutoNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAutoNum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckAutoNum.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckAutoNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAutoNum.Location = New System.Drawing.Point(8, 16)
        Me.CheckAutoNum.Name = "CheckAutoNum"
        Me.CheckAutoNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAutoNum.Size = New System.Drawing.Size(273, 15)
        Me.CheckAutoNum.TabIndex = 32
        Me.CheckAutoNum.Text = "登録時に選択授業名に番号などを自動付加しない"
        Me.ToolTip1.SetToolTip(Me.CheckAutoNum, "選択・合同・展開・ＴＴ授業の自動登録時に選択授業名に番号を自動付加しません")
        Me.CheckAutoNum.UseVisualStyleBackColor = False
        '
        'CheckTenAll
        '
        Me.CheckTenAll.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTenAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTenAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckTenAll.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTenAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTenAll.Location = New System.Drawing.Point(8, 48)
        Me.CheckTenAll.Name = "CheckTenAll"
        Me.CheckTenAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTenAll.Size = New System.Drawing.Size(209, 15)
        Me.CheckTenAll.TabIndex = 25
        Me.CheckTenAll.Text = "オープン時にAI一覧表示を開く"
        Me.ToolTip1.SetToolTip(Me.CheckTenAll, "チェックがあると、新たに時間割ファイルを開いた際にＡＩ一覧表示ウインドウを開きます")
        Me.CheckTenAll.UseVisualStyleBackColor = False
        '
        'CheckSINTYOK
        '
        Me.CheckSINTYOK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSINTYOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSINTYOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckSINTYOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSINTYOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSINTYOK.Location = New System.Drawing.Point(8, 16)
        Me.CheckSINTYOK.Name = "CheckSINTYOK"
        Me.CheckSINTYOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSINTYOK.Size = New System.Drawing.Size(241, 15)
        Me.CheckSINTYOK.TabIndex = 22
        Me.CheckSINTYOK.Text = "作成中に一覧表示をリアルタイム表示する"
        Me.ToolTip1.SetToolTip(Me.CheckSINTYOK, "時間割作成の自動処理中に途中経過をビジュアルに表示します")
        Me.CheckSINTYOK.UseVisualStyleBackColor = False
        '
        'CheckLCNT
        '
        Me.CheckLCNT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckLCNT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckLCNT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckLCNT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckLCNT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckLCNT.Location = New System.Drawing.Point(8, 16)
        Me.CheckLCNT.Name = "CheckLCNT"
        Me.CheckLCNT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckLCNT.Size = New System.Drawing.Size(289, 15)
        Me.CheckLCNT.TabIndex = 31
        Me.CheckLCNT.Text = "授業にカウントしない科目の時間を先生の合計に含めない"
        Me.ToolTip1.SetToolTip(Me.CheckLCNT, "合計時間の表示・印刷に、科目の詳細設定で授業としてカウントしない指定の科目の時間数を含めません")
        Me.CheckLCNT.UseVisualStyleBackColor = False
        '
        'CheckSSName
        '
        Me.CheckSSName.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSSName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSSName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckSSName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSSName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSSName.Location = New System.Drawing.Point(8, 51)
        Me.CheckSSName.Name = "CheckSSName"
        Me.CheckSSName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSSName.Size = New System.Drawing.Size(289, 15)
        Me.CheckSSName.TabIndex = 27
        Me.CheckSSName.Text = "選択授業の科目欄の表示内容を以下に変更"
        Me.ToolTip1.SetToolTip(Me.CheckSSName, "選択合同展開ＴＴ授業の科目名の表示で下の指定されたを項目を使用します")
        Me.CheckSSName.UseVisualStyleBackColor = False
        '
        'CheckDBL
        '
        Me.CheckDBL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDBL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDBL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckDBL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDBL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDBL.Location = New System.Drawing.Point(8, 33)
        Me.CheckDBL.Name = "CheckDBL"
        Me.CheckDBL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDBL.Size = New System.Drawing.Size(225, 15)
        Me.CheckDBL.TabIndex = 26
        Me.CheckDBL.Text = "複数配置・重複配置の状況を表示する"
        Me.ToolTip1.SetToolTip(Me.CheckDBL, "複数の駒が配置されている時間に黒枠を右下に表示して重複配置を示し、配置数の数値を表示します")
        Me.CheckDBL.UseVisualStyleBackColor = False
        '
        'CheckRY
        '
        Me.CheckRY.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRY.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRY.Location = New System.Drawing.Point(8, 52)
        Me.CheckRY.Name = "CheckRY"
        Me.CheckRY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRY.Size = New System.Drawing.Size(193, 15)
        Me.CheckRY.TabIndex = 18
        Me.CheckRY.Text = "赤枠と黄枠を表示しない"
        Me.ToolTip1.SetToolTip(Me.CheckRY, "オプションを満足しない赤枠や、バランスの悪い黄枠の表示を指定します")
        Me.CheckRY.UseVisualStyleBackColor = False
        '
        'CheckItteVA
        '
        Me.CheckItteVA.BackColor = System.Drawing.SystemColors.Control
        Me.CheckItteVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckItteVA.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckItteVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckItteVA.Location = New System.Drawing.Point(8, 16)
        Me.CheckItteVA.Name = "CheckItteVA"
        Me.CheckItteVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckItteVA.Size = New System.Drawing.Size(193, 15)
        Me.CheckItteVA.TabIndex = 17
        Me.CheckItteVA.Text = "記憶している変更を青枠で表示する"
        Me.ToolTip1.SetToolTip(Me.CheckItteVA, "表示する際に変更のあった駒を青枠で囲って表示します")
        Me.CheckItteVA.UseVisualStyleBackColor = False
        '
        'CheckItteV
        '
        Me.CheckItteV.BackColor = System.Drawing.SystemColors.Control
        Me.CheckItteV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckItteV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckItteV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckItteV.Location = New System.Drawing.Point(24, 34)
        Me.CheckItteV.Name = "CheckItteV"
        Me.CheckItteV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckItteV.Size = New System.Drawing.Size(233, 15)
        Me.CheckItteV.TabIndex = 16
        Me.CheckItteV.Text = "直前の一手の変更だけ青枠で表示する"
        Me.ToolTip1.SetToolTip(Me.CheckItteV, "変更のあった駒のうち直前の一手だけを青枠で囲みます")
        Me.CheckItteV.UseVisualStyleBackColor = False
        '
        'CheckColor
        '
        Me.CheckColor.BackColor = System.Drawing.SystemColors.Control
        Me.CheckColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckColor.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckColor.Location = New System.Drawing.Point(8, 72)
        Me.CheckColor.Name = "CheckColor"
        Me.CheckColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckColor.Size = New System.Drawing.Size(225, 15)
        Me.CheckColor.TabIndex = 14
        Me.CheckColor.Text = "提案の文字表示でカラーを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckColor, "提案表示の文字表示部分に指定されたカラー表示をします")
        Me.CheckColor.UseVisualStyleBackColor = False
        '
        'CheckTEIANV
        '
        Me.CheckTEIANV.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTEIANV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTEIANV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckTEIANV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTEIANV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTEIANV.Location = New System.Drawing.Point(8, 36)
        Me.CheckTEIANV.Name = "CheckTEIANV"
        Me.CheckTEIANV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTEIANV.Size = New System.Drawing.Size(225, 15)
        Me.CheckTEIANV.TabIndex = 9
        Me.CheckTEIANV.Text = "提案内容と関連情報のグラフィック表示"
        Me.ToolTip1.SetToolTip(Me.CheckTEIANV, "提案内容をタイル表示と矢印でわかりやすく表示します")
        Me.CheckTEIANV.UseVisualStyleBackColor = False
        '
        'CheckRENDO
        '
        Me.CheckRENDO.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRENDO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRENDO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckRENDO.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRENDO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRENDO.Location = New System.Drawing.Point(8, 16)
        Me.CheckRENDO.Name = "CheckRENDO"
        Me.CheckRENDO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRENDO.Size = New System.Drawing.Size(121, 15)
        Me.CheckRENDO.TabIndex = 8
        Me.CheckRENDO.Text = "詳細表示の連動"
        Me.ToolTip1.SetToolTip(Me.CheckRENDO, "ダブルクリックなどで詳細表示を連動して開く機能が有効になります")
        Me.CheckRENDO.UseVisualStyleBackColor = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_0.Controls.Add(Me._Label1_1)
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_0.Location = New System.Drawing.Point(8, 507)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(121, 25)
        Me._Picture3_0.TabIndex = 36
        Me._Picture3_0.TabStop = True
        Me._Picture3_0.Tag = 0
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
        Me._Label1_1.Size = New System.Drawing.Size(91, 12)
        Me._Label1_1.TabIndex = 37
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "自動バックアップ先"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Controls.Add(Me.TextSavePath)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 531)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(321, 35)
        Me.Frame6.TabIndex = 35
        Me.Frame6.TabStop = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.CheckGuideB)
        Me.Frame5.Controls.Add(Me.CheckGuide)
        Me.Frame5.Controls.Add(Me.CheckAutoNum)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 430)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(321, 73)
        Me.Frame5.TabIndex = 21
        Me.Frame5.TabStop = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.CheckTenAll)
        Me.Frame4.Controls.Add(Me._Option2_0)
        Me.Frame4.Controls.Add(Me._Option2_1)
        Me.Frame4.Controls.Add(Me.CheckSINTYOK)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 327)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(321, 73)
        Me.Frame4.TabIndex = 20
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "AI一覧の自動表示 "
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_0.Location = New System.Drawing.Point(24, 33)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(89, 14)
        Me._Option2_0.TabIndex = 24
        Me._Option2_0.TabStop = True
        Me._Option2_0.Tag = 0
        Me._Option2_0.Text = "先生一覧"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(120, 33)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(89, 14)
        Me._Option2_1.TabIndex = 23
        Me._Option2_1.TabStop = True
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "クラス一覧"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.CheckLCNT)
        Me.Frame3.Controls.Add(Me._Option3_3)
        Me.Frame3.Controls.Add(Me._Option3_2)
        Me.Frame3.Controls.Add(Me._Option3_1)
        Me.Frame3.Controls.Add(Me.CheckSSName)
        Me.Frame3.Controls.Add(Me.CheckDBL)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 234)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(321, 89)
        Me.Frame3.TabIndex = 19
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "文字などの表示 "
        '
        '_Option3_3
        '
        Me._Option3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_3.Location = New System.Drawing.Point(188, 67)
        Me._Option3_3.Name = "_Option3_3"
        Me._Option3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_3.Size = New System.Drawing.Size(78, 14)
        Me._Option3_3.TabIndex = 30
        Me._Option3_3.TabStop = True
        Me._Option3_3.Tag = 3
        Me._Option3_3.Text = "科目の略称２"
        Me._Option3_3.UseVisualStyleBackColor = False
        '
        '_Option3_2
        '
        Me._Option3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_2.Location = New System.Drawing.Point(104, 67)
        Me._Option3_2.Name = "_Option3_2"
        Me._Option3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_2.Size = New System.Drawing.Size(78, 14)
        Me._Option3_2.TabIndex = 29
        Me._Option3_2.TabStop = True
        Me._Option3_2.Tag = 2
        Me._Option3_2.Text = "科目の略称1"
        Me._Option3_2.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Checked = True
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_1.Location = New System.Drawing.Point(24, 67)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(73, 14)
        Me._Option3_1.TabIndex = 28
        Me._Option3_1.TabStop = True
        Me._Option3_1.Tag = 1
        Me._Option3_1.Text = "科目の名称"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.CheckRY)
        Me.Frame2.Controls.Add(Me.CheckItteVA)
        Me.Frame2.Controls.Add(Me.CheckItteV)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 159)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(321, 72)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "駒枠による表示 "
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.CheckColor)
        Me.Frame1.Controls.Add(Me._Check1_3)
        Me.Frame1.Controls.Add(Me._Check1_2)
        Me.Frame1.Controls.Add(Me._Check1_1)
        Me.Frame1.Controls.Add(Me._Check1_0)
        Me.Frame1.Controls.Add(Me.CheckTEIANV)
        Me.Frame1.Controls.Add(Me.CheckRENDO)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 63)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(321, 93)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "提案表示・詳細表示 "
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(205, 53)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(57, 15)
        Me._Check1_3.TabIndex = 13
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "科目"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(144, 53)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(57, 15)
        Me._Check1_2.TabIndex = 12
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "教室"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(80, 53)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(65, 15)
        Me._Check1_1.TabIndex = 11
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "クラス"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(24, 53)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(57, 15)
        Me._Check1_0.TabIndex = 10
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "先生"
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(4, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(140, 25)
        Me.Command5.TabIndex = 6
        Me.Command5.Text = "駒入れ･手直しｵﾌﾟｼｮﾝを開く"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(272, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(59, 25)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(147, 4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(124, 25)
        Me.Command3.TabIndex = 1
        Me.Command3.Text = "ｽｸｰﾙパックｵﾌﾟｼｮﾝを開く"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command3.Visible = False
        '
        '_Picture3_2
        '
        Me._Picture3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_2.Controls.Add(Me._Label1_2)
        Me._Picture3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_2.Location = New System.Drawing.Point(8, 406)
        Me._Picture3_2.Name = "_Picture3_2"
        Me._Picture3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_2.Size = New System.Drawing.Size(121, 28)
        Me._Picture3_2.TabIndex = 2
        Me._Picture3_2.TabStop = True
        Me._Picture3_2.Tag = 2
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(10, 8)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(89, 12)
        Me._Label1_2.TabIndex = 3
        Me._Label1_2.Tag = 2
        Me._Label1_2.Text = "その他のオプション"
        '
        '_Picture3_3
        '
        Me._Picture3_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Picture3_3.Controls.Add(Me._Label1_3)
        Me._Picture3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_3.Location = New System.Drawing.Point(8, 32)
        Me._Picture3_3.Name = "_Picture3_3"
        Me._Picture3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_3.Size = New System.Drawing.Size(97, 25)
        Me._Picture3_3.TabIndex = 4
        Me._Picture3_3.TabStop = True
        Me._Picture3_3.Tag = 3
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(10, 7)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(72, 12)
        Me._Label1_3.TabIndex = 5
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "表示オプション"
        '
        'frmOptionV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 584)
        Me.Controls.Add(Me._Picture3_0)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me._Picture3_2)
        Me.Controls.Add(Me._Picture3_3)
        Me.Controls.Add(Me.Frame5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmOptionV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "オプション(表示他)"
        Me._Picture3_0.ResumeLayout(False)
        Me._Picture3_0.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me._Picture3_2.ResumeLayout(False)
        Me._Picture3_2.PerformLayout()
        Me._Picture3_3.ResumeLayout(False)
        Me._Picture3_3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
