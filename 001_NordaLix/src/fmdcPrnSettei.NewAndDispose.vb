' Builds and tears down a Windows Forms form and declares its controls: buttons, radio buttons,
' check boxes, a text box, labels and group boxes. The constructor clears sfin, lets
' InitializeComponent create the controls, then makes the form an MDI child of My.Forms.mdi2019
' and shows that parent. Dispose frees the components container only on explicit disposal, then
' always defers to the base form. Each control is declared WithEvents so Handles clauses in the
' class can bind to its events.
Partial Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Cleared before InitializeComponent so sfin already holds False while the controls are
        ' being created and configured.
        sfin = False
        InitializeComponent()
        ' My.Forms returns the parent's default instance, creating it on first access; assigning
        ' MdiParent throws unless that form is an MDI container.
        MdiParent = My.Forms.mdi2019
        ' Only the parent is shown here; this form stays hidden until its own Show is called.
        My.Forms.mdi2019.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' components stays Nothing when nothing in InitializeComponent assigns it, so the
            ' check avoids a null call.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both the explicit and the finalizer path so the base form releases its window
        ' handle.
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _comPrnSetOK_5 As System.Windows.Forms.Button
    Public WithEvents _comPrnSetOK_4 As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons exclude each other only within one parent container, so which options in this
    ''' group interact depends on the parents set in InitializeComponent.
    ''' </summary>
    Public WithEvents _optSenakuPrn1_56 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_11 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_10 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_12 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_13 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_54 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_7 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_55 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_8 As System.Windows.Forms.RadioButton
    Public WithEvents _optSenakuPrn1_5 As System.Windows.Forms.RadioButton
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents _OptsenM_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsenM_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents _OptSen_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptSen_0 As System.Windows.Forms.RadioButton
    Public WithEvents ChkScls As System.Windows.Forms.CheckBox
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents Frame15 As System.Windows.Forms.GroupBox
    Public WithEvents CheckLCNT As System.Windows.Forms.CheckBox
    Public WithEvents CheckKeiN As System.Windows.Forms.CheckBox
    Public WithEvents CheckKeiL As System.Windows.Forms.CheckBox
    Public WithEvents _OptionKei_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionKei_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionKei_2 As System.Windows.Forms.RadioButton
    Public WithEvents TextKeiMulti As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These options likewise form a mutually exclusive set only with siblings in the same
    ''' container.
    ''' </summary>
    Public WithEvents _Option2_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
End Class
