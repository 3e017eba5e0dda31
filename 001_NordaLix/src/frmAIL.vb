' Shows one check box per lesson so the user can choose which lessons to print, and records the
' choice in prin.gintSELLesson. Load sizes the form, lays the boxes out 20 per column over as many
' pages as needed, restores earlier flags, and enables only lessons linked to a selected teacher.
' The buttons select, clear or page the boxes, or close the form. On close, OK writes one flag per
' lesson plus the checked count into element 0, while any other close only zeroes that count.
Imports VB = Microsoft.VisualBasic
Friend Class frmAIL
    ''' <summary>
    ''' Starts at 2 so closing by the window's close box is treated like Cancel; only the OK button
    ''' sets 1.
    ''' </summary>
    Private closetype As Integer = 2
	Private WidthMax As Integer
	Private PageNow As Integer
	Private PageLow As Integer
	Private PageMax As Integer
	''' <summary>
	''' Boxes per page: columns per page times 20 rows.
	''' </summary>
	Private PagePer As Integer
	Private LessonRes As Integer
	Public chkSenPrn2() As System.Windows.Forms.CheckBox
	
	'出力する科目にチェックがついているかの判定
	Private Sub subLblTeach()
		' Reused as the index over a Sentaku entry's CRLT list.
		Dim wflg As Integer
		
		Dim i As Integer
		Dim j As Integer
		
		' Boxes start disabled at load; a lesson becomes enabled when any regular or Sentaku class
		' pairs it with a teacher whose selection flag is above 0. Lesson numbers outside
		' 1..gintLesson are ignored so they cannot index past the array.
		For i = 1 To 定義.gintTeach
			If prin.gintSELTeach(i).FLG > 0 Then
				For j = 1 To 定義.gintJyugyo
					If 定義.JUGYO(j).CRLT.intT = i Then
						If 定義.JUGYO(j).CRLT.intL > 0 And 定義.JUGYO(j).CRLT.intL <= 定義.gintLesson Then
							chkSenPrn2(定義.JUGYO(j).CRLT.intL).Enabled = True
						End If
					End If
				Next 
				For j = 1 To 定義.gintSJyugyo
					For wflg = 1 To 定義.Sentaku(j).intCRLTMAX
						If 定義.Sentaku(j).CRLT(wflg).intT = i Then
							If 定義.Sentaku(j).CRLT(wflg).intL > 0 And 定義.Sentaku(j).CRLT(wflg).intL <= 定義.gintLesson Then
								chkSenPrn2(定義.Sentaku(j).CRLT(wflg).intL).Enabled = True
							End If
						End If
					Next 
				Next 
			End If
		Next 
	End Sub
	
	'チェックボックス選択
	Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The sender's Tag is read as its slot in chkSenPrn2, keeping the flag index equal to the
        ' box index.
        Dim Index As Integer = eventSender.Tag
		
		If chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			prin.gintSELLesson(Index).FLG = 1
		Else
			prin.gintSELLesson(Index).FLG = 0
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	'選択ボタン学年指定ｵﾌﾟｼｮﾝ
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		Dim ii As Integer
		' Items 0 and 1 are not grade entries, and the Enabled test ignores events fired while
		' Load fills the list.
		If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
			'選択確認メッセージ
			Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の科目を追加します", MsgBoxStyle.OkCancel, "学年指定")
				Case MsgBoxResult.Ok
					For ii = 1 To 定義.gintLesson
						' Matching lessons are checked even if disabled, unlike Select All, which
						' touches only enabled boxes.
						If Trim(定義.Lesson(ii).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
							chkSenPrn2(ii).CheckState = System.Windows.Forms.CheckState.Checked
							prin.gintSELLesson(ii).FLG = 1
						End If
					Next 
				Case MsgBoxResult.Cancel
			End Select
		End If
	End Sub
	
	'ヘルプボタン
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		MainAndSub.subHELPOpen("html/050711v4.htm")
	End Sub
	
    Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_0.Click, _comSenPrn2_1.Click, _comSenPrn2_5.Click, _comSenPrn2_4.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click
		Dim index As Integer = eventSender.Tag
		Dim i As Integer
		Dim buf As Integer

        Select Case index
		
			'次へ
			'ボタン
			Case 0 'OK
				' buf ends as 1 if at least one box is checked; with none the form stays open.
				For i = 1 To 定義.gintLesson
					If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
						buf = 1
					End If
				Next 
				
				'科目にチェックがない時
				If buf = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "科目を指定しないときは、全科目にチェックをつけてください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
					Exit Sub
				End If
				
				closetype = 1 'それ以外?
				
				Me.Close()
				
			'キャンセルボタン
			Case 1
				closetype = 2
				Me.Close()
				
			'全選択
			Case 2 'all check
				For i = 1 To 定義.gintLesson
					If chkSenPrn2(i).Enabled = True Then
						chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next 
				
			'全解除
			Case 3
				For i = 1 To 定義.gintLesson
					chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next 
				
			'表示頁切替
			Case 4
				' Hides the current page's boxes, advances the page, wraps to 1 after PageMax,
				' then shows the new page. With 130 lessons and PagePer 120, page 2 shows 121..130
				' and the loop stops at 131.
				For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If i > 定義.gintLesson Then
						Exit For
					Else
						chkSenPrn2(i).Visible = False
					End If
				Next 
				
				'一つずらす
				PageNow = PageNow + 1
				
				'切替
				If PageMax < PageNow Then
					PageNow = 1
				End If
				
				For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If i > 定義.gintLesson Then
						Exit For
					Else
						chkSenPrn2(i).Visible = True
					End If
				Next 
				
			'変更分選択
			Case 5
		End Select
	End Sub
	
	'フォームロード
    Private Sub frmAIL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		
		'配列追加（なにやら状況から「変更分」ボタンを使用不可に）
		ReDim Preserve prin.gintSELLesson(定義.gintLesson + 1)
		
		'初めは変更分選択を利用不可
		Me._comSenPrn2_5.Visible = False
		
		'チェックボックス配列
		CntMake.CheckBoxARM(chkSenPrn2, 定義.gintLesson)
		
		'選択ボタン
		Combo2.Enabled = False
		MainAndSub.sComb2Set(Combo2, "")
		
		Combo2.Items.Insert(1, "学年指定")
		Combo2.SelectedIndex = 1
		Combo2.Enabled = True
		
		Select Case prin.gintPrnBANGO
			'時間割り表
			Case 42
				Command1.Left = 360
				Me._comSenPrn2_5.Visible = True
				'講座時間割り
			Case 5
				'担任時間割り
			Case 8
				'個人時間割
			Case 2
		End Select
		
		'フォームサイズ
		On Error Resume Next
        ' Widths below are worked in twips (15 per pixel, hence the 0.0667 factor) and divided by
        ' the font ratio; WidthMax first caps the form at the main window's width.
        Me.Width = My.Forms.mdi2019.Width - 20

        WidthMax = 15 * Me.Width
        If 定義.gintLesson > 20 Then
            ' One 1500-twip column per 20 lessons plus 1800 margin: 45 lessons give 3 columns,
            ' 6300 twips, 420 pixels at ratio 1.
            Me.Width = CInt(0.06666666666666667 * ((Int(定義.gintLesson / 20) + 1) * 1500 + 1800) / 定義.GSngSysFntHRatio)
            Me.Height = CInt(426.6666666666667 / 定義.GSngSysFntHRatio)
        Else
            Me.Width = CInt(533.3333333333334 / 定義.GSngSysFntHRatio)
            Me.Height = CInt(0.06666666666666667 * (定義.gintLesson * 250 + 1400) / 定義.GSngSysFntHRatio)
        End If

		'ワークエリアより小さくなったとき
		If 15 * Me.Width < 8000 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(533.3333333333334 / 定義.GSngSysFntHRatio)
			WidthMax = 15 * Me.Width
		End If
		
		'ワークエリアより大きくなったとき
		If 15 * Me.Width >= WidthMax Then
			' Too wide: keep only as many whole columns as fit in WidthMax less 600, and move the
			' form to the screen corner.
			Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 600) / 1500) * 1500 + 1800 + 800) / 定義.GSngSysFntHRatio)
			PageMax = CInt(Int(((Int(定義.gintLesson / 20) + 1) * 1500 + 600) / (15 * Me.Width) + 1))
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		
		If 15 * Me.Width < 8800 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(586.6666666666666 / 定義.GSngSysFntHRatio)
		End If
		
		WidthMax = 15 * Me.Width
		
		' Columns per page from the final width: 8800 twips at ratio 1 gives Int(8200/1500)+1 = 6,
		' so PagePer is 120.
		PageLow = CInt(Int((WidthMax - 600) * 定義.GSngSysFntHRatio / 1500) + 1)
		PagePer = PageLow * 20
		' Pages needed, rounded up: 130 lessons at 120 per page give Int(129/120)+1 = 2.
		PageMax = CInt(Int((定義.gintLesson - 1) / PagePer) + 1)
		
		PageNow = 1
		If PageMax > 1 Then
			Me._comSenPrn2_4.Visible = True
			
			Me._comSenPrn2_4.Enabled = True
			Me._comSenPrn2_4.Left = CInt(0.06666666666666667 * ((WidthMax - 200) - 15 * Me._comSenPrn2_4.Width))
		Else
			Me._comSenPrn2_4.Visible = False
			Me._comSenPrn2_4.Enabled = False
		End If
		
		' The designer's box fills slot 0 and serves as the width template; only slots
		' 1..gintLesson are laid out.
		chkSenPrn2(0) = Me._chkSenPrn2_0
		
		For i = 1 To 定義.gintLesson
			chkSenPrn2(i).Enabled = False
			If 定義.gintLColorFlg = 0 Then
				chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(i).lngColor)
			End If
			' Position within its page: lesson 45 with PagePer 60 is offset 44, so row 4 and
			' column 2, giving top 1750 and left 3300 twips before scaling.
			chkSenPrn2(i).Top = CInt(0.06666666666666667 * (((((i - 1) Mod PagePer) Mod 20) + 1) * 250 + 500) / 定義.GSngSysFntHRatio)
			chkSenPrn2(i).Left = CInt(0.06666666666666667 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1500 - 1200) / 定義.GSngSysFntHRatio)
			chkSenPrn2(i).Text = Trim(定義.Lesson(i).strName)
			
			If Int((i - 1) / PagePer) + 1 = PageNow Then
				chkSenPrn2(i).Visible = True
			Else
				chkSenPrn2(i).Visible = False
			End If
			
			chkSenPrn2(i).TabIndex = i
			chkSenPrn2(i).Width = chkSenPrn2(0).Width
			chkSenPrn2(i).Height = 15
			
			' Detaching the handler stops the restored flag from firing the change handler during
			' load; CheckState 0 and 1 match the flag's unchecked and checked values.
			RemoveHandler chkSenPrn2(i).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
			chkSenPrn2(i).CheckState = prin.gintSELLesson(i).FLG
			AddHandler chkSenPrn2(i).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
			
			' Names of 6 or more characters shrink by 2 points, and 9 or more by a further 1.5.
			If Len(Trim(定義.Lesson(i).strName)) >= 6 Then
				chkSenPrn2(i).Font = FandS.NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 2)
				If Len(Trim(定義.Lesson(i).strName)) >= 9 Then
					chkSenPrn2(i).Font = FandS.NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 1.5)
				End If
			End If
		Next 
		
		Me.Controls.AddRange(chkSenPrn2)
		Call subLblTeach()
	End Sub
	
	Private Sub frmAIL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Disposes every box in the array, slot 0 included.
		Array.ForEach(chkSenPrn2, Sub(cBox) cBox.Dispose())
	End Sub
	
	'フォームがクローズされるとき
    Private Sub frmAIL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i As Integer
		Dim wkcnt As Integer

        If closetype = 2 Then
            ' Cancel leaves each lesson's flag as it was and only sets the checked count to 0.
            prin.gintSELLesson(0).iNum = 0
        Else
            wkcnt = 0
            For i = 1 To 定義.gintLesson
                If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    prin.gintSELLesson(i).FLG = 1
                    wkcnt = wkcnt + 1
                    ' Updated at each checked box, so the final value is the total checked.
                    prin.gintSELLesson(0).iNum = wkcnt
                Else
                    prin.gintSELLesson(i).FLG = 0
                End If
            Next

        End If
    End Sub
End Class
