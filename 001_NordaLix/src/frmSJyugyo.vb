' Designer-generated half of an MDI child form that declares its controls and its private state
' fields. The constructor builds the controls, then attaches the form to the application's default
' `mdi2019` instance and shows that parent. `Dispose` releases the designer's component container
' before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this tooltip.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TextRY2 As System.Windows.Forms.TextBox
    Public WithEvents TextRY1 As System.Windows.Forms.TextBox
    Public WithEvents ComboS As System.Windows.Forms.ComboBox
    Public WithEvents _lblK_0 As System.Windows.Forms.Label
    Public WithEvents _lblK_1 As System.Windows.Forms.Label
    Public WithEvents _lblT_0 As System.Windows.Forms.Label
    Public WithEvents _lblC_0 As System.Windows.Forms.Label
    Public WithEvents _lblT_1 As System.Windows.Forms.Label
    Public WithEvents _lblC_1 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents ComboZ As System.Windows.Forms.ComboBox
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents _Command3_5 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend rather than Public, so this grid is reachable only inside the assembly.
    ''' </summary>
    Friend WithEvents grdSJyu As DBDataGridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Fields declared with Dim at class level are Private to this form.
    ''' </summary>
    Dim iJYUCount As Integer
    Dim JCNO As Integer
    Dim JNO As Integer
    Private DwnFlg As Integer
    Dim SNo As Integer
    Dim pYY As Single
    Dim pXX As Single
    Dim Jbak As Integer '仮JNOバックアップ

    Private GrdFlg As Integer
    ''' <summary>
    ''' The field initializer runs after `MyBase.New()` but before `InitializeComponent`, so this
    ''' record exists before any control does.
    ''' </summary>
    Private wkSENTAKU As New 定義.tblGOUDO(True)
    Dim CCHGFlg0 As Integer '1の時チェンジイベント
    Dim RCHGFlg0 As Integer '1の時チェンジイベント
    Dim LCHGFlg0 As Integer '1の時チェンジイベント
    Dim TCHGFlg0 As Integer '1の時チェンジイベント
    Dim MouseFlg As Integer
    Dim cellMouseR As Integer
    Dim cellMouseCol As Integer
    Dim sFin As Boolean = False
    Dim COLI As Integer
    Dim COLSEL As Integer
    Dim ROWI As Integer
    Dim ROWSEL As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Reading `My.Forms.mdi2019` creates the default instance if none exists; it must be an
        ' MDI container, or assigning `MdiParent` throws.
        MdiParent = My.Forms.mdi2019
        My.Forms.mdi2019.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When this is False, the call comes from finalization and managed components are left
        ' alone.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths.
        MyBase.Dispose(Disposing)
    End Sub
End Class
