' Partial Windows Forms class that, when constructed, builds its designer controls, attaches
' itself as an MDI child of mdi2019 and then shows that parent window. Dispose releases the
' designer component container before handing off to the base form. The remaining fields hold the
' form's buttons, scroll bars, timer and tooltip, plus public and private position, size, cursor,
' thread and flag state kept per instance.
Option Strict Off
Option Explicit On
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		' MDI子であることを示します。
		Me.MdiParent = mdi2019
		mdi2019.Show()
	End Sub
	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose call, not on the finalizer
		' path; the base Dispose runs in both cases.
		If Disposing Then
			' The container stays Nothing when the designer created no component that needs it.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Command12 As System.Windows.Forms.Button
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Hbar2 As System.Windows.Forms.HScrollBar
	Public WithEvents Vbar As System.Windows.Forms.VScrollBar
	Public WithEvents Hbar As System.Windows.Forms.HScrollBar
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
#End Region
	Public Xend As Integer
	Public Xstart As Integer
	Public Xon As Integer
	Public Yend As Integer
	Public Ystart As Integer
	Public Yon As Integer
	Public iXdiff As Single
	Public Xdiff As Single
	Public jYdiff As Single
	Public Ydiff As Single
	Public aida As Single
	Dim StrY As Single
	Private MThread As Thread
	Public iLcnt As Integer
	Public XMAX As Integer
	Public YMAX As Integer
	Public Nstart As Integer
	Public Hiritu As Integer
	Public iNokoriDisp As Integer
	Public NewLargeChange As Integer

	''' <summary>
	''' Each cursor field starts as the default arrow cursor until reassigned.
	''' </summary>
	Dim Pic1DGI As Cursor = Cursors.Default
	Dim Pic1MSI As Cursor = Cursors.Default
	Public Pic3DGI As Cursor = Cursors.Default
	''' <summary>
	''' The bound 8 gives nine elements, indices 0 through 8, all initialised to zero.
	''' </summary>
	Dim iCTN() As Integer = New Integer(8) {}
	Dim iYOKOFLG As Integer
	Dim sFin As Boolean = False
	Dim iSizeSEL As Integer
	Dim sAA As String
	Public Timer1Thr As Thread
	Dim curOptLesx As Integer
	Dim curOptLesy As Integer
	Dim curOptLesxM As Integer
	Dim curOptLesyM As Integer
	Dim curOptLesxMS As Integer
	Dim curOptLesyMS As Integer
	Dim IntDRAGMOVE As Short = 0

	Dim DispIcn As System.Drawing.Bitmap
	Dim NewIcn As System.Drawing.Icon
	Dim GRPICN As System.Drawing.Graphics

	Dim Painted As Boolean = True
	Dim curOptLesxN As Integer
	Dim curNokMX As Single
	Dim curNokMY As Single
	Public TimerP As Boolean
	Public BolAccept As Boolean = False
	Dim AnnNo As Integer
	Dim AnnNo2 As Integer
	Dim SplitFlg As Boolean = False
	Dim iTT As Integer
	Dim iRR_Renamed As Integer
	Dim iCC As Integer
	Dim iLL As Integer
	Dim iSJ As Integer
	Dim SCCount As Integer
	Dim iJJ As Integer
	Dim iSS As Integer
	Dim SCflg As Integer
	Dim BSFG As Boolean ' 2005/02/05
	Dim IntDateOfGstrDay As Integer = 0 ' 2005/02/07
	Dim P1FS As Single = 0.1 ''2005/02/10 前回読込み画像の有無
	''' <summary>
	''' Declared without bounds, so it is Nothing until an array is assigned or ReDim is applied.
	''' </summary>
	Dim vRoomNo(,) As Integer
	''' <summary>
	''' These radio button arrays are likewise Nothing until filled.
	''' </summary>
	Public Option1() As System.Windows.Forms.RadioButton
	Public Option2() As System.Windows.Forms.RadioButton
	Public Option3() As System.Windows.Forms.RadioButton
	Public Option4() As System.Windows.Forms.RadioButton
End Class
