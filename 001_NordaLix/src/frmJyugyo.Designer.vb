<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJyugyo
#Region "ＧＥＮＥＲＡＴＥＤ　ＣＯＤＥ　############################################################################################################"
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = My.Forms.mdi2019
        My.Forms.mdi2019.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region
#Region "System.Windows.Forms.Label"
    Public WithEvents _lblK_0 As System.Windows.Forms.Label
    Public WithEvents _lblK_1 As System.Windows.Forms.Label
    Public WithEvents _lblT_0 As System.Windows.Forms.Label
    Public WithEvents _lblC_0 As System.Windows.Forms.Label
    Public WithEvents _lblT_1 As System.Windows.Forms.Label
    Public WithEvents _lblC_1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public lblC() As System.Windows.Forms.Label
    Public lblK() As System.Windows.Forms.Label
    Public lblT() As System.Windows.Forms.Label
#End Region
#Region "System.Windows.Forms.GroupBox"
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
#End Region
#Region "System.Windows.Forms.PictureBox"
#End Region
#Region "System.Windows.Forms.Button"
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Public Command3() As System.Windows.Forms.Button
    Public Command4() As System.Windows.Forms.Button
#End Region
#Region "System.Windows.Forms.TextBox"
#End Region
#Region "System.Windows.Forms.ComboBox"
#End Region
#Region "DBDataGridView"
    Friend WithEvents grdJyu As DBDataGridView
#End Region
#Region "System.Windows.Forms.Panel"
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
#End Region
#Region "System.Windows.Forms.DataGridViewTextBoxColumn"
    Friend WithEvents JyuNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuTeaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuLesName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuClaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuRomName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JyuTanISu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues１ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TanIValues32 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
#Region "Fields"
    Private iJYUCount As Integer
    Private JCNO As Integer
    Private JNO As Integer
    Private DwnFlg As Integer
    Private pYY As Single
    Private pXX As Single
    Private GrdFlg As Integer
    Private TxX As Integer
    Private TyY As Integer
    Private TxSize As Single
    Private TySize As Single
    Private iSerch As Integer
    Private CCHGFlg0 As Integer
    Private RCHGFlg0 As Integer
    Private LCHGFlg0 As Integer
    Private TCHGFlg0 As Integer
    Private MouseFlg As Integer
    Private sFin As Boolean = False
    Private bakR As Integer
    Private bakC As Integer
    Private COLI As Integer
    Private COLSEL As Integer
    Private ROWI As Integer
    Private ROWSEL As Integer
#End Region

End Class
