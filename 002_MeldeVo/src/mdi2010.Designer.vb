<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class mdi2010
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        Me.Text = gconstMyName
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public CmnDialogOpen As System.Windows.Forms.OpenFileDialog
    Public CmnDialogSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuSASIKAE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuketuO As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuInsatuS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuEnd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSettei As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuOption As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuHyouji As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuITIRAN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuClass As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuRoom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuLesson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuTeach As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuCJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuTJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuMKHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents window As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _windowitem_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _windowitem_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _windowitem_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuHelpA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popupClassJ As System.Windows.Forms.ContextMenuStrip
    Public WithEvents _menuClassJM_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menuClassJM_6 As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CmnDialogOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CmnDialogSave = New System.Windows.Forms.SaveFileDialog()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSASIKAE = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuketuO = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuInsatuS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSettei = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHyouji = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuITIRAN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLesson = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTeach = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar5 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuCJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar6 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuMKHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.window = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelpA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.popupClassJ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._menuClassJM_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1.SuspendLayout()
        Me.popupClassJ.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuSettei, Me.menuHyouji, Me.window, Me.menuHelpA})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MdiWindowListItem = Me.window
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(792, 24)
        '
        'menuFile: the recent files are inserted from index 8, before menuEnd, which stays last
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOpen, Me.menuSaveAs, Me.menuBar1, Me.menuSASIKAE, Me.menuketuO, Me.menuBar2, Me.menuInsatuS, Me.menuBar3, Me.menuEnd})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Text = "ファイル(&F)"
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.Text = "開く(&O)..."
        Me.menuSaveAs.Name = "menuSaveAs"
        Me.menuSaveAs.Text = "名前を付けて保存(&A)..."
        Me.menuBar1.Name = "menuBar1"
        Me.menuSASIKAE.Name = "menuSASIKAE"
        Me.menuSASIKAE.Text = "帯スライドの実行(&B)"
        Me.menuketuO.Name = "menuketuO"
        Me.menuketuO.Text = "結合出力(&K)"
        Me.menuBar2.Name = "menuBar2"
        Me.menuInsatuS.Name = "menuInsatuS"
        Me.menuInsatuS.Text = "印刷(&P)"
        Me.menuBar3.Name = "menuBar3"
        Me.menuEnd.Name = "menuEnd"
        Me.menuEnd.Text = "終了(&X)"
        '
        'menuSettei
        '
        Me.menuSettei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOption})
        Me.menuSettei.Name = "menuSettei"
        Me.menuSettei.Text = "設定(&S)"
        Me.menuOption.Name = "menuOption"
        Me.menuOption.Text = "帯スライドのオプション(&O)"
        '
        'menuHyouji
        '
        Me.menuHyouji.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuView, Me.menuITIRAN, Me.menuBar4, Me.menuClass, Me.menuRoom, Me.menuLesson, Me.menuTeach, Me.menuBar5, Me.menuCJyugyo, Me.menuTJyugyo, Me.menuJyugyo, Me.menuBar6, Me.menuMKHelp})
        Me.menuHyouji.Name = "menuHyouji"
        Me.menuHyouji.Text = "表示(&V)"
        Me.menuView.Name = "menuView"
        Me.menuView.Text = "時間割情報(&I)"
        Me.menuITIRAN.Name = "menuITIRAN"
        Me.menuITIRAN.Text = "ＡＩ一覧表示(&A)"
        Me.menuBar4.Name = "menuBar4"
        Me.menuClass.Name = "menuClass"
        Me.menuClass.Text = "クラス(&C)"
        Me.menuRoom.Name = "menuRoom"
        Me.menuRoom.Text = "教室(&R)"
        Me.menuLesson.Name = "menuLesson"
        Me.menuLesson.Text = "科目(&L)"
        Me.menuTeach.Name = "menuTeach"
        Me.menuTeach.Text = "先生(&T)"
        Me.menuBar5.Name = "menuBar5"
        Me.menuCJyugyo.Name = "menuCJyugyo"
        Me.menuCJyugyo.Text = "クラスの授業(&J)"
        Me.menuTJyugyo.Name = "menuTJyugyo"
        Me.menuTJyugyo.Text = "先生の授業(&U)"
        Me.menuJyugyo.Name = "menuJyugyo"
        Me.menuJyugyo.Text = "授業の設定(&S)"
        Me.menuBar6.Name = "menuBar6"
        Me.menuMKHelp.Name = "menuMKHelp"
        Me.menuMKHelp.Text = "マークヘルプ(&M)"
        '
        'window
        '
        Me.window.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._windowitem_0, Me._windowitem_1, Me._windowitem_2})
        Me.window.Name = "window"
        Me.window.Text = "ウィンドウ(&W)"
        Me._windowitem_0.Name = "_windowitem_0"
        Me._windowitem_0.Text = "重ねて表示(&C)"
        Me._windowitem_1.Name = "_windowitem_1"
        Me._windowitem_1.Text = "並べて表示(&T)"
        Me._windowitem_2.Name = "_windowitem_2"
        Me._windowitem_2.Text = "アイコンの整列(&A)"
        '
        'menuHelpA
        '
        Me.menuHelpA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHelp})
        Me.menuHelpA.Name = "menuHelpA"
        Me.menuHelpA.Text = "ヘルプ(&H)"
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Text = "詳細ガイド(&H)"
        '
        'popupClassJ
        '
        Me.popupClassJ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menuClassJM_1, Me._menuClassJM_2, Me._menuClassJM_3, Me._menuClassJM_4, Me._menuClassJM_5, Me._menuClassJM_6})
        Me.popupClassJ.Name = "popupClassJ"
        Me._menuClassJM_1.Name = "_menuClassJM_1"
        Me._menuClassJM_1.Tag = 1
        Me._menuClassJM_1.Text = "クラス"
        Me._menuClassJM_2.Name = "_menuClassJM_2"
        Me._menuClassJM_2.Tag = 2
        Me._menuClassJM_2.Text = "教室"
        Me._menuClassJM_3.Name = "_menuClassJM_3"
        Me._menuClassJM_3.Tag = 3
        Me._menuClassJM_3.Text = "科目"
        Me._menuClassJM_4.Name = "_menuClassJM_4"
        Me._menuClassJM_4.Tag = 4
        Me._menuClassJM_4.Text = "先生"
        Me._menuClassJM_5.Name = "_menuClassJM_5"
        Me._menuClassJM_5.Tag = 5
        Me._menuClassJM_5.Text = "授業"
        Me._menuClassJM_6.Name = "_menuClassJM_6"
        Me._menuClassJM_6.Tag = 6
        Me._menuClassJM_6.Text = "選択授業"
        '
        'mdi2010
        '
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.MainMenu1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "mdi2010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.popupClassJ.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
