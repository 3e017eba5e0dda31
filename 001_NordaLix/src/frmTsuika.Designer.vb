<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTsuika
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

    'Visual Basic フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTsuika))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CancelB = New System.Windows.Forms.Button()
        Me.BtnReLoad = New System.Windows.Forms.Button()
        Me.BtnAllClear = New System.Windows.Forms.Button()
        Me.ChkCurrent = New System.Windows.Forms.CheckBox()
        Me.BtnReplace = New System.Windows.Forms.Button()
        Me.gyoTsuika = New System.Windows.Forms.Button()
        Me.setTabs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DGVclass = New NordaLix.DBDataGridView()
        Me.cComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DGVroom = New NordaLix.DBDataGridView()
        Me.rComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RintLen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invisible = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tantoh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DGVLesson = New NordaLix.DBDataGridView()
        Me.LComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.LRoom = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.opt1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.opt2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.opt3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.opt4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DGVteach = New NordaLix.DBDataGridView()
        Me.TFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TKyouka = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TTan = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Tkoumu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TJou = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TRenzoku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TKyukei = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TNCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TNW = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComClose = New System.Windows.Forms.Button()
        Me.setTabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DGVclass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGVroom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DGVLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.DGVteach, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'CancelB
        '
        Me.CancelB.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelB.Location = New System.Drawing.Point(3, 65)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(139, 23)
        Me.CancelB.TabIndex = 14
        Me.CancelB.Text = "キャンセル"
        Me.CancelB.UseVisualStyleBackColor = True
        '
        'BtnReLoad
        '
        Me.BtnReLoad.Location = New System.Drawing.Point(145, 62)
        Me.BtnReLoad.Name = "BtnReLoad"
        Me.BtnReLoad.Size = New System.Drawing.Size(149, 26)
        Me.BtnReLoad.TabIndex = 13
        Me.BtnReLoad.Text = "既存の設定の再読み込み"
        Me.BtnReLoad.UseVisualStyleBackColor = True
        '
        'BtnAllClear
        '
        Me.BtnAllClear.Location = New System.Drawing.Point(145, 24)
        Me.BtnAllClear.Name = "BtnAllClear"
        Me.BtnAllClear.Size = New System.Drawing.Size(149, 35)
        Me.BtnAllClear.TabIndex = 10
        Me.BtnAllClear.Text = "表示中の表を全消去"
        Me.BtnAllClear.UseVisualStyleBackColor = True
        '
        'ChkCurrent
        '
        Me.ChkCurrent.AutoSize = True
        Me.ChkCurrent.Location = New System.Drawing.Point(3, 5)
        Me.ChkCurrent.Name = "ChkCurrent"
        Me.ChkCurrent.Size = New System.Drawing.Size(140, 16)
        Me.ChkCurrent.TabIndex = 9
        Me.ChkCurrent.Text = "クラスのタブのみ適用する"
        Me.ChkCurrent.UseVisualStyleBackColor = True
        '
        'BtnReplace
        '
        Me.BtnReplace.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnReplace.Location = New System.Drawing.Point(3, 24)
        Me.BtnReplace.Name = "BtnReplace"
        Me.BtnReplace.Size = New System.Drawing.Size(139, 41)
        Me.BtnReplace.TabIndex = 7
        Me.BtnReplace.Text = "適　用"
        Me.BtnReplace.UseVisualStyleBackColor = True
        '
        'gyoTsuika
        '
        Me.gyoTsuika.Location = New System.Drawing.Point(360, 64)
        Me.gyoTsuika.Name = "gyoTsuika"
        Me.gyoTsuika.Size = New System.Drawing.Size(149, 23)
        Me.gyoTsuika.TabIndex = 5
        Me.gyoTsuika.Text = "表示中の表に行を追加"
        Me.gyoTsuika.UseVisualStyleBackColor = True
        '
        'setTabs
        '
        Me.setTabs.Controls.Add(Me.TabPage1)
        Me.setTabs.Controls.Add(Me.TabPage2)
        Me.setTabs.Controls.Add(Me.TabPage3)
        Me.setTabs.Controls.Add(Me.TabPage4)
        Me.setTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.setTabs.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.setTabs.Location = New System.Drawing.Point(3, 94)
        Me.setTabs.Name = "setTabs"
        Me.setTabs.SelectedIndex = 0
        Me.setTabs.Size = New System.Drawing.Size(899, 456)
        Me.setTabs.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DGVclass)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(891, 430)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "クラス"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DGVclass
        '
        Me.DGVclass.AllowUserToResizeRows = False
        Me.DGVclass.CausedByMouse = False
        Me.DGVclass.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVclass.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cComm, Me.CFull, Me.cRyaku1, Me.cRyaku2, Me.cGaku})
        Me.DGVclass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVclass.IsReadOnly = False
        Me.DGVclass.Location = New System.Drawing.Point(3, 3)
        Me.DGVclass.Name = "DGVclass"
        Me.DGVclass.Pasting = False
        Me.DGVclass.RowHeadersVisible = False
        Me.DGVclass.RowTemplate.Height = 21
        Me.DGVclass.Size = New System.Drawing.Size(885, 424)
        Me.DGVclass.StartingIndex = 0
        Me.DGVclass.TabIndex = 0
        '
        'cComm
        '
        Me.cComm.HeaderText = "科・コメント"
        Me.cComm.Name = "cComm"
        Me.cComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CFull
        '
        Me.CFull.HeaderText = "フルネーム"
        Me.CFull.Name = "CFull"
        Me.CFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cRyaku1
        '
        Me.cRyaku1.HeaderText = "略称１"
        Me.cRyaku1.Name = "cRyaku1"
        Me.cRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cRyaku2
        '
        Me.cRyaku2.HeaderText = "略称２"
        Me.cRyaku2.Name = "cRyaku2"
        Me.cRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cGaku
        '
        Me.cGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.cGaku.DisplayStyleForCurrentCellOnly = True
        Me.cGaku.HeaderText = "学年"
        Me.cGaku.Name = "cGaku"
        Me.cGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGVroom)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(891, 430)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "教室"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DGVroom
        '
        Me.DGVroom.AllowUserToResizeRows = False
        Me.DGVroom.CausedByMouse = False
        Me.DGVroom.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVroom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.rComm, Me.rFull, Me.rRyaku1, Me.rRyaku2, Me.rGaku, Me.RintLen, Me.invisible, Me.Tantoh})
        Me.DGVroom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVroom.IsReadOnly = False
        Me.DGVroom.Location = New System.Drawing.Point(3, 3)
        Me.DGVroom.Name = "DGVroom"
        Me.DGVroom.Pasting = False
        Me.DGVroom.RowHeadersVisible = False
        Me.DGVroom.RowTemplate.Height = 21
        Me.DGVroom.Size = New System.Drawing.Size(885, 424)
        Me.DGVroom.StartingIndex = 0
        Me.DGVroom.TabIndex = 1
        '
        'rComm
        '
        Me.rComm.Frozen = True
        Me.rComm.HeaderText = "科・コメント"
        Me.rComm.Name = "rComm"
        Me.rComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rFull
        '
        Me.rFull.Frozen = True
        Me.rFull.HeaderText = "フルネーム"
        Me.rFull.Name = "rFull"
        Me.rFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rRyaku1
        '
        Me.rRyaku1.Frozen = True
        Me.rRyaku1.HeaderText = "略称１"
        Me.rRyaku1.Name = "rRyaku1"
        Me.rRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rRyaku2
        '
        Me.rRyaku2.Frozen = True
        Me.rRyaku2.HeaderText = "略称２"
        Me.rRyaku2.Name = "rRyaku2"
        Me.rRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rGaku
        '
        Me.rGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.rGaku.DisplayStyleForCurrentCellOnly = True
        Me.rGaku.Frozen = True
        Me.rGaku.HeaderText = "学年"
        Me.rGaku.Name = "rGaku"
        Me.rGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'RintLen
        '
        Me.RintLen.HeaderText = "同時収容数"
        Me.RintLen.Name = "RintLen"
        Me.RintLen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RintLen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'invisible
        '
        Me.invisible.HeaderText = "属性2"
        Me.invisible.Name = "invisible"
        Me.invisible.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.invisible.Visible = False
        Me.invisible.Width = 41
        '
        'Tantoh
        '
        Me.Tantoh.HeaderText = "担当者"
        Me.Tantoh.Name = "Tantoh"
        Me.Tantoh.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tantoh.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DGVLesson)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(891, 430)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "科目"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'DGVLesson
        '
        Me.DGVLesson.AllowUserToResizeRows = False
        Me.DGVLesson.CausedByMouse = False
        Me.DGVLesson.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVLesson.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LComm, Me.LFull, Me.LRyaku1, Me.LRyaku2, Me.LGaku, Me.LRoom, Me.opt1, Me.opt2, Me.opt3, Me.opt4})
        Me.DGVLesson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVLesson.IsReadOnly = False
        Me.DGVLesson.Location = New System.Drawing.Point(3, 3)
        Me.DGVLesson.Name = "DGVLesson"
        Me.DGVLesson.Pasting = False
        Me.DGVLesson.RowHeadersVisible = False
        Me.DGVLesson.RowTemplate.Height = 21
        Me.DGVLesson.Size = New System.Drawing.Size(885, 424)
        Me.DGVLesson.StartingIndex = 0
        Me.DGVLesson.TabIndex = 2
        '
        'LComm
        '
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LComm.DefaultCellStyle = DataGridViewCellStyle1
        Me.LComm.HeaderText = "科・コメント"
        Me.LComm.Name = "LComm"
        Me.LComm.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LComm.Width = 65
        '
        'LFull
        '
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LFull.DefaultCellStyle = DataGridViewCellStyle2
        Me.LFull.HeaderText = "フルネーム"
        Me.LFull.Name = "LFull"
        Me.LFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LRyaku1
        '
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRyaku1.DefaultCellStyle = DataGridViewCellStyle3
        Me.LRyaku1.HeaderText = "略称１"
        Me.LRyaku1.Name = "LRyaku1"
        Me.LRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LRyaku1.Width = 70
        '
        'LRyaku2
        '
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRyaku2.DefaultCellStyle = DataGridViewCellStyle4
        Me.LRyaku2.HeaderText = "略称２"
        Me.LRyaku2.Name = "LRyaku2"
        Me.LRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LRyaku2.Width = 65
        '
        'LGaku
        '
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LGaku.DefaultCellStyle = DataGridViewCellStyle5
        Me.LGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.LGaku.DisplayStyleForCurrentCellOnly = True
        Me.LGaku.HeaderText = "学年"
        Me.LGaku.Name = "LGaku"
        Me.LGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LGaku.Width = 60
        '
        'LRoom
        '
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRoom.DefaultCellStyle = DataGridViewCellStyle6
        Me.LRoom.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.LRoom.DisplayStyleForCurrentCellOnly = True
        Me.LRoom.HeaderText = "使用特別教室"
        Me.LRoom.Items.AddRange(New Object() {"　"})
        Me.LRoom.Name = "LRoom"
        Me.LRoom.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRoom.Width = 85
        '
        'opt1
        '
        Me.opt1.HeaderText = "授業としてカウントしない"
        Me.opt1.Name = "opt1"
        Me.opt1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.opt1.Width = 90
        '
        'opt2
        '
        Me.opt2.HeaderText = "２単位の時二日連続で配置しない"
        Me.opt2.Name = "opt2"
        Me.opt2.Width = 98
        '
        'opt3
        '
        Me.opt3.HeaderText = "２単位の時どちらか一つは午前に配置"
        Me.opt3.Name = "opt3"
        Me.opt3.Width = 90
        '
        'opt4
        '
        Me.opt4.HeaderText = "一日に２度授業しない指定でも一日に２時限まで配置"
        Me.opt4.Name = "opt4"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DGVteach)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(891, 430)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "先生"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DGVteach
        '
        Me.DGVteach.AllowUserToOrderColumns = True
        Me.DGVteach.AllowUserToResizeRows = False
        Me.DGVteach.CausedByMouse = False
        Me.DGVteach.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVteach.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TFull, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.TKyouka, Me.TGaku, Me.TTan, Me.Tkoumu, Me.TJou, Me.TRenzoku, Me.TKyukei, Me.TMemo, Me.TCountPD, Me.TNCount, Me.TNW})
        Me.DGVteach.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVteach.IsReadOnly = False
        Me.DGVteach.Location = New System.Drawing.Point(3, 3)
        Me.DGVteach.Name = "DGVteach"
        Me.DGVteach.Pasting = False
        Me.DGVteach.RowHeadersVisible = False
        Me.DGVteach.RowTemplate.Height = 21
        Me.DGVteach.Size = New System.Drawing.Size(885, 424)
        Me.DGVteach.StartingIndex = 0
        Me.DGVteach.TabIndex = 7
        '
        'TFull
        '
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TFull.DefaultCellStyle = DataGridViewCellStyle7
        Me.TFull.FillWeight = 63.22581!
        Me.TFull.HeaderText = "フルネーム"
        Me.TFull.Name = "TFull"
        Me.TFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TFull.Width = 80
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn13.FillWeight = 66.23147!
        Me.DataGridViewTextBoxColumn13.HeaderText = "略称１"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 65
        '
        'DataGridViewTextBoxColumn14
        '
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn14.FillWeight = 69.10138!
        Me.DataGridViewTextBoxColumn14.HeaderText = "略称２"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn14.Width = 65
        '
        'TKyouka
        '
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyouka.DefaultCellStyle = DataGridViewCellStyle10
        Me.TKyouka.FillWeight = 82.10479!
        Me.TKyouka.HeaderText = "教科"
        Me.TKyouka.Name = "TKyouka"
        Me.TKyouka.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyouka.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TKyouka.Width = 60
        '
        'TGaku
        '
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TGaku.DefaultCellStyle = DataGridViewCellStyle11
        Me.TGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.TGaku.DisplayStyleForCurrentCellOnly = True
        Me.TGaku.FillWeight = 103.0641!
        Me.TGaku.HeaderText = "学年"
        Me.TGaku.Items.AddRange(New Object() {"　"})
        Me.TGaku.Name = "TGaku"
        Me.TGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TGaku.Width = 60
        '
        'TTan
        '
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TTan.DefaultCellStyle = DataGridViewCellStyle12
        Me.TTan.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.[Nothing]
        Me.TTan.DisplayStyleForCurrentCellOnly = True
        Me.TTan.FillWeight = 104.7446!
        Me.TTan.HeaderText = "受持クラス"
        Me.TTan.Items.AddRange(New Object() {"　"})
        Me.TTan.Name = "TTan"
        Me.TTan.Width = 60
        '
        'Tkoumu
        '
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tkoumu.DefaultCellStyle = DataGridViewCellStyle13
        Me.Tkoumu.FillWeight = 87.23642!
        Me.Tkoumu.HeaderText = "校務"
        Me.Tkoumu.Name = "Tkoumu"
        Me.Tkoumu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tkoumu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tkoumu.Width = 60
        '
        'TJou
        '
        Me.TJou.FalseValue = "常勤"
        Me.TJou.FillWeight = 89.43221!
        Me.TJou.HeaderText = "非常勤"
        Me.TJou.Name = "TJou"
        Me.TJou.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TJou.TrueValue = "非常勤"
        Me.TJou.Width = 60
        '
        'TRenzoku
        '
        Me.TRenzoku.FillWeight = 91.51467!
        Me.TRenzoku.HeaderText = "連続可"
        Me.TRenzoku.Name = "TRenzoku"
        Me.TRenzoku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TRenzoku.Width = 60
        '
        'TKyukei
        '
        Me.TKyukei.FillWeight = 93.48964!
        Me.TKyukei.HeaderText = "休憩不要"
        Me.TKyukei.Name = "TKyukei"
        Me.TKyukei.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyukei.Width = 60
        '
        'TMemo
        '
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TMemo.DefaultCellStyle = DataGridViewCellStyle14
        Me.TMemo.FillWeight = 74.50207!
        Me.TMemo.HeaderText = "メモ"
        Me.TMemo.Name = "TMemo"
        Me.TMemo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TMemo.Width = 50
        '
        'TCountPD
        '
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD.DefaultCellStyle = DataGridViewCellStyle15
        Me.TCountPD.FillWeight = 156.5312!
        Me.TCountPD.HeaderText = "個別に一日の授業時間を制限する"
        Me.TCountPD.Name = "TCountPD"
        Me.TCountPD.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCountPD.ToolTipText = "数値を入力することで、個別に一日の授業時間を制限できます。0以下で無効にできます。"
        Me.TCountPD.Width = 60
        '
        'TNCount
        '
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TNCount.DefaultCellStyle = DataGridViewCellStyle16
        Me.TNCount.FillWeight = 151.3046!
        Me.TNCount.HeaderText = "個別に一日に最低空ける時間"
        Me.TNCount.Name = "TNCount"
        Me.TNCount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TNCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TNCount.ToolTipText = "数値を入力することで、一日の空き時間を個別に確保します。0以下で無効にできます。"
        Me.TNCount.Width = 60
        '
        'TNW
        '
        Me.TNW.FillWeight = 167.517!
        Me.TNW.HeaderText = "個別に一日に同じクラスで二度授業しない"
        Me.TNW.Name = "TNW"
        Me.TNW.ToolTipText = "チェックをつけると、個別に同じクラスでは授業を行わないようにします。"
        Me.TNW.Width = 60
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.setTabs, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(904, 553)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.ComClose)
        Me.Panel1.Controls.Add(Me.CancelB)
        Me.Panel1.Controls.Add(Me.BtnReplace)
        Me.Panel1.Controls.Add(Me.BtnReLoad)
        Me.Panel1.Controls.Add(Me.gyoTsuika)
        Me.Panel1.Controls.Add(Me.BtnAllClear)
        Me.Panel1.Controls.Add(Me.ChkCurrent)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(905, 91)
        Me.Panel1.TabIndex = 0
        '
        'ComClose
        '
        Me.ComClose.Location = New System.Drawing.Point(767, 24)
        Me.ComClose.Name = "ComClose"
        Me.ComClose.Size = New System.Drawing.Size(75, 64)
        Me.ComClose.TabIndex = 15
        Me.ComClose.Text = "閉じる"
        Me.ComClose.UseVisualStyleBackColor = True
        '
        'frmTsuika
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelB
        Me.ClientSize = New System.Drawing.Size(904, 553)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTsuika"
        Me.Text = "名称設定"
        Me.setTabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DGVclass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DGVroom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DGVLesson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DGVteach, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BtnReplace As System.Windows.Forms.Button
    Friend WithEvents gyoTsuika As System.Windows.Forms.Button
    Friend WithEvents setTabs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents DGVclass As NordaLix.DBDataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DGVroom As NordaLix.DBDataGridView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DGVLesson As NordaLix.DBDataGridView
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents DGVteach As NordaLix.DBDataGridView
    Friend WithEvents BtnAllClear As System.Windows.Forms.Button
    Friend WithEvents ChkCurrent As System.Windows.Forms.CheckBox
    Friend WithEvents BtnReLoad As System.Windows.Forms.Button
    Friend WithEvents CancelB As System.Windows.Forms.Button
    Friend WithEvents cComm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRyaku1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRyaku2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGaku As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents rComm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rRyaku1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rRyaku2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rGaku As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RintLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invisible As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tantoh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LComm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LRyaku1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LRyaku2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LGaku As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents LRoom As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents opt1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents opt2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents opt3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents opt4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TKyouka As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TGaku As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TTan As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Tkoumu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TJou As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TRenzoku As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TKyukei As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TMemo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TCountPD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNW As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ComClose As Button
End Class
