' Declares the options window as a Windows Forms child form: its buttons, combo box, labels,
' pictures, a DBDataGridView with four text columns, and radio buttons held both singly and in
' control arrays. It also keeps integer row markers and size values for the form's own code. The
' constructor builds the controls and then attaches the form to mdi2019. Dispose releases the
' designer's component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmOption
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents ComboL As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    ''' <summary>
    ''' These control arrays are declared without bounds, so each stays Nothing until code assigns
    ''' it.
    ''' </summary>
    Public Label1() As System.Windows.Forms.Label
    Public Label2() As System.Windows.Forms.Label
    Public Option1() As System.Windows.Forms.RadioButton
    Public Option2() As System.Windows.Forms.RadioButton
    Public WithEvents grdABC As DBDataGridView
    Public WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_18 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton

#Region " オプション設定 "
    Dim L2 As Integer '最終行
    Dim L0 As Integer '共通行
    Dim L1 As Integer '分類行
    Dim L3 As Integer '最後
    Dim JNO As Integer
    Dim jnum As Integer

    'フォームとコントロールの現在のサイズを取得
    Dim Xsize As Single
    Dim Ysize As Single
    Private XOsize As Single
    Private YOsize As Single

    '各コントロールの元の相対位置を記録
    Dim XGsize As Single
    Dim YGsize As Single
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Dim sFin As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.MdiParent = mdi2019
        ' Showing the parent makes it visible to host this child. Setting MdiParent beforehand
        ' requires mdi2019 to be an MDI container, or Windows Forms throws.
        mdi2019.Show()
    End Sub
#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so components are released only
        ' then.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must always run, because it releases the form's window resources.
        MyBase.Dispose(Disposing)
    End Sub
End Class
