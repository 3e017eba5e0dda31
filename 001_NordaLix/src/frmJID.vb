' Declares the form's public controls (a tooltip and arrays of radio buttons, text boxes, check
' boxes, buttons and labels) plus one private Integer field.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmJID
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These arrays are declared without bounds, so each stays Nothing until an array is assigned;
    ''' indexing one earlier raises a NullReferenceException.
    ''' </summary>
    Public Option1() As System.Windows.Forms.RadioButton
    Public Optjc() As System.Windows.Forms.RadioButton
    Public Optjl() As System.Windows.Forms.RadioButton
    Public Optjr() As System.Windows.Forms.RadioButton
    Public Optjt() As System.Windows.Forms.RadioButton
    Public Optsc() As System.Windows.Forms.RadioButton
    Public Optsl() As System.Windows.Forms.RadioButton
    Public Optsr() As System.Windows.Forms.RadioButton
    Public Optss() As System.Windows.Forms.RadioButton
    Public Optst() As System.Windows.Forms.RadioButton
    Public TextLetter() As System.Windows.Forms.TextBox
    Public chkJ() As System.Windows.Forms.CheckBox
    Public chkS() As System.Windows.Forms.CheckBox
    Public comSenPrn3() As System.Windows.Forms.Button
    Public txtJ() As System.Windows.Forms.Label
    Public txtS() As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Dim at class level makes this field Private, so only frmJID can reach it, unlike the Public
    ''' controls above.
    ''' </summary>
    Dim senLetters As Integer
End Class
