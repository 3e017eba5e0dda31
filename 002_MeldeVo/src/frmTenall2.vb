' Holds the scroll, cursor, thread and drawing state of a Windows Forms form, and builds and
' disposes that form. The constructor first lays out the designer controls, then makes the form an
' MDI child of mdi2010 and shows that parent. Dispose releases the component container only when
' Disposing is True, and it always passes on to the base form.
Imports System.Threading
Imports MeldeVo.clsClassModul.CLocalData
Imports System.ComponentModel


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form
#Region "宣言"

    ''' <summary>
    ''' Container that Dispose releases, but only when it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Hbar2 As System.Windows.Forms.HScrollBar
    Public WithEvents Vbar As System.Windows.Forms.VScrollBar
    Public WithEvents Hbar As System.Windows.Forms.HScrollBar
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

#Region "フォーム展開用"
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
#End Region

    Public aida As Single
    Dim StrY As Single


    Dim MThread As Thread

    Public iLcnt As Integer
    Public XMAX As Integer
    Public YMAX As Integer

#Region "スクロールバーセット項目"
    Public Nstart As Integer
    Public Hiritu As Integer
    Public iNokoriDisp As Integer
    Public NewLargeChange As Integer
#End Region


#Region "カーソル用"
    '元の形状保持用
    Dim Pic1DGI As Cursor = Cursors.Default

    Dim Pic1MSI As Cursor = Cursors.Default

    Public Pic3DGI As Cursor = Cursors.Default
#End Region

#Region "赤シート用"
    ''' <summary>
    ''' Holds nine elements, indices 0 to 8, because a VB array bound is the inclusive upper index.
    ''' </summary>
    Dim iCTN(8) As Integer
#End Region

    Dim iYOKOFLG As Integer
    Dim sFin As Boolean = False
    Dim iSizeSEL As Integer
    Dim sAA As String


    Public Timer1Thr As Threading.Thread

    'カーソル位置記憶用
    Dim curOptLesx As Integer
    Dim curOptLesy As Integer

    Dim curOptLesxM As Integer
    Dim curOptLesyM As Integer

    Dim curOptLesxMS As Integer
    Dim curOptLesyMS As Integer

    Private IntDRAGMOVE As Short = 0

    Dim DispIcn As Bitmap
    Dim NewIcn As Icon
    Dim GRPICN As Graphics

    Dim Painted As Boolean = True

    Dim curOptLesxN As Integer

    'ノコリマジックモード
    Private curNokMX As Single
    Private curNokMY As Single

    Public TimerP As Boolean

    Dim AnnNo As Integer
    Dim AnnNo2 As Integer
    '分割モード 追加 2015/07/15
    Private SplitFlg As Boolean = False
    Dim iTT, iRR_Renamed, iCC, iLL, iSJ As Integer
    Dim SCCount As Integer, iJJ, iSS, SCflg As Integer
    Dim BSFG As Boolean
    Private IntDateOfGstrDay As Integer = 0
    Private P1FS As Single = 0.1
    Dim vRoomNo(,) As Integer
    Public Option1() As RadioButton
    Public Option2() As RadioButton
    Public Option4() As RadioButton
#End Region

#Region "コンストラクタ"

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' mdi2010 must already be an MDI container when MdiParent is set, or the assignment
        ' throws; the designer layout is done before the form joins the parent.
        MdiParent = mdi2010
        mdi2010.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on explicit disposal, since during finalization
        ' they may already have been finalized.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs in both paths so the window handle and the base form's resources are always freed.
        MyBase.Dispose(Disposing)
    End Sub
#End Region

End Class
