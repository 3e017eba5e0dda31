' A Windows Forms form, declared in part here, that is created as an MDI child of mdi2019. Its
' constructor builds the designer controls, attaches the form to that parent and shows the parent.
' Dispose releases the designer component container. The fields hold display, position and mode
' state for the rest of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmTenav2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		' MdiParent is set before this form is shown, so it opens inside mdi2019. Showing the
		' parent here makes it visible even when this form is the first one created.
		Me.MdiParent = My.Forms.mdi2019
		My.Forms.mdi2019.Show()
	End Sub
	
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' components stays Nothing when the designer adds no components, so this check guards
			' the call.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base Dispose runs whether or not Disposing is True.
		MyBase.Dispose(Disposing)
	End Sub
	
	''' <summary>
	''' These arrays are declared without bounds and stay Nothing until an array is assigned.
	''' </summary>
	Public Option1() As System.Windows.Forms.RadioButton
	Public Option2() As System.Windows.Forms.RadioButton
	Public Option4() As System.Windows.Forms.RadioButton
	
	Public Mshift As Integer
	Public jYdiff As Single
	Public iXdiff As Single
	Public Xdiff As Single
	Public Ydiff As Single
	Public P1FS As Single ''P1.FontSize
	
	Public Yend As Integer
	Public Xstart As Integer
	Public Xend As Integer
	Public Ystart As Integer
	Public Yon As Integer
	Public Xon As Integer
	Public aida As Integer
	Public iLcnt As Integer
	Public XMAX As Integer
	Public YMAX As Integer
	Public Nstart As Integer
	Public Hiritu As Integer
	'在庫数モード 1:残数 2:在庫 3:貸出 4:予約 5:使用済み 6:見込み残数
	Public iNokoriDisp As Integer
	' Set back to 0 when another display preset is chosen.
	Public gintNokoriDisp As Integer
	Private IntDRAGMOVE As Short = 0
	''' <summary>
	''' VB gives the upper bound here, so iCTN has nine elements, indexed 0 to 8.
	''' </summary>
	Private iCTN(8) As Integer
	Private iYOKOFLG As Integer
	Private SFin As Boolean = False
	Private iSizeSEL As Integer
	Private sAA As String
	Private curOptLesx As Integer
	Private curOptLesy As Integer
	Private curOptLesxM As Integer
	Private curOptLesyM As Integer
	Private curOptLesxMS As Integer
	Private curOptLesyMS As Integer
	
	Private SplitFlg As Boolean = False
	
	Private curOptLesxN As Integer
	Private curNokMX As Single
	Private curNokMY As Single

	Private DispIcn As System.Drawing.Bitmap
	Private NewIcn As System.Drawing.Icon
	Private GRPICN As System.Drawing.Graphics
	
	Private AnnNo As Integer
	Private AnnNo2 As Integer
	Private iTT As Integer
	Private iRR_Renamed As Integer
	Private iCC As Integer
	Private iLL As Integer
	Private iSJ As Integer

	Private SCCount As Integer
	Private iJJ As Integer
	Private iSS As Integer

	Private SCflg As Integer

	Private BSFLG As Boolean
	
	''' <summary>
	''' This two-dimensional array has no size until it is dimensioned.
	''' </summary>
	Private vRoomNo(,) As Integer
	Private IntDateOfGstrDay As Integer = 0
	
#End Region 
End Class
