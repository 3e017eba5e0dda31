''' <summary>
''' A menu form that sends each button click to a calendar, class, teacher or summary report screen,
''' or to settings, help or exit. Before hiding itself and showing the target form, it writes three
''' shared globals: the report code gintPrnBANGO, the caption, and the action word (印刷 for print, 出力
''' for file output). Load calls hyojiSAVE and then hihyojiALL, and closing calls hyojiBACK, so
''' those calls bracket the form's lifetime. Its size is scaled by GSngSysFntHRatio on load and on
''' every visibility change.
''' </summary>
Friend Class PrintTargetSelectForm
	Inherits System.Windows.Forms.Form
	Private Sub comSenakuPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenakuPrn1_7.Click, _comSenakuPrn1_6.Click, _comSenakuPrn1_4.Click, _comSenakuPrn1_5.Click, _comSenakuPrn1_10.Click, _comSenakuPrn1_9.Click, _comSenakuPrn1_2.Click, _comSenakuPrn1_3.Click, _comSenakuPrn1_1.Click, _comSenakuPrn1_0.Click, _comSenakuPrn1_17.Click, _comSenakuPrn1_16.Click
        ' The case is chosen from the clicked button's Tag, not from the number in its control
        ' name.
        Dim Index As Short = eventSender.Tag
        ' This check runs only before the print and print-settings buttons, as the main menu's;
        ' help, exit and file output still work while no printer is found.
        If (Index = 0 OrElse Index = 1 OrElse Index = 4 OrElse Index = 6 OrElse Index = 16 OrElse Index = 9) AndAlso basFileN.CheckPrinterSettings() = False Then
            MsgBox("プリンターが正しくインストールされていません。プリンターが一つ以上インストールされていることを確認してください。", MsgBoxStyle.OkOnly, "印刷")
            Exit Sub
        End If
		' The report codes do not follow the Tag: Tag 4 sets code 12 and Tag 16 sets 14.
		' fmdcPrnFrm2 receives codes 2, 3, 4, 5, 14 and 15, and fmdcPrnFrm3 receives codes 12 and
		' 13, so the shared code is what tells those forms apart.
		Select Case Index
			Case 0 ' ｶﾚﾝﾀﾞ
				gintPrnBANGO = 1
                gstrPrnCapName = "カレンダ印刷"
                gstrPrnCapSTR = "印刷"
				Me.Hide()
                zenriria.MonthPrintForm.Show()
            Case 1 ' ｸﾗｽの生徒
                gintPrnBANGO = 2
                gstrPrnCapName = "クラスの授業実績印刷"
                gstrPrnCapSTR = "印刷"
				Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            Case 2 ' ｸﾗｽの生徒
                gintPrnBANGO = 3
                gstrPrnCapName = "クラスの授業実績ファイル出力"
                gstrPrnCapSTR = "出力"
                Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            Case 4 ' 先生の生徒
                gintPrnBANGO = 12
                gstrPrnCapName = "先生の授業実績印刷"
                gstrPrnCapSTR = "印刷"
                Me.Hide()
                zenriria.fmdcPrnFrm3.Show()
            Case 5 ' 先生の生徒
                gintPrnBANGO = 13
                gstrPrnCapName = "先生の授業実績ファイル出力"
                gstrPrnCapSTR = "出力"
                Me.Hide()
                zenriria.fmdcPrnFrm3.Show()
            Case 6 ' 集計一覧
                gintPrnBANGO = 4
                gstrPrnCapName = "授業実績一覧表印刷"
                gstrPrnCapSTR = "印刷"
                Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            Case 16 ' 差分一覧
                gintPrnBANGO = 14
                gstrPrnCapName = "授業実績差分一覧表印刷"
                gstrPrnCapSTR = "印刷"
                Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            Case 7 ' 集計一覧
                gintPrnBANGO = 5
                gstrPrnCapName = "授業実績一覧表ファイル出力"
                gstrPrnCapSTR = "出力"
                Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            Case 17 ' 差分一覧
                gintPrnBANGO = 15
                gstrPrnCapName = "授業実績差分一覧表ファイル出力"
                gstrPrnCapSTR = "出力"
                Me.Hide()
                zenriria.fmdcPrnFrm2.Show()
            ' Close is used here, not Hide, so FormClosed runs hyojiBACK before the settings form
            ' appears.
            Case 9
                Me.Close()
                zenriria.fmdcPrnSettei.Show()
            ' Help leaves this form open and visible.
            Case 10
                subHELPOpen(Me, "html/2007531s.htm")
            ' Any Tag without its own case, such as 3, closes the form.
            Case Else
                Me.Close()
        End Select
	End Sub
	
	Private Sub frmSenPrn1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		hyojiSAVE()
		hihyojiALL()
		
		'ウィンドウサイズ設定
		If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
			' The base size is divided by the font ratio and rounded; with a ratio of 1.25, the
			' height is 249/1.25 = 199.2, giving 199.
			Me.Height = CInt(249.0F / GSngSysFntHRatio)
			Me.Width = CInt(334.0F / GSngSysFntHRatio)
		End If
		Me.Top = 0
		Me.Left = 0
	End Sub
	
	Private Sub frmSenPrn1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		hyojiBACK()
	End Sub


    ''' <summary>
    ''' This reapplies the size each time the form is shown again after a Hide, but only when the
    ''' form is not minimized or maximized.
    ''' </summary>
    Private Sub frmSenPrn1_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.Height = CInt(249.0F / GSngSysFntHRatio)
            Me.Width = CInt(334.0F / GSngSysFntHRatio)
        End If
    End Sub
End Class
