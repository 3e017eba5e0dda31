' Defines a Windows Forms child window whose constructor builds its designer controls, makes it a
' child of the MDI parent mdi2019 and shows that parent. Dispose releases the designer's component
' container before the base form is disposed. The remaining fields hold the form's controls,
' including a grdNokori grid, plus private per-window state: coordinates, integer flags, saved
' font sizes and a tNOKORI array.
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmTeachS
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist; mdi2019 must be an MDI container,
    ''' or the MdiParent assignment throws ArgumentException.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, so managed components are released only on an
        ' explicit Dispose.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form always releases its own handle.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Friend WithEvents grdNokori As NordaLix.DBDataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

    Dim tNO As Integer
    Dim iMBDown As Integer '----圖キャプチャ用の処理----mouse down?
    Dim fonSZ As Single '----保存用（文字サイズ）----
    Dim fonSZW As Single '----保存用（文字サイズ）----
    Dim Lockflg As Integer
    Dim DwnFlg As Integer
    Dim JyuFLG As Integer

    ''' <summary>
    ''' All four Single fields start at 0 until the form's code assigns them.
    ''' </summary>
    Dim pX As Single     '位置　ｘ
    Dim pY As Single     '位置　ｙ
    Dim pXX As Single     '位置　ｘ
    Dim pYY As Single     '位置　ｙ
    '座標を求める変数

    Dim tNOKORI(32) As tblNOKORI

    Dim intSSJJ As Integer

    Dim sjFlg As Integer

    ''' <summary>
    ''' Starts explicitly at False; the Integer flags above start at 0.
    ''' </summary>
    Dim sFin As Boolean = False

    ''' <summary>
    ''' Declared without New, so the array is Nothing until assigned, and indexing it earlier throws
    ''' NullReferenceException.
    ''' </summary>
    Public Option2 As System.Windows.Forms.RadioButton()
End Class
