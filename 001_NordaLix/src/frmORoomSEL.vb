''' <summary>
''' Shows every room as a check control in a paged grid of 20 rows per column, so the user can pick
''' one room for the lesson being edited. Load sizes the form to the screen and room count, then
''' sets PagePer and PageMax. The page button shows the next page, wrapping back to the first. The
''' buttons set closetype before closing, and FormClosing reads it. It copies the checked room into
''' sjCRLT.intR, then either only repaints the lesson form or applies the room change and refreshes
''' the grids.
''' </summary>
Friend Class frmORoomSEL
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 means apply the room change on close, 2 means close with only a repaint, and -1 makes the
	''' next close be cancelled once. Closing from the title bar keeps 2.
	''' </summary>
	Dim closetype As Integer = 2
	Dim WidthMax As Integer
	Dim MaxLtime As Integer
	Dim fMaxLtime As Integer
	Dim PageNow As Integer
	Dim PageLow As Integer
	Dim PageMax As Integer
	''' <summary>
	''' Rooms per page: PageLow columns of 20 rows each.
	''' </summary>
	Dim PagePer As Integer
	Dim teaRes As Integer
	Dim intTjunMax As Integer
	Dim kaigiCC As Integer
	Dim kaigiRR As Integer
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
        subHELPOpen("html/05045m9e.htm")
		
	End Sub
	
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_4.Click
        Dim i, ix1, ix2 As Integer
        Select Case CInt(eventSender.Tag)
            Case 0, 2
                closetype = 1
                Me.Close()
            Case 1
                '教室の設定を行わずに授業の登録を終わりますか
                Select Case MsgBox("教室の設定を行わずに授業の登録を終わりますか", MsgBoxStyle.YesNo, "行編集")
                    Case MsgBoxResult.Yes, MsgBoxResult.Ok
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.No, MsgBoxResult.Cancel
                        closetype = -1
                End Select
            Case 4
                ' Hides the current page's range and shows the next one, capped at gintRoom. With
                ' PagePer 40 and PageNow 1, rooms 1-40 are hidden and 41-80 are shown. After
                ' PageMax it wraps to page 1.
                ix1 = (PageNow - 1) * PagePer + 1
                ix2 = PageNow * PagePer
                For i = ix1 To ix2
                    If i > 定義.gintRoom Then Exit For
                    chkSenPrn1(i).Visible = False
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                ix1 = (PageNow - 1) * PagePer + 1
                ix2 = PageNow * PagePer
                For i = ix1 To ix2
                    If i > 定義.gintRoom Then Exit For
                    chkSenPrn1(i).Visible = True
                Next i
                System.Windows.Forms.Application.DoEvents()
        End Select
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	Private Sub frmORoomSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
		ReDim chkSenPrn1(0)
		ReDim comSenPrn1(4)
		
		comSenPrn1(0) = _comSenPrn1_0
		comSenPrn1(1) = _comSenPrn1_1
		comSenPrn1(2) = _comSenPrn1_2
		comSenPrn1(4) = _comSenPrn1_4
		
		'UPGRADE_WARNING: オブジェクト CntMake.RadioButtonARM の解決についてクリックしてください。
		On Error Resume Next
		CntMake.RadioButtonARM(chkSenPrn1, 定義.gintRoom)
		
		' Sizes are worked in twips, at 15 twips per pixel.
		Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		
		If 定義.gintRoom > 16 Then
            ' Each 20-room column takes 1600 twips plus a 1668 margin. With 45 rooms there are
            ' Int(45/20)+1 = 3 columns, so 6468 twips, or about 431 pixels at ratio 1.
            Me.Width = CInt(1 / 15 * ((Int(定義.gintRoom / 20) + 1) * 1600 + 1668) / 定義.GSngSysFntHRatio)
            Me.Height = CInt(30.0 * 16 / 定義.GSngSysFntHRatio)
		Else
			Me.Width = CInt(8300 / 15 / 定義.GSngSysFntHRatio)
			Me.Height = CInt(6200 / 15 / 定義.GSngSysFntHRatio)
		End If
		
        If Not (15 * Me.Width < WidthMax) Then
            ' If too wide, shrinks to the whole columns that fit and pins the form to the top
            ' left.
            Me.Width = CInt(1 / 15 * ((Int((WidthMax - 1668) / 1600) * 1600) + 1668) / 定義.GSngSysFntHRatio)
            PageMax = Int(((Int(定義.gintRoom / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
		End If
		
		If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then Me.Width = CInt(8300 / 15 / 定義.GSngSysFntHRatio)
		WidthMax = 15 * Me.Width
		
		' Columns per page at 1700 twips each. With WidthMax 8300 and ratio 1, (8300-1668)/1700
		' gives 3, plus 1 makes 4 columns, so PagePer is 80. This overrides the PageMax set above.
		PageLow = Int(((WidthMax - 1668) * 定義.GSngSysFntHRatio) / 1700) + 1
		PagePer = PageLow * 20
		PageMax = Int((定義.gintRoom - 1) / PagePer) + 1
		PageNow = 1
		If PageMax > 1 Then
			comSenPrn1(4).Visible = True
			comSenPrn1(4).Enabled = True
			comSenPrn1(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width))
		Else
			comSenPrn1(4).Visible = False
			comSenPrn1(4).Enabled = False
		End If
		
        For i = 1 To 定義.gintRoom
            If 定義.gintCColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = ColorTranslator.FromOle(定義.Room(i).lngColor)
            End If
            ' The row is the position within the page mod 20. For i = 23 and PagePer 80, row 2
            ' gives (2+1)*250+500 = 1250 twips for Top. Column Int(22/20) = 1 gives 2*1700-1000 =
            ' 2400 twips for Left.
            chkSenPrn1(i).Top = CInt(1 / 15 * (((((i - 1) Mod PagePer) Mod 20) + 1) * 250 + 500) / 定義.GSngSysFntHRatio)
            chkSenPrn1(i).Left = CInt(1 / 15 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 定義.GSngSysFntHRatio)
            chkSenPrn1(i).Text = Trim(定義.Room(i).strName)
            chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1) = PageNow
            chkSenPrn1(i).TabIndex() = i
            chkSenPrn1(i).Height = CInt(16.0 / 定義.GSngSysFntHRatio)
            ' A name of 6 or more characters gets a tooltip and a font 2 points smaller. At 9 or
            ' more it shrinks a further 1.5 points.
            If Not Len(Trim(定義.Room(i).strName)) < 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Room(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Not Len(Trim(定義.Room(i).strName)) < 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' Pre-checks the room already chosen.
            If 定義.sjCRLT.intR = i Then chkSenPrn1(i).Checked = True
        Next i
        Me.Controls.AddRange(chkSenPrn1)
    End Sub
	
	Private Sub frmORoomSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer
        'Cancel = 0　を前提としているコード
        If closetype = -1 Then eventArgs.Cancel = True : closetype = 2 : Exit Sub
        
		
        For i = 1 To 定義.gintRoom
            ' Takes the first checked room. If none is checked, sjCRLT.intR keeps its earlier
            ' value.
            If chkSenPrn1(i).Checked = True Then 定義.sjCRLT.intR = i : Exit For
        Next i
        If closetype = 2 Then
            If 定義.sjEditFlg.iSJFlg = 0 Then
                Call frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            Else
                Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            End If
            mdi2019.Enabled = True
        Else
            ' If no room was ever chosen, the form stays open with a message.
            If 定義.sjCRLT.intR = 0 Then
                'UPGRADE_WARNING: MsgBox に新しい既定のプロパティ値が割り当てられました。 詳細については、'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
                MsgBox("何も選択されていません。対象の教室をクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                closetype = 2
                Exit Sub
            End If
            If 定義.sjEditFlg.iSJFlg = 0 Then
                ' Passes the entry's current room and the newly chosen one.
                Call sJchange(sjEditFlg.iJJ, 2, JUGYO(sjEditFlg.iJJ).CRLT.intR, sjCRLT.intR)
                frmJyugyo.grdJyu_ALL()
            Else
                Call sSchange(sjEditFlg.iSS, 2, Sentaku(sjEditFlg.iSS).CRLT(sjEditFlg.iJJ).intR, sjCRLT.intR, sjEditFlg.iJJ)
                frmSJyugyo.grdSJyu_ALL()
            End If
            '表記
            Call sJSSETALL(False)
            Call sfrmPaintALL()
        End If
        ' Runs on both paths, so the main window is enabled again whichever way the form closes.
        mdi2019.Enabled = True
    End Sub
	
	Private Sub frmORoomSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the check controls added in Load.
        Array.ForEach(Me.chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
	
End Class
