' Declares the fields of a designer-generated partial Windows Forms form: public arrays of radio
' buttons, check boxes, buttons and labels grouped by role, three LineSControl instances, layout
' panels, and private integer and Boolean state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class fmdcPrnSettei1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These are arrays, so each group of controls is reached by index, and each field is Nothing
    ''' until an array is assigned to it.
    ''' </summary>
    Public OptSen() As System.Windows.Forms.RadioButton
    Public Option1() As System.Windows.Forms.RadioButton
    Public Option2() As System.Windows.Forms.RadioButton
    Public Option3() As System.Windows.Forms.RadioButton
    Public OptionMoji() As System.Windows.Forms.RadioButton
    Public OptsenM() As System.Windows.Forms.RadioButton
    Public chkCls() As System.Windows.Forms.CheckBox
    Public chkLsn() As System.Windows.Forms.CheckBox
    Public chkRom() As System.Windows.Forms.CheckBox
    Public chkTea() As System.Windows.Forms.CheckBox
    Public comPrnSetOK() As System.Windows.Forms.Button
    Public optLetter() As System.Windows.Forms.RadioButton
    Public txtCls() As System.Windows.Forms.Label
    Public txtLsn() As System.Windows.Forms.Label
    Public txtRom() As System.Windows.Forms.Label
    Public txtTea() As System.Windows.Forms.Label
    ''' <summary>
    ''' With WithEvents, any Handles clause binds to whichever instance is currently stored in the
    ''' field, so assigning a new control moves those handlers to it.
    ''' </summary>
    Friend WithEvents LineSControl1 As NordaLix.LineSControl
    Friend WithEvents LineSControl2 As NordaLix.LineSControl
    Friend WithEvents LineSControl3 As NordaLix.LineSControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel

    ''' <summary>
    ''' Until they are assigned, these integers start at 0 and sFin starts as False.
    ''' </summary>
    Private indexCmbSet1 As Integer
    Private indexCmbSet2 As Integer
    Private indexCmbSet3 As Integer
    Private intcomPrinSetOK As Integer
    Private sFin As Boolean
End Class
