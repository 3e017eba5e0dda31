' Declares the designer-held members of the mdi2019 form: the common dialogs, the menu and
' context-menu items, a background worker, a timer, and arrays of popup menu items. Members marked
' WithEvents can be bound to handlers through Handles clauses in other parts of this partial
' class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' These dialog fields are Public and lack WithEvents, so no Handles clause can bind to their
    ''' events, and code outside the form can open them directly.
    ''' </summary>
    Public CmnDialogOpen As System.Windows.Forms.OpenFileDialog
    Public CmnDialogSave As System.Windows.Forms.SaveFileDialog
    Public CmnDialogFont As System.Windows.Forms.FontDialog
    Public CmnDialogColor As System.Windows.Forms.ColorDialog
    Public CmnDialogPrint As System.Windows.Forms.PrintDialog
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuKantanDE As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BackgroundWorker raises DoWork on a thread-pool thread, so a DoWork handler must not touch
    ''' form controls directly.
    ''' </summary>
    Friend WithEvents BGsakusei As System.ComponentModel.BackgroundWorker
    Friend WithEvents pop2komaDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuKantanG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuchekSJ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopDGV As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToClipB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteFromClipB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POPJCelCOPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POPJCelPASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuIttebar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuIttebarU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POPSJCelCOPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POPSJCelPASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pop2Kakikae As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pop1komaDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pop1komaAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pop2komaAdd As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update controls
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    Dim WStateBAK As Object
    Dim frmNameBAK As Object
    Dim BGIndex As Integer 'バックグラウンドスレッドフラグ(1=授業一覧,2=受験生一覧,3=空き教室)
    Public BGThread As System.Threading.Thread 'バックグラウンド専用スレッド用
    '2019
    Public menuClassJM() As ToolStripMenuItem '20190816 クラス一覧画面ポップアップメニュー用
    ''' <summary>
    ''' This array is Nothing until it is sized or assigned, so indexing it earlier throws.
    ''' </summary>
    Public menuSMake2() As ToolStripMenuItem '20190825 特別編成ポップアップメニュー用

End Class
