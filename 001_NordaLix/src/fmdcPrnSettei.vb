' Declares the fields of a Windows Forms form: buttons, radio buttons, check boxes and labels held
' as arrays, a scrolling preview control with a PrintDocument, three line controls, and private
' flags and indexes. The WithEvents fields let Handles clauses bind handlers to their events.
Imports System.Drawing.Printing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each of these fields is an array, so one name groups several controls by index; the field is
    ''' Nothing until it is assigned, and indexing it before then throws.
    ''' </summary>
    Public Command1 As System.Windows.Forms.Button()
    Public Command2 As System.Windows.Forms.Button()
    Public Label8 As System.Windows.Forms.Label()
    Public OptSen As System.Windows.Forms.RadioButton()
    Public Option1 As System.Windows.Forms.RadioButton()
    Public Option2 As System.Windows.Forms.RadioButton()
    Public Option3 As System.Windows.Forms.RadioButton()
    Public OptionKei As System.Windows.Forms.RadioButton()
    Public OptsenM As System.Windows.Forms.RadioButton()
    Public chkCls As System.Windows.Forms.CheckBox()
    Public chkLsn As System.Windows.Forms.CheckBox()
    Public chkRom As System.Windows.Forms.CheckBox()
    Public chkTea As System.Windows.Forms.CheckBox()
    Public comPrnSetOK As System.Windows.Forms.Button()
    Public lblFontSET As System.Windows.Forms.Label()
    Public optSenakuPrn1 As System.Windows.Forms.RadioButton()
    Public txtCls As System.Windows.Forms.Label()
    Public txtLsn As System.Windows.Forms.Label()
    Public txtRom As System.Windows.Forms.Label()
    Public txtTea As System.Windows.Forms.Label()
    Friend WithEvents PicPreview As ScrollPrintPreviewControl
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new PrintDocument moves any Handles-bound
    ''' handlers to that document.
    ''' </summary>
    Friend WithEvents pdPreview As System.Drawing.Printing.PrintDocument
    Friend WithEvents LineScontrol3 As LineSControl
    Friend WithEvents LineSControl2 As LineSControl
    Friend WithEvents LineSControl1 As LineSControl

    ''' <summary>
    ''' These private values start at 0 or False when the form is created.
    ''' </summary>
    Private LoadFLG As Integer
    Private bakgintPrinter As Boolean

    'Printer設定のコンボボックス
    Private indexCmbSet1 As Integer
    Private indexCmbSet2 As Integer
    Private indexCmbSet3 As Integer

    Private sfin As Boolean
End Class
