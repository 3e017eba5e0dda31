' Defines a Windows Forms window that opens as a child inside the mdi2019 container form. It holds
' the window's buttons, check boxes, radio buttons, scroll bars and picture boxes, along with many
' public and private fields that keep drawing, scroll and selection state between event handlers.
' Creating the form also shows its parent container.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form
    '    部屋の移動など.クリックすると,図面のアイコンが変わる.
    '    Tenavi

#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes a child of mdi2019 right after its controls are built, and the parent
        ' is then shown so that the child has a visible host; mdi2019 must be an MDI container for
        ' this assignment to succeed.
        Me.MdiParent = My.Forms.mdi2019
        My.Forms.mdi2019.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when Disposing is True, meaning Dispose was called
        ' explicitly; the base Dispose runs in both cases.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents _Option4_12 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents PictIcon2 As System.Windows.Forms.PictureBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents _Com1_0 As System.Windows.Forms.Button
    Public WithEvents Pic1 As System.Windows.Forms.PictureBox
    Public WithEvents Vbar As System.Windows.Forms.VScrollBar
    Public WithEvents Hbar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' Each control array starts as Nothing and must be assigned before any of its elements is
    ''' indexed.
    ''' </summary>
    Public Check1() As CheckBox
    Public Com1() As Button
    Public Command1() As Button
    Public Command2() As Button
    Public Option4() As RadioButton
#End Region

    Public Mshift As Integer
    Public Xend As Integer, Xstart As Integer, Xon As Integer
    Public Yend As Integer, Ystart As Integer, Yon As Integer
    Public iXdiff As Single, jYdiff As Single
    Public Xdiff As Single, Ydiff As Single
    Public aida As Integer
    Public iLcnt As Integer
    Public XMAX As Integer, YMAX As Integer
    Public Nstart As Integer
    Public Hiritu As Integer
    Public iNokoriDisp As Integer

    ''' <summary>
    ''' Starts as the default arrow cursor.
    ''' </summary>
    Private Pic1DGI As Cursor = System.Windows.Forms.Cursors.Default
    ''' <summary>
    ''' A VB upper bound of 8 gives nine elements, indices 0 through 8.
    ''' </summary>
    Private iCTN(8) As Integer 'iTnav_info3() 配列へのポインタ
    Private iYOKOFLG As Integer '横転送フラグ
    Dim DispIcn As Bitmap
    Private NewIcn As Icon
    Private SplitFlg As Boolean = False
    Private P1FS As Single
    Private iSizeSEL As Integer
    Private sAA As String
    ''' <summary>
    ''' Starts at 0.
    ''' </summary>
    Private IntDRAGMOVE As Short = 0

    '部屋別寸包モード用
    Private curOptLesx As Integer '部屋別寸包モード表示用X座標
    Private curOptLesy As Integer '部屋別寸包モード表示用Y座標
    Private curOptLesxM As Integer
    Private curOptLesyM As Integer
    Private curOptLesxMS As Integer
    Private curOptLesyMS As Integer
    Private curOptLesxN As Integer

    Private curNokMX As Single
    Private curNokMY As Single

    '部屋別寸包モード用
    Dim AnnNo As Integer  '1:建具
    Dim AnnNo2 As Integer '20:寸法
    Dim iTT As Integer
    Dim iRR_Renamed As Integer  '立面は0
    Dim iCC As Integer
    Dim iLL As Integer
    Dim iSJ As Integer
    Dim SCCount As Integer 'コーナー数を入れる


    Private iJJ As Integer '検索データNo.を入れる

    Private iSS As Integer
    Private SCflg As Integer
    Private BSFLG As Boolean
    Private sFin As Boolean = False

    '8セクションの各部屋の先頭頂点座標を入れる
    Dim vRoomNo(,) As Integer

    Private IntDateOfGstrDay As Integer = 0
End Class
