<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdiNenkan
    Inherits System.Windows.Forms.Form

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _menuRecent_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HiddenFileMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdiNenkan))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me._menuRecent_0 = New System.Windows.Forms.ToolStripMenuItem
    Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.HiddenFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
    Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
    Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
    Me.fmdiFile = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
    Me.ResultsMenu = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem
    Me.SummaryMenu = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem
    Me.fmdidisp = New System.Windows.Forms.ToolStripMenuItem
    Me.ReportStatusItem = New System.Windows.Forms.ToolStripMenuItem
    Me.window = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem
    Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem
    Me.menuVER = New System.Windows.Forms.ToolStripMenuItem
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.ContDelete = New System.Windows.Forms.ToolStripMenuItem
    Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
    Me.ToolStrip1.SuspendLayout()
    Me.MenuStrip1.SuspendLayout()
    Me.ContextMenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    '_menuRecent_0
    '
    Me._menuRecent_0.Name = "_menuRecent_0"
    Me._menuRecent_0.Size = New System.Drawing.Size(263, 22)
    '
    'ExitMenuItem
    '
    Me.ExitMenuItem.Name = "ExitMenuItem"
    Me.ExitMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
    Me.ExitMenuItem.Size = New System.Drawing.Size(263, 22)
    Me.ExitMenuItem.Text = "終了(&X)"
    '
    'HiddenFileMenuItem
    '
    Me.HiddenFileMenuItem.Name = "HiddenFileMenuItem"
    Me.HiddenFileMenuItem.Size = New System.Drawing.Size(263, 22)
    Me.HiddenFileMenuItem.Visible = False
    '
    'ToolStrip1
    '
    Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripButton5})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
    Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(2)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.ToolStrip1.Size = New System.Drawing.Size(1013, 25)
    Me.ToolStrip1.Stretch = True
    Me.ToolStrip1.TabIndex = 6
    Me.ToolStrip1.TabStop = True
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'ToolStripButton1
    '
    Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton1.Image = My.Resources.Resources.bmp105
    Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Silver
    Me.ToolStripButton1.Name = "ToolStripButton1"
    Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton1.Text = "ToolStripButton1"
    Me.ToolStripButton1.ToolTipText = "新規作成"
    '
    'ToolStripButton2
    '
    Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton2.Image = My.Resources.Resources.bmp106
    Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Silver
    Me.ToolStripButton2.Name = "ToolStripButton2"
    Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton2.Text = "ToolStripButton2"
    Me.ToolStripButton2.ToolTipText = "開く"
    '
    'ToolStripButton3
    '
    Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton3.Enabled = False
    Me.ToolStripButton3.Image = My.Resources.Resources.bmp109
    Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Silver
    Me.ToolStripButton3.Name = "ToolStripButton3"
    Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton3.Text = "ToolStripButton3"
    Me.ToolStripButton3.ToolTipText = "上書き保存"
    '
    'ToolStripButton4
    '
    Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton4.Enabled = False
    Me.ToolStripButton4.Image = My.Resources.Resources.bmp108
    Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Silver
    Me.ToolStripButton4.Name = "ToolStripButton4"
    Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton4.Text = "ToolStripButton4"
    Me.ToolStripButton4.ToolTipText = "印刷"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripButton5
    '
    Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton5.Image = My.Resources.Resources.bmp103
    Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Silver
    Me.ToolStripButton5.Name = "ToolStripButton5"
    Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton5.Text = "ToolStripButton5"
    Me.ToolStripButton5.ToolTipText = "ヘルプ"
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fmdiFile, Me.ResultsMenu, Me.SummaryMenu, Me.fmdidisp, Me.window, Me.HelpMenu})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.MdiWindowListItem = Me.window
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(1013, 26)
    Me.MenuStrip1.TabIndex = 8
    Me.MenuStrip1.Text = "MenuStrip1"
    '
    'fmdiFile
    '
    Me.fmdiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
    Me.fmdiFile.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.fmdiFile.Name = "fmdiFile"
    Me.fmdiFile.Size = New System.Drawing.Size(85, 22)
    Me.fmdiFile.Text = "ファイル(&F)"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem2.Text = "新規作成　　　　　　(&N)"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem3.Text = "ファイルを開く　　　(&O)"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem4.Text = "上書き保存　　　　　(&S)"
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem5.Text = "名前を付けて保存　　(&A)"
    '
    'ToolStripMenuItem6
    '
    Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
    Me.ToolStripMenuItem6.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem6.Text = "印刷設定"
    '
    'ToolStripMenuItem7
    '
    Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
    Me.ToolStripMenuItem7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem7.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem7.Text = "印刷＆ファイル出力　(&P)"
    '
    'ToolStripMenuItem8
    '
    Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
    Me.ToolStripMenuItem8.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem8.Visible = False
    '
    'ToolStripMenuItem9
    '
    Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
    Me.ToolStripMenuItem9.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem9.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem9.Text = "終了(&X)"
    '
    'ToolStripMenuItem10
    '
    Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
    Me.ToolStripMenuItem10.Size = New System.Drawing.Size(263, 22)
    Me.ToolStripMenuItem10.Visible = False
    '
    'ResultsMenu
    '
    Me.ResultsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem1, Me.ToolStripSeparator2, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.ToolStripMenuItem18})
    Me.ResultsMenu.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.ResultsMenu.Name = "ResultsMenu"
    Me.ResultsMenu.Size = New System.Drawing.Size(87, 22)
    Me.ResultsMenu.Text = "授業実績(&G)"
    '
    'ToolStripMenuItem12
    '
    Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
    Me.ToolStripMenuItem12.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem12.Text = "カレンダ設定"
    '
    'ToolStripMenuItem13
    '
    Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
    Me.ToolStripMenuItem13.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem13.Text = "休業一括設定"
    '
    'ToolStripMenuItem14
    '
    Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
    Me.ToolStripMenuItem14.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem14.Text = "休業一括解除"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem1.Text = "休業・行事一括設定"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(181, 6)
    '
    'ToolStripMenuItem15
    '
    Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
    Me.ToolStripMenuItem15.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem15.Text = "授業実績入力"
    '
    'ToolStripMenuItem16
    '
    Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
    Me.ToolStripMenuItem16.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem16.Text = "授業実績一括入力"
    '
    'ToolStripMenuItem17
    '
    Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
    Me.ToolStripMenuItem17.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem17.Text = "授業実績一括解除"
    '
    'ToolStripMenuItem18
    '
    Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
    Me.ToolStripMenuItem18.Size = New System.Drawing.Size(184, 22)
    Me.ToolStripMenuItem18.Text = "時間割変更"
    '
    'SummaryMenu
    '
    Me.SummaryMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.ToolStripMenuItem24, Me.ToolStripMenuItem25})
    Me.SummaryMenu.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.SummaryMenu.Name = "SummaryMenu"
    Me.SummaryMenu.Size = New System.Drawing.Size(86, 22)
    Me.SummaryMenu.Text = "実績集計(&S)"
    '
    'ToolStripMenuItem20
    '
    Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
    Me.ToolStripMenuItem20.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem20.Text = "計算期間の指定"
    '
    'ToolStripMenuItem21
    '
    Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
    Me.ToolStripMenuItem21.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem21.Text = "クラスの授業実績の集計"
    '
    'ToolStripMenuItem22
    '
    Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
    Me.ToolStripMenuItem22.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem22.Text = "クラスの授業実績一覧"
    '
    'ToolStripMenuItem23
    '
    Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
    Me.ToolStripMenuItem23.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem23.Text = "先生の授業実績の集計"
    '
    'ToolStripMenuItem24
    '
    Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
    Me.ToolStripMenuItem24.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem24.Text = "先生の授業実績一覧"
    '
    'ToolStripMenuItem25
    '
    Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
    Me.ToolStripMenuItem25.Size = New System.Drawing.Size(220, 22)
    Me.ToolStripMenuItem25.Text = "期間内の授業可能時数集計"
    '
    'fmdidisp
    '
    Me.fmdidisp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportStatusItem})
    Me.fmdidisp.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.fmdidisp.Name = "fmdidisp"
    Me.fmdidisp.Size = New System.Drawing.Size(62, 22)
    Me.fmdidisp.Text = "表示(&V)"
    '
    'ReportStatusItem
    '
    Me.ReportStatusItem.Name = "ReportStatusItem"
    Me.ReportStatusItem.Size = New System.Drawing.Size(160, 22)
    Me.ReportStatusItem.Text = "現在の設定状況"
    '
    'window
    '
    Me.window.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem29, Me.ToolStripMenuItem30, Me.ToolStripMenuItem31})
    Me.window.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.window.Name = "window"
    Me.window.Size = New System.Drawing.Size(102, 22)
    Me.window.Text = "ウィンドウ(&W)"
    '
    'ToolStripMenuItem29
    '
    Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
    Me.ToolStripMenuItem29.Size = New System.Drawing.Size(160, 22)
    Me.ToolStripMenuItem29.Text = "重ねて表示"
    '
    'ToolStripMenuItem30
    '
    Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
    Me.ToolStripMenuItem30.Size = New System.Drawing.Size(160, 22)
    Me.ToolStripMenuItem30.Text = "並べて表示"
    '
    'ToolStripMenuItem31
    '
    Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
    Me.ToolStripMenuItem31.Size = New System.Drawing.Size(160, 22)
    Me.ToolStripMenuItem31.Text = "アイコンの整列"
    '
    'HelpMenu
    '
    Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem33, Me.menuVER})
    Me.HelpMenu.MergeAction = System.Windows.Forms.MergeAction.Remove
    Me.HelpMenu.Name = "HelpMenu"
    Me.HelpMenu.Size = New System.Drawing.Size(79, 22)
    Me.HelpMenu.Text = "ヘルプ (&H)"
    '
    'ToolStripMenuItem33
    '
    Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
    Me.ToolStripMenuItem33.Size = New System.Drawing.Size(136, 22)
    Me.ToolStripMenuItem33.Text = "ヘルプ(&H)"
    '
    'menuVER
    '
    Me.menuVER.Name = "menuVER"
    Me.menuVER.Size = New System.Drawing.Size(136, 22)
    Me.menuVER.Text = "バージョン"
    '
    'ContextMenuStrip1
    '
    Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContDelete})
    Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
    Me.ContextMenuStrip1.Size = New System.Drawing.Size(144, 26)
    '
    'ContDelete
    '
    Me.ContDelete.Name = "ContDelete"
    Me.ContDelete.Size = New System.Drawing.Size(143, 22)
    Me.ContDelete.Text = "削除　　(&D)"
    '
    'PrintDialog1
    '
    Me.PrintDialog1.Document = Me.PrintDocument1
    '
    'fmdiNenkan
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.SystemColors.AppWorkspace
    Me.ClientSize = New System.Drawing.Size(1013, 435)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.IsMdiContainer = True
    Me.Location = New System.Drawing.Point(76, 127)
    Me.MainMenuStrip = Me.MenuStrip1
    Me.Name = "fmdiNenkan"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "イデアのＡＩ時間割 年間実績"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ContextMenuStrip1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Public WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Public WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents fmdiFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ResultsMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SummaryMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fmdidisp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReportStatusItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents window As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuVER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
End Class
