' Lets the user pick which rooms to print for, and writes the choice into the shared gintSELRoom
' array. Load sizes the form, lays out one checkbox per room in columns of 20, pages them when
' they overflow the width and seeds each box from gintSELRoom(j).FLG. subLblTeach then enables
' only the rooms used by selected teachers, lessons and classes. Buttons, the grade combo and the
' per-box handler change the checks. FormClosing writes the final flags, and gintSELRoom(0).iNum
' ends as 0 on cancel or as the checked count on completion.
Option Strict Off
Option Explicit On

Friend Class frmAIR
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 means completed with the done button; the default 2 makes any other close, including the
	''' title-bar X, act as cancel.
	''' </summary>
	Private closetype As Integer = 2
	Private WidthMax As Integer
	Private PageNow As Integer
	Private PageLow As Integer
	Private PageMax As Integer
	Private PagePer As Integer
	Private roomRes As Integer
	
	Public chkSenPrn2() As CheckBox
	
	
	''' <summary>
	''' Enables the box of each room used by a lesson (JUGYO) or an elective slot (Sentaku) whose
	''' teacher, lesson and class all have FLG &gt; 0. It only ever enables, so it relies on Load
	''' having disabled every box first.
	''' </summary>
	Private Sub subLblTeach()
		
		Dim j, k, rt As Integer
		
		For j = 1 To gintTeach
			If gintSELTeach(j).FLG > 0 Then
				For k = 1 To gintJyugyo
					If JUGYO(k).CRLT.intT = j Then
                        ' Lesson, class and room indices of 0 or beyond their counts are skipped
                        ' rather than used to index the selection arrays.
                        If JUGYO(k).CRLT.intL > 0 And JUGYO(k).CRLT.intL <= gintLesson Then
                            If gintSELLesson(JUGYO(k).CRLT.intL).FLG > 0 Then
                                If JUGYO(k).CRLT.intC > 0 And JUGYO(k).CRLT.intC <= gintClass Then
                                    If gintSELClass(JUGYO(k).CRLT.intC).FLG > 0 Then
                                        If JUGYO(k).CRLT.intR > 0 And JUGYO(k).CRLT.intR <= gintRoom Then
                                            chkSenPrn2(JUGYO(k).CRLT.intR).Enabled = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
				Next k
				
				For k = 1 To gintSJyugyo
					For rt = 1 To Sentaku(k).intCRLTMAX
						If Sentaku(k).CRLT(rt).intT = j Then
                            If Sentaku(k).CRLT(rt).intL > 0 And Sentaku(k).CRLT(rt).intL <= gintLesson Then
                                If gintSELLesson(Sentaku(k).CRLT(rt).intL).FLG > 0 Then
                                    If Sentaku(k).CRLT(rt).intC > 0 And Sentaku(k).CRLT(rt).intC <= gintClass Then
                                        If gintSELClass(Sentaku(k).CRLT(rt).intC).FLG > 0 Then
                                            If Sentaku(k).CRLT(rt).intR > 0 And Sentaku(k).CRLT(rt).intR <= gintRoom Then
                                                chkSenPrn2(Sentaku(k).CRLT(rt).intR).Enabled = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
					Next 
				Next k
			End If
		Next j
		
	End Sub
	
	''' <summary>
	''' Keeps gintSELRoom in step as each box changes; the sender's Tag is the room index. Any state
	''' other than Checked, including Indeterminate, clears the flag.
	''' </summary>
	Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = CInt(eventSender.Tag)
		If chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSELRoom(Index).FLG = 1
		Else
			gintSELRoom(Index).FLG = 0
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		
		Dim i As Integer
		
		' Indexes 0 and 1 are ignored, 1 being the placeholder inserted in Load; the Enabled test
		' suppresses the prompt while Load fills and presets the combo.
		If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            Dim s As String
			s = CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の教室を追加します"
			Select Case MsgBox(s, MsgBoxStyle.OkCancel, "学年指定")
				
				Case MsgBoxResult.Ok
					For i = 1 To gintRoom
						' Compares trimmed strZoku1 with the trimmed item text; disabled rooms are
						' skipped, so only rooms enabled by subLblTeach get added.
						If Trim(Room(i).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
							If chkSenPrn2(i).Enabled = True Then
								chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
								gintSELRoom(i).FLG = 1
							End If
						End If
					Next 
				Case MsgBoxResult.Cancel
					
			End Select
		End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		subHELPOpen("html/050711v4.htm")
	End Sub
	
	Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_5.Click, _comSenPrn2_4.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click, _comSenPrn2_1.Click, _comSenPrn2_0.Click
		
		Dim i, j As Integer
		
		' Tag picks the action: 0 done, 1 cancel, 2 check all, 3 uncheck all, 4 next page.
		Select Case CInt(eventSender.Tag)
			Case 0 '完了
				For j = 1 To gintRoom
					If chkSenPrn2(j).CheckState = System.Windows.Forms.CheckState.Checked Then
                        i = 1
                    End If
				Next 
				' i starts at 0 and becomes 1 only if some box is checked.
				If i = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbNewLine & vbNewLine & "教室を指定しないときは、全教室にチェックをつけてください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
					Exit Sub
				End If
				closetype = 1
				Me.Close()
				
			Case 1 'ｷｬﾝｾﾙ
				closetype = 2
				Me.Close()
				
			Case 2 '全選択
				' Only enabled boxes get checked, while clear-all below also unchecks disabled
				' ones.
				For j = 1 To gintRoom
					If chkSenPrn2(j).Enabled = True Then
						chkSenPrn2(j).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next 
				
			Case 3 '全解除
				For j = 1 To gintRoom
					chkSenPrn2(j).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next 
				
			Case 4 '表示頁切替
				' Hides the current page's range, then shows the next; e.g. with PagePer 100 and
				' PageNow 2 it hides rooms 101 to 200, stopping at gintRoom, and wraps to page 1
				' after PageMax.
				For j = ((PageNow - 1) * PagePer) + 1 To PageNow * PagePer
					If j > gintRoom Then
						Exit For
					End If
					chkSenPrn2(j).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then
					PageNow = 1
				End If
				For j = ((PageNow - 1) * PagePer) + 1 To PageNow * PagePer
					If j > gintRoom Then
						Exit For
					End If
					chkSenPrn2(j).Visible = True
				Next 
				
		End Select
	End Sub
	
	Private Sub frmAIR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim j As Integer
		
		
		' Grows the selection array to one slot per room while keeping existing flags, so the
		' boxes can be seeded from them.
		ReDim Preserve gintSELRoom(gintRoom)
        _comSenPrn2_5.Visible = False
        CheckBoxARM(chkSenPrn2, gintRoom)
        Combo2.Enabled = False
        sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

		Select Case gintPrnBANGO
			
			Case 42
				Command1.Left = 360
				_comSenPrn2_5.Visible = True
				
			Case 5 'クラス一覧指定ダミー
				
			Case 8 '教科書提出表
				
			Case 2
		End Select
		
		On Error Resume Next
		
		' Sizes are computed in twips (15 per pixel) and scaled by GSngSysFntHRatio; this first
		' width caps the layout at the parent window width less a margin.
		Me.Width = 1 / 15 * ((15 * mdi2019.Width) - 300 / GSngSysFntHRatio)
		
		WidthMax = 15 * Me.Width
		
		' Each column of 20 rooms takes 1500 twips, plus 1800 for margins; e.g. 45 rooms give 3
		' columns, 3*1500+1800 = 6300 twips.
		If gintRoom > 20 Then
			Me.Width = 1 / 15 * ((Int(gintRoom / 20) + 1) * 1500 + 1800) / GSngSysFntHRatio
			Me.Height = 1 / 15 * 6400 / GSngSysFntHRatio
		Else
			Me.Width = 1 / 15 * 6660 / GSngSysFntHRatio
			Me.Height = 1 / 15 * 3900 / GSngSysFntHRatio
		End If
		
		If 15 * Me.Width < 8000 / GSngSysFntHRatio Then
			Me.Width = 1 / 15 * 8000 / GSngSysFntHRatio
			WidthMax = 15 * Me.Width
		End If
		
		' When the wanted width reaches the cap, the form is cut to the whole 1500-twip columns
		' that fit and moved to the top-left corner.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = 1 / 15 * ((Int((WidthMax - 600) / 1500) * 1500 + 1800) + 800) / GSngSysFntHRatio
			PageMax = Int(((Int(gintRoom / 20) + 1) * 1500 + 600) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		
		If 15 * Me.Width < 6660 / GSngSysFntHRatio Then
			Me.Width = 1 / 15 * 6660 / GSngSysFntHRatio
		End If
		
		WidthMax = 15 * Me.Width
		' Counts the columns that fit; e.g. WidthMax 8010 at ratio 1 gives Int(7410/1500)+1 = 5
		' columns, so PagePer 100. With 45 rooms, PageMax is Int(44/100)+1 = 1, and the page
		' button stays hidden.
		PageLow = Int((WidthMax - 600) * GSngSysFntHRatio / 1500) + 1
		PagePer = PageLow * 20
		PageMax = Int((gintRoom - 1) / PagePer) + 1
		PageNow = 1
        If PageMax > 1 Then
            _comSenPrn2_4.Visible = True
            _comSenPrn2_4.Enabled = True
            _comSenPrn2_4.Left = 1 / 15 * (WidthMax - 200 - (15 * _comSenPrn2_4.Width))
        Else
            _comSenPrn2_4.Visible = False
            _comSenPrn2_4.Enabled = False
        End If
		
		' Index 0 holds the designer checkbox; it is not a room and only supplies the width copied
		' to every room box.
		chkSenPrn2(0) = _chkSenPrn2_0
		For j = 1 To gintRoom
			chkSenPrn2(j).Enabled = False
			If gintRColorFlg = 0 Then
				chkSenPrn2(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn2(j).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(j).lngColor)
			End If
			' Position comes from p = (j-1) Mod PagePer: row p Mod 20, column Int(p/20). E.g. j =
			' 23 with PagePer 100 gives p 22, Top 3*250+500 = 1250 twips and Left 2*1500-1200 =
			' 1800 twips.
			chkSenPrn2(j).Top = 1 / 15 * (((((j - 1) Mod PagePer) Mod 20) + 1) * 250 + 500) / GSngSysFntHRatio
			chkSenPrn2(j).Left = 1 / 15 * ((Int(((j - 1) Mod PagePer) / 20) + 1) * 1500 - 1200) / GSngSysFntHRatio
			chkSenPrn2(j).Text = Trim(Room(j).strName)
			chkSenPrn2(j).Visible = (Int((j - 1) / (PagePer)) + 1) = PageNow
			chkSenPrn2(j).TabIndex = j
			chkSenPrn2(j).Height = 15
			chkSenPrn2(j).Width = chkSenPrn2(0).Width
			' Names of 6 or more characters lose 2 points, and 9 or more lose a further 1.5.
			If Len(Trim(Room(j).strName)) >= 6 Then
				chkSenPrn2(j).Font = NFontSize(chkSenPrn2(j).Font, chkSenPrn2(j).Font.SizeInPoints - 2)
				If Len(Trim(Room(j).strName)) >= 9 Then
					chkSenPrn2(j).Font = NFontSize(chkSenPrn2(j).Font, chkSenPrn2(j).Font.SizeInPoints - 1.5)
				End If
			End If
			' The handler is detached while the stored flag is applied, so seeding cannot rewrite
			' gintSELRoom(j).FLG or run DoEvents during load.
			RemoveHandler chkSenPrn2(j).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
			chkSenPrn2(j).CheckState = gintSELRoom(j).FLG
			AddHandler chkSenPrn2(j).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
		Next 
		
		Me.Controls.AddRange(chkSenPrn2)
		
		' Must follow the loop above, which disables every box first.
		Call subLblTeach()
		
	End Sub
	
	Private Sub frmAIR_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		Dim j, i As Integer
		
		' iNum 0 marks a cancelled selection; flags already changed by the per-box handler while
		' the dialog was open are not restored.
		If closetype = 2 Then '[×]ボタン押されたときはキャンセルと同じ
			gintSELRoom(0).iNum = 0
		Else
			i = 0
			For j = 1 To gintRoom
				' Rewrites every room's flag from its box and keeps the running count of checked
				' rooms in slot 0's iNum.
				If chkSenPrn2(j).CheckState = System.Windows.Forms.CheckState.Checked Then
					gintSELRoom(j).FLG = 1
					i = i + 1
					gintSELRoom(0).iNum = i
				Else
					gintSELRoom(j).FLG = 0
				End If
			Next 
		End If
	End Sub

    Private Sub frmAIR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every element, including the designer box held at index 0.
        Array.ForEach(chkSenPrn2, Sub(cBox) cBox.Dispose())
    End Sub
End Class
