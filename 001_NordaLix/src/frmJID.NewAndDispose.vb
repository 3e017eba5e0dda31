' Declares the state and control fields of a Windows Forms form, with its constructor and its
' disposal logic. The constructor sets up the base form first, then calls InitializeComponent.
' Disposal releases the components container, then hands off to the base form. The controls are
' declared WithEvents, so handlers using Handles clauses bind to whatever instance each field
' holds. Option Strict Off allows late binding and implicit narrowing conversions throughout the
' class.
Option Strict Off
Option Explicit On

Partial Friend Class frmJID
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every new instance starts with 2 here. VB runs this initializer inside the constructor,
    ''' right after MyBase.New.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds six Integers (indices 0 to 5), all starting at
    ''' zero.
    ''' </summary>
    Dim intJflg(0 To 5) As Integer
    ''' <summary>
    ''' Inclusive bounds give seven Integers here (indices 0 to 6), all starting at zero.
    ''' </summary>
    Dim intSflg(0 To 6) As Integer
    Dim SFin As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base form must be constructed first. Field initializers run after this call, so the
        ' fields above are already set when InitializeComponent runs.
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag is True on an explicit Dispose call. It is False on the finalizer path, where
        ' managed objects must not be touched.
        If disposing Then
            ' The container can be Nothing, so it is disposed only when it exists.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' This runs whatever the flag, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' With WithEvents, assigning a new control to a field moves any Handles-bound handlers to that
    ''' control. Public lets code outside the form reach each control directly.
    ''' </summary>
    Public WithEvents lblJIGPrV As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
    Public WithEvents ComPut As System.Windows.Forms.Button
    Public WithEvents ComGet As System.Windows.Forms.Button
    Public WithEvents ComDel As System.Windows.Forms.Button
    Public WithEvents ComTuika As System.Windows.Forms.Button
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents grdAtoB As System.Windows.Forms.DataGridView
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents _Label4_2 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents TextT As System.Windows.Forms.TextBox
    Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _chkJ_4 As System.Windows.Forms.CheckBox
    Public WithEvents TextJ As System.Windows.Forms.TextBox
    Public WithEvents _txtJ_4 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjc_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_4 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_0 As System.Windows.Forms.Label
    Public WithEvents Fjc As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The index suffixes in this group are 0, 1, 2, 3 and 6, not a continuous run.
    ''' </summary>
    Public WithEvents _Optjr_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_3 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_1 As System.Windows.Forms.Label
    Public WithEvents Fjr As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjl_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_7 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_2 As System.Windows.Forms.Label
    Public WithEvents Fjl As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_7 As System.Windows.Forms.RadioButton

End Class
