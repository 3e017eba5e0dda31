' Settings dialog whose check boxes each mirror one global flag. Each box's change handler writes
' the flag as 0 when unchecked, or as 5 or 1 when checked, and saves it at once with SaveSetting
' under the "nordaLixT" / "OPTION" section. The two mask boxes also enable their selection button,
' and they repaint through sfrmPaintALLnMe only when their flag actually changed. Load copies the
' globals back into the boxes, which raises those same handlers, so the stored values are saved
' again as the dialog opens.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmOptionSP
	Inherits System.Windows.Forms.Form
	Private Sub Check1_Click()

	End Sub

    ''' <summary>
    ''' The flag can only be 0 or 5 here, and load treats any nonzero value as checked.
    ''' </summary>
    Private Sub CheckBUNKATU_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBUNKATU.CheckStateChanged

        If (CheckBUNKATU.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gSPFlgS = 0
        Else
            gSPFlgS = 5
        End If
        SaveSetting("nordaLixT", "OPTION", "GSPFLGS", CStr(gSPFlgS))

    End Sub

    Private Sub CheckDGuide_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDGuide.CheckStateChanged

        If (CheckDGuide.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gSPFlgDG = 0
        Else
            gSPFlgDG = 5
        End If
        SaveSetting("nordaLixT", "OPTION", "GSPFLGDG", CStr(gSPFlgDG))

    End Sub

    Private Sub CheckIdoSel_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckIdoSel.CheckStateChanged

        If (CheckIdoSel.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gintIdoSel = 0
        Else
            gintIdoSel = 1
        End If
        SaveSetting("nordaLixT", "OPTION", "IDOSEL", CStr(gintIdoSel))

    End Sub

    Private Sub CheckMASKC_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASKC.CheckStateChanged
        ' Keigen marks a real change of the flag, so that setting the box during load to the value
        ' it already holds does not trigger a repaint.
        Dim Keigen As Integer
        Keigen = 0
        If (CheckMASKC.CheckState = Windows.Forms.CheckState.Unchecked) Then
            If gintClassMASK <> 0 Then Keigen = 1
            gintClassMASK = 0
            ' The class selection button is only usable while class masking is on; load applies
            ' the same rule.
            CommandMASKC.Enabled = False
        Else
            If gintClassMASK <> 1 Then Keigen = 1
            gintClassMASK = 1
            CommandMASKC.Enabled = True
        End If
        SaveSetting("nordaLixT", "OPTION", "OPTMASKC", CStr(gintClassMASK))
        ' Repaints only after a transition, for example 0 to 1. Re-asserting 1 leaves Keigen at 0
        ' and skips the repaint.
        If Keigen = 1 Then sfrmPaintALLnMe(Me)

    End Sub

    Private Sub CheckMASKL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASKL.CheckStateChanged
        Dim Keigen As Integer
        Keigen = 0
        ' Mirrors the class mask handler, but for gintLessonMASK, the OPTMASKL key and
        ' CommandMASKL.
        If (CheckMASKL.CheckState = Windows.Forms.CheckState.Unchecked) Then
            If gintLessonMASK <> 0 Then Keigen = 1
            gintLessonMASK = 0
            CommandMASKL.Enabled = False
        Else
            If gintLessonMASK <> 1 Then Keigen = 1
            gintLessonMASK = 1
            CommandMASKL.Enabled = True
        End If
        SaveSetting("nordaLixT", "OPTION", "OPTMASKL", CStr(gintLessonMASK))
        If Keigen = 1 Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub CheckRNULL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRNULL.CheckStateChanged

        If (CheckRNULL.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gSPFlg2 = 0
        Else
            gSPFlg2 = 5
        End If
        SaveSetting("nordaLixT", "OPTION", "GSPFLG2", CStr(gSPFlg2))

    End Sub

    Private Sub CheckTNULL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTNULL.CheckStateChanged

        If (CheckTNULL.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gSPFlg = 0
        Else
            gSPFlg = 5
        End If
        SaveSetting("nordaLixT", "OPTION", "GSPFLG", CStr(gSPFlg))

    End Sub

    ''' <summary>
    ''' Unlike the 0/5 flags above, this one is stored as 0 or 1.
    ''' </summary>
    Private Sub Checkv3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkv3.CheckStateChanged

        If (Checkv3.CheckState = Windows.Forms.CheckState.Unchecked) Then
            gintSPv3 = 0
        Else
            gintSPv3 = 1
        End If
        SaveSetting("nordaLixT", "OPTION", "SPv3", CStr(gintSPv3))

    End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Any error raised while closing is ignored, so the button never reports a failure.
        On Error Resume Next
		Me.Close()
	End Sub
	
	Private Sub CommandMASKT_Click()
		frmMClassSEL.ShowDialog(mdi2019)
		sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CommandMASKC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKC.Click
		' The selection dialog is modal over mdi2019, so the repaint runs only after it closes and
		' can reflect whatever was chosen.
		frmMClassSEL.ShowDialog(mdi2019)
		sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CommandMASKL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKL.Click
		frmMASKLessonSEL.ShowDialog(mdi2019)
		sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub frmOptionSP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Forces the dialog size each time it loads.
		Me.Width = 325
		Me.Height = 313
		
		' Each assignment that changes a box's state fires its CheckStateChanged handler, which
		' writes the same value back to the global and saves it.
		If gSPFlg = 0 Then
			CheckTNULL.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckTNULL.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		If gSPFlg2 = 0 Then
			CheckRNULL.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckRNULL.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		If gSPFlgS = 0 Then
			CheckBUNKATU.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckBUNKATU.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		If gSPFlgDG = 0 Then
			CheckDGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckDGuide.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		' Relies on integer-to-enum conversion with Option Strict Off: 0 maps to Unchecked and 1
		' to Checked. This differs from the explicit If blocks used for the other flags.
		CheckMASKC.CheckState = gintClassMASK
		If gintClassMASK = 0 Then
			CommandMASKC.Enabled = False
		Else
			CommandMASKC.Enabled = True
		End If
		
		CheckMASKL.CheckState = gintLessonMASK
		If gintLessonMASK = 0 Then
			CommandMASKL.Enabled = False
		Else
			CommandMASKL.Enabled = True
		End If
		
		If gintIdoSel = 0 Then
			CheckIdoSel.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckIdoSel.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		If gintSPv3 = 0 Then
			Checkv3.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			Checkv3.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		' The guide message is shown only while MESfrmOptionSP is 0. Setting it to 1 keeps later
		' loads from showing it again.
		If MESfrmOptionSP = 0 Then
			gstrGuideMES(1) = "スクールパック製品だけのオプション条件を指定します。"
			gintGuideFLG = 1
			' Making frmAutoReport visible displays gstrGuideMES(1), with gintGuideFLG and
			' gintGuideNum set just before and after it.
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfrmOptionSP = 1
		End If
		
	End Sub
End Class
