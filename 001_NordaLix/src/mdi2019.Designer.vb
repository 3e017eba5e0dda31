Partial Class mdi2019
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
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

    Public WithEvents menuShinki As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSaveAuto As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuInsatuS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuTEXTS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuhtmlS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuEnd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanJK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanNM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanJ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanK As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuKantanN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJName As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJName2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJNames As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuClass As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuRoom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuLesson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuTeach As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuLock2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuUnlock2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuZen12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuZen22 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSyousaiSettei As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSjyugyoA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuSjyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuCJyugyoA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar9 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuCJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuRJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuLJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuTJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuCRLTJyugyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuBar5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menuJugyoDelNokori As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJugyoDel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJugyoDel2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menuJugyoDel3 As System.Windows.Forms.ToolStripMenuItem
End Class
