' Shows every selective class (Sentaku entries 1 to gintSJyugyo) as a radio button in a paged grid
' of columns, so the user can pick one, find one by name, or change the font scale. Load builds
' and lays out the buttons and computes the paging. The next-page button and frmSSelect_Paint
' reuse the shared LowPer, PagePer, PageMax and PageNow values. On close, closetype decides
' whether the checked button's index is written back to frmSJyugyo.ComboS. A double-click on a
' checked button, or the OK button, commits the choice.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSSelect
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Indexed by font ratio, so only slots 7, 10 and 13 are set in Load.
	''' </summary>
	Public Option4() As System.Windows.Forms.RadioButton
	''' <summary>
	''' Slot 0 is the designer template, whose font and size are the base for scaling; slot i is the
	''' button for Sentaku(i).
	''' </summary>
	Public chkSenPrn3() As System.Windows.Forms.RadioButton
	''' <summary>
	''' The slots match the Tag values used in comSenPrn3_Click: 0 is OK, 1 is Cancel, 4 is next
	''' page.
	''' </summary>
	Public comSenPrn3() As System.Windows.Forms.Button
	
	''' <summary>
	''' 1 commits the selection on close and 2 discards it; it starts at 2, so closing the window
	''' any other way discards.
	''' </summary>
	Dim closetype As Integer = 2
	
	''' <summary>
	''' All layout maths works in units of 15 times the form's Width.
	''' </summary>
	Dim WidthMax As Integer
	
	''' <summary>
	''' PagePer is the number of buttons per page, equal to PageLow columns times LowPer rows.
	''' </summary>
	Dim PagePer As Integer
	Dim PageMax As Integer
	Dim PageLow As Integer
	Dim PageNow As Integer
	''' <summary>
	''' Rows per column, equal to 20 + 2*(10 - gintFontRatioS): ratio 7 gives 26, ratio 10 gives 20
	''' and ratio 13 gives 14.
	''' </summary>
	Dim LowPer As Integer
	
	Private Sub chkSenPrn3_DblClick(ByRef Index As Integer)
		' Passes comSenPrn3(0) as the sender, so its Tag of 0 selects the OK branch.
		comSenPrn3_Click(comSenPrn3.GetValue(0), New System.EventArgs())
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		' The static flag keeps its value between calls and stops a second press from starting
		' another search while one is running.
		Static Sconsidering As Boolean
		
		'２度押し禁止
		If Sconsidering Then Exit Sub
		Sconsidering = True
		
		Call Err.Clear()
		' Errors are ignored, so the flag below is always reset.
		On Error Resume Next
		
		If gintSJyugyo > 0 Then
			
			Dim strKeyword As String
			Dim intSeniCount As Short
			
			intSeniCount = 0
			strKeyword = InputBox("検索する選択授業名を入力してください" & vbCr & vbCr & "選択授業名に検索文字列が含まれている最初に見つけた選択合同展開TT授業を選択します", "選択授業名の検索", "")
			' An empty entry, or Cancel on the input box, skips the search.
			If strKeyword = "" Then GoTo SKIP_SERCH
			
			Dim intSeni As Short
			
			For intSeni = 1 To gintSJyugyo
				' A nonzero InStr result means a match, and only the first match from index 1 is
				' checked. The page is not switched, so the match may be on a hidden page.
				If InStr(Trim(Sentaku(intSeni).strName), Trim(strKeyword)) Then
					intSeniCount = 1
					chkSenPrn3(intSeni).Checked = True
					Exit For
				End If
			Next intSeni
			If intSeniCount = 0 Then MsgBox("[" & strKeyword & "]を含む選択合同展開TT授業が見つかりませんでした", MsgBoxStyle.Critical, "選択授業名の検索")
			
		End If
SKIP_SERCH: 
		Sconsidering = False
		
		Call Err.Clear()
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_4.Click, _comSenPrn3_1.Click, _comSenPrn3_0.Click
		' The Tag becomes an Integer by late-bound conversion under Option Strict Off.
		Dim Index As Integer = eventSender.Tag
		
		If Visible = False Then Exit Sub
		
		Select Case Index
			
			Case 0
				' ＯＫ
				closetype = 1
				Me.Close()
				
			Case 1
				'キャンセル
				closetype = 2
				Me.Close()
				
			Case 4
				'次ページへ
				
				Dim intNum As Integer
				
				' Hides the current page's range. For example, with PagePer 80, page 2 covers 81
				' to 160, capped at gintSJyugyo.
				For intNum = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If intNum > gintSJyugyo Then Exit For
					chkSenPrn3(intNum).Visible = False
				Next intNum
				
				PageNow = PageNow + 1
				' Wraps back to the first page after the last one.
				If PageMax < PageNow Then PageNow = 1
				
				For intNum = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If intNum > gintSJyugyo Then Exit For
					chkSenPrn3(intNum).Visible = True
				Next intNum
				
		End Select
	End Sub

    Private Sub frmSSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Grows PwkSENTAKU while keeping its contents; FormClosing sets it back to Nothing.
		ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)
		
		ReDim Option4(13)
		Option4(7) = _Option4_7
		Option4(10) = _Option4_10
		Option4(13) = _Option4_13
		' The array starts empty and is filled, together with the count, by
		' CntMake.RadioButtonARM.
		ReDim chkSenPrn3(-1)
		ReDim comSenPrn3(4)
		comSenPrn3(0) = _comSenPrn3_0
		comSenPrn3(1) = _comSenPrn3_1
		comSenPrn3(4) = _comSenPrn3_4
		
		On Error Resume Next
		
		Call CntMake.RadioButtonARM(chkSenPrn3, gintSJyugyo)
		chkSenPrn3(0) = _chkSenPrn3_0
		
        ' GetSetting falls back to 10. Only the values 7, 10 and 13 match a font radio button.
        gintFontRatioS = GetSetting("nordaLixT", "SIZE", "FontRatioS", 10)
		If gintFontRatioS = 13 Or gintFontRatioS = 10 Or gintFontRatioS = 7 Then
			Option4(gintFontRatioS).Checked = True
		End If
		LowPer = 20 + 2 * (10 - gintFontRatioS)
		' WidthMax becomes the width cap, based on the MDI parent's width.
		Me.Width = ((15 * mdi2019.Width - 300 / GSngSysFntHRatio) * 20 / 300)
		WidthMax = 15 * Me.Width
		If gintSJyugyo > 20 Then
			' The width is one column per LowPer items plus a 1668 margin. For example, 45 items
			' with LowPer 20 give Int(2.25)+1 = 3 columns of 1800 each, so 7068 units, or 471
			' pixels before dividing by GSngSysFntHRatio.
			Me.Width = ((VB.Int(gintSJyugyo / LowPer) + 1) * 1800 / LowPer * 20 + 1668) * 20 / 300 / GSngSysFntHRatio
			Me.Height = 8000 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 480 / GSngSysFntHRatio
			Me.Height = 480 / GSngSysFntHRatio
		End If
		' When the form is too wide, it shrinks to the number of whole columns that fit, is pinned
		' to the top left, and the overflow is split into pages.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = ((VB.Int((WidthMax - 1668) / 1600) * 1800 / LowPer * 20 + 1668) * 20 / 300) / GSngSysFntHRatio
			PageMax = Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1800 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		' Enforces a minimum width of 8300 units.
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = 8300 / 15 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		
		' Columns per page. For example, with WidthMax 9000, ratio 1 and font 10, 7332/1800 = 4.07
		' gives 4 columns, so PagePer is 80.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1800 * 10 / gintFontRatioS)
		PagePer = PageLow * LowPer
		PageNow = 1
		' The next-page button is shown only when there is more than one page, 200 units in from
		' the right edge.
		If PageMax > 1 Then
			comSenPrn3(4).Visible = True
			comSenPrn3(4).Enabled = True
			comSenPrn3(4).Left = (WidthMax - 200 - 15 * comSenPrn3(4).Width) * 20 / 300
		Else
			comSenPrn3(4).Visible = False
			comSenPrn3(4).Enabled = False
		End If
		
		Dim intHour, intNum As Short
		Dim intSelect As Short
		
		' A combo index of 0 or -1 matches no button, since the loop starts at 1, so no button is
		' checked.
		intSelect = frmSJyugyo.ComboS.SelectedIndex
		
		For intHour = 1 To gintSJyugyo
			Call prnSColorSet(chkSenPrn3(intHour), CInt(intHour))
			' First resets the colour, then uses &HFFC0FF to flag an entry with no rows, or with
			' any intC, intR, intL or intT that is 0 or above gintClass, gintRoom, gintLesson or
			' gintTeach.
			chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
			If Sentaku(intHour).intCRLTMAX <= 0 Or Sentaku(intHour).JYU.numMAX <= 0 Then
				chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
			Else
				For intNum = 1 To Sentaku(intHour).intCRLTMAX
                    If Sentaku(intHour).CRLT(intNum).intC = 0 Or Sentaku(intHour).CRLT(intNum).intC > gintClass Then
                        chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Else
                        If Sentaku(intHour).CRLT(intNum).intR = 0 Or Sentaku(intHour).CRLT(intNum).intR > gintRoom Then
                            chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                        Else
                            If Sentaku(intHour).CRLT(intNum).intL = 0 Or Sentaku(intHour).CRLT(intNum).intL > gintLesson Then
                                chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                            Else
                                If Sentaku(intHour).CRLT(intNum).intT = 0 Or Sentaku(intHour).CRLT(intNum).intT > gintTeach Then
                                    chkSenPrn3(intHour).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                                End If
                            End If
                        End If
                    End If
                Next intNum
			End If
			' The row is ((i-1) Mod PagePer) Mod LowPer. For example, i = 23 with PagePer 80 and
			' LowPer 20 gives row 2, so 2*280 + 1400 = 1960 units.
			chkSenPrn3(intHour).Top = (((intHour - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1400) * 20 / 300 / GSngSysFntHRatio
			' The column is Int(((i-1) Mod PagePer)/LowPer). At ratio 7 the comparison is True
			' (-1), so the divisor becomes LowPer-1 and the columns are slightly wider.
			chkSenPrn3(intHour).Left = (VB.Int(((intHour - 1) Mod PagePer) / LowPer) * 1800 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) * 20 / 300 / GSngSysFntHRatio
			
			' The caption is cut to 12 characters; the tooltip shows the full name.
			chkSenPrn3(intHour).Text = Trim(VB.Left(Sentaku(intHour).strName, 12))
			ToolTip1.SetToolTip(chkSenPrn3(intHour), Trim(Sentaku(intHour).strName))
			' The button's page number is Int((i-1)/PagePer)+1.
			chkSenPrn3(intHour).Visible = VB.Int((intHour - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(intHour).TabIndex = intHour
			chkSenPrn3(intHour).Height = 15 * gintFontRatioS / 10 / GSngSysFntHRatio
			chkSenPrn3(intHour).Font = NFontSize(chkSenPrn3(intHour).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10)
			chkSenPrn3(intHour).Height = (15 * chkSenPrn3(0).Height * gintFontRatioS / 10) * 20 / 300 / GSngSysFntHRatio
			' Each True comparison counts as -1, so any ratio other than 10 adds 50 and ratio 13
			' adds another 280, which is 330 in total.
			chkSenPrn3(intHour).Width = (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 + (gintFontRatioS <> 10) * (-50) + (gintFontRatioS = 13) * (-280)) * 20 / 300
			If intHour = intSelect Then
				chkSenPrn3(intHour).Checked = True
			Else
				chkSenPrn3(intHour).Checked = False
			End If
			' Names longer than 6 characters lose 2 points of font size, and names longer than 9
			' lose a further 1.5 points.
			If Len(Trim(Sentaku(intHour).strName)) > 6 Then
				chkSenPrn3(intHour).Font = New System.Drawing.Font(chkSenPrn3(intHour).Font.FontFamily, chkSenPrn3(intHour).Font.SizeInPoints - 2)
				If Len(Trim(Sentaku(intHour).strName)) > 9 Then
					chkSenPrn3(intHour).Font = New System.Drawing.Font(chkSenPrn3(intHour).Font.FontFamily, chkSenPrn3(intHour).Font.SizeInPoints - 1.5)
				End If
			End If
			
			chkSenPrn3(intHour).Enabled = True
			
			' Removing each handler before adding it keeps a repeated Load from attaching it
			' twice.
			RemoveHandler chkSenPrn3(intHour).MouseDoubleClick, AddressOf chkSenPrn3_MouseDoubleClick
			AddHandler chkSenPrn3(intHour).MouseDoubleClick, AddressOf chkSenPrn3_MouseDoubleClick
			
			RemoveHandler chkSenPrn3(intHour).MouseUp, AddressOf chkSenPrn3_MouseUp
			AddHandler chkSenPrn3(intHour).MouseUp, AddressOf chkSenPrn3_MouseUp
			
			RemoveHandler chkSenPrn3(intHour).MouseDown, AddressOf chkSenPrn3_MouseDown
			AddHandler chkSenPrn3(intHour).MouseDown, AddressOf chkSenPrn3_MouseDown
			
			RemoveHandler chkSenPrn3(intHour).MouseClick, AddressOf chkSenPrn3_MouseClick
			AddHandler chkSenPrn3(intHour).MouseClick, AddressOf chkSenPrn3_MouseClick
		Next intHour
		
		Controls.AddRange(chkSenPrn3)
		
	End Sub
	
	''' <summary>
	''' Repeats Load's sizing and positioning after a font-ratio change, but with a threshold of 16
	''' items. It leaves the checked state and the flag colours as they are.
	''' </summary>
	Private Sub frmSSelect_Paint(ByVal eventSender As Object)
		
		If 15 * Me.Width > 15 * mdi2019.Width Then
			Me.Width = ((15 * mdi2019.Width - 300 / GSngSysFntHRatio) * 20 / 300)
		End If
		WidthMax = 15 * Me.Width
		If gintSJyugyo > 16 Then
			Me.Width = ((VB.Int(gintSJyugyo / LowPer) + 1) * 1800 / LowPer * 20 + 1668) * 20 / 300 / GSngSysFntHRatio
			Me.Height = 8000 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 480 / GSngSysFntHRatio
			Me.Height = 480 / GSngSysFntHRatio
		End If
		If 15 * Me.Width >= WidthMax Then
			Me.Width = ((VB.Int((WidthMax - 1668) / 1600) * 1800 / LowPer * 20 + 1668) * 20 / 300) / GSngSysFntHRatio
			PageMax = Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1800 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = 8300 / 15 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1800 * 10 / gintFontRatioS)
		PagePer = PageLow * LowPer
		' Keeps the current page unless it is now out of range.
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		If PageMax > 1 Then
			comSenPrn3(4).Visible = True
			comSenPrn3(4).Enabled = True
			comSenPrn3(4).Left = (WidthMax - 200 - 15 * comSenPrn3(4).Width) * 20 / 300
		Else
			comSenPrn3(4).Visible = False
			comSenPrn3(4).Enabled = False
		End If
		' Only the form and paging values are updated while the form is hidden.
		If Visible = False Then Exit Sub
		
		Dim intHour As Integer
		
		For intHour = 1 To gintSJyugyo
			Call prnSColorSet(chkSenPrn3(intHour), Sentaku(intHour).intNum)
			chkSenPrn3(intHour).Top = (((intHour - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1400) * 20 / 300 / GSngSysFntHRatio
			chkSenPrn3(intHour).Left = (VB.Int(((intHour - 1) Mod PagePer) / LowPer) * 1800 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) * 20 / 300 / GSngSysFntHRatio
			chkSenPrn3(intHour).Text = Trim(VB.Left(Sentaku(intHour).strName, 12))
			chkSenPrn3(intHour).Visible = VB.Int((intHour - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(intHour).TabIndex = intHour
			chkSenPrn3(intHour).Height = 15 * gintFontRatioS / 10
			chkSenPrn3(intHour).Font = CFontSize(chkSenPrn3(intHour).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10)
			chkSenPrn3(intHour).Height = (15 * chkSenPrn3(0).Height * gintFontRatioS / 10) * 20 / 300 / GSngSysFntHRatio
			chkSenPrn3(intHour).Width = (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 + (gintFontRatioS <> 10) * (-50) + (gintFontRatioS = 13) * (-280)) * 20 / 300
			If Len(Trim(Sentaku(intHour).strName)) > 6 Then
				chkSenPrn3(intHour).Font = New System.Drawing.Font(chkSenPrn3(intHour).Font.FontFamily, chkSenPrn3(intHour).Font.SizeInPoints - 2)
				If Len(Trim(Sentaku(intHour).strName)) > 9 Then chkSenPrn3(intHour).Font = New System.Drawing.Font(chkSenPrn3(intHour).Font.FontFamily, chkSenPrn3(intHour).Font.SizeInPoints - 1.5)
			End If
		Next intHour
	End Sub
	
	Private Sub frmSSelect_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intSeni As Integer
        Dim cntSeni As Integer

        cntSeni = 0
		
        ' Takes the highest checked index, or 0 if no button is checked.
        For intSeni = 1 To gintSJyugyo
            If chkSenPrn3(intSeni).Checked = True Then cntSeni = intSeni
        Next intSeni
		
        ' Only a cancel (closetype 2) leaves the combo unchanged; PwkSENTAKU is released either
        ' way.
        If closetype = 2 Then GoTo SKIP
        frmSJyugyo.ComboS.SelectedIndex = cntSeni
SKIP:
        PwkSENTAKU = Nothing
	End Sub
	
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		
		' Unchecking the old option also raises this event, so only the newly checked option acts.
		If eventSender.Checked = False Then Exit Sub
		
		' The Tag holds the font ratio 7, 10 or 13, which is also the Option4 index.
		Dim Index As Integer = eventSender.Tag
		gintFontRatioS = Index
		SaveSetting("nordaLixT", "SIZE", "FontRatioS", gintFontRatioS)
		LowPer = 20 + 2 * (10 - gintFontRatioS)
		' Uses the current width, before frmSSelect_Paint recomputes the layout.
		PageMax = Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1800 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
		
		Call frmSSelect_Paint(Me)
	End Sub
	
	
	Private Sub frmSSelect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Disposes every button, including the slot 0 template.
		Array.ForEach(chkSenPrn3, Sub(cbox As RadioButton)
									  cbox.Dispose()
								  End Sub)
	End Sub

    Private Sub chkSenPrn3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only commits a button that is already checked, which the first click of a double-click
        ' does.
        If sender.Checked = True Then
            closetype = 1
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Treats a second call that arrives during DoEvents, while the static flag is set, or an event
    ''' with Clicks = 2, as a double-click.
    ''' </summary>
    Private Sub chkSenPrn3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        My.Application.DoEvents()

        Static sDbckFlg As Boolean = False
        If sDbckFlg Or e.Clicks = 2 Then
            Call chkSenPrn3_MouseDoubleClick(sender, e)
            sDbckFlg = False
            Exit Sub
        End If

        sDbckFlg = True
        My.Application.DoEvents()

        sDbckFlg = False
    End Sub

    ''' <summary>
    ''' Uses the same double-click detection as the click handler, with its own static flag.
    ''' </summary>
    Private Sub chkSenPrn3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        My.Application.DoEvents()

        Static sDbckFlg As Boolean = False
        If sDbckFlg Or e.Clicks = 2 Then
            Call chkSenPrn3_MouseDoubleClick(sender, e)
            sDbckFlg = False
            Exit Sub
        End If

        sDbckFlg = True
        My.Application.DoEvents()

        sDbckFlg = False
    End Sub

    ''' <summary>
    ''' Uses the same double-click detection again, with a separate static flag per handler.
    ''' </summary>
    Private Sub chkSenPrn3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        My.Application.DoEvents()

        Static sDbckFlg As Boolean = False
        If sDbckFlg Or e.Clicks = 2 Then
            Call chkSenPrn3_MouseDoubleClick(sender, e)
            sDbckFlg = False
            Exit Sub
        End If

        sDbckFlg = True
        My.Application.DoEvents()

        sDbckFlg = False
    End Sub

End Class
