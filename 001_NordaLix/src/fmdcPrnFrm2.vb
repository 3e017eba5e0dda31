' Lets the user pick which classes to print and in what order. Each class has a check box and a
' text box holding its print-order number, both kept in step with gintPrnOptClass(i): FLG marks it
' as selected and iJUN holds its 1-based position, with gintPrnTjunMax tracking the highest
' position in use. Checking a box appends the class at the end of the order. Unchecking it closes
' the gap. Typing a number moves the class and shifts the others. Closing the form either goes
' back to a settings form without saving, or writes the order to Class_Renamed and
' WKintPrnOptClass before printing or returning.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class fmdcPrnFrm2
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' How the form was closed, read by FormClosing: 1 prints, 2 goes back without saving, 5
    ''' applies and goes back; Load resets it to 2.
    ''' </summary>
    Dim closetype As Integer = 2

    ''' <summary>
    ''' Width limits and paging state, all set in Load. Widths are in twips (15 per pixel). PageLow
    ''' is the number of 10-row columns per page and PagePer is the number of classes per page.
    ''' </summary>
    Dim WidthMax As Integer
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
	Dim classRes As Integer
	
    Public chkSenPrn2() As System.Windows.Forms.CheckBox
    Public comSenPrn2() As System.Windows.Forms.Button
    Public txtSenPrin() As System.Windows.Forms.TextBox
	
    ''' <summary>
    ''' Moves class iTD from its stored position to the number now typed in its text box, shifting
    ''' the selected classes in between by one so positions stay contiguous. Example: positions 1-4,
    ''' and the class at 4 is set to 2: the classes at 2 and 3 become 3 and 4, and the target
    ''' becomes 2.
    ''' </summary>
    Private Sub gintPrnOptClassR(ByVal iTD As Integer)
		
		Dim i As Integer
		Dim lngMIN As Integer
		Dim lngMAX As Integer
		
		If gintPrnOptClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then 
			lngMIN = CInt(Val(txtSenPrin(iTD).Text))
			lngMAX = gintPrnOptClass(iTD).iJUN
			For i = 1 To gintClass
				If gintPrnOptClass(i).FLG = 1 Then
					' The lower bound is inclusive and the upper bound exclusive, so the target
					' itself (at lngMAX) is not shifted before it is overwritten on the next
					' lines.
					If gintPrnOptClass(i).iJUN >= lngMIN And gintPrnOptClass(i).iJUN < lngMAX Then 
						gintPrnOptClass(i).iJUN = gintPrnOptClass(i).iJUN + 1
						txtSenPrin(i).Text = Trim(Str(gintPrnOptClass(i).iJUN))
					End If
				End If
			Next 
			gintPrnOptClass(iTD).iJUN = lngMIN
		ElseIf gintPrnOptClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			lngMIN = gintPrnOptClass(iTD).iJUN
			lngMAX = CInt(Val(txtSenPrin(iTD).Text))
            For i = 1 To gintClass
                If gintPrnOptClass(i).FLG = 1 Then
                    If gintPrnOptClass(i).iJUN > lngMIN And gintPrnOptClass(i).iJUN <= lngMAX Then
                        gintPrnOptClass(i).iJUN = gintPrnOptClass(i).iJUN - 1
                        txtSenPrin(i).Text = Trim(Str(gintPrnOptClass(i).iJUN))
                    End If
                End If
            Next
			gintPrnOptClass(iTD).iJUN = lngMAX
		End If
	End Sub
	
	''' <summary>
	''' Removes class iTD from the order: clears its number, flag and text, then decrements every
	''' position at or above the removed one. Example: 1,2,3 with 2 removed leaves 1,2. Positions
	''' are shifted whatever a class's FLG is.
	''' </summary>
	Private Sub gintPrnOptClassD(ByVal iTD As Integer)
		
		Dim i As Integer
		Dim lngMIN As Integer
		Dim lngMAX As Integer
		
		lngMIN = gintPrnOptClass(iTD).iJUN
		gintPrnOptClass(iTD).iJUN = 0
		gintPrnOptClass(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		lngMAX = 0
		On Error Resume Next
		For i = 1 To gintClass
			' When lngMIN is 0 the class had no position, so nothing shifts and only the maximum
			' is recomputed.
			If lngMIN > 0 And lngMIN <= gintPrnOptClass(i).iJUN Then 
				If gintPrnOptClass(i).iJUN > 0 Then
					gintPrnOptClass(i).iJUN = gintPrnOptClass(i).iJUN - 1
					txtSenPrin(i).Text = Trim(Str(gintPrnOptClass(i).iJUN))
				End If
			End If
			If gintPrnOptClass(i).iJUN > lngMAX Then lngMAX = gintPrnOptClass(i).iJUN
		Next 
		' The highest remaining position becomes the next free slot for the check-box handler.
		gintPrnTjunMax = lngMAX
	End Sub
	
    Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Static, so the gap warning is shown only once until a number is assigned successfully
        ' again.
        Static wfMSGflg As Integer

        Dim ii As Integer
        ' Tag holds the class index shared by the check box and its text box.
        ii = eventSender.Tag
        If chkSenPrn2(ii).CheckState = 1 Then
            gintPrnOptClass(ii).FLG = 1
            ' A class that still has a stored position keeps it. Otherwise it gets gintPrnTjunMax
            ' + 1.
            If gintPrnOptClass(ii).iJUN > 0 Then
                txtSenPrin(ii).Text = Trim(Str(gintPrnOptClass(ii).iJUN))
            Else
                '本来は欠番は許容されていないが、過去の印刷順が0（旧データ）の時は必ず0なので、それを救済する
                If gintPrnTjunMax >= gintClass Then
                    If wfMSGflg = 0 Then
                        MsgBox("印刷の番号指定に欠番があります。一度[全解除]をおこなってから指定してください。", MsgBoxStyle.Exclamation, "印刷順のエラー")
                        wfMSGflg = 1
                    End If
                Else
                    wfMSGflg = 0
                    gintPrnTjunMax = gintPrnTjunMax + 1
                    gintPrnOptClass(ii).iJUN = gintPrnTjunMax
                    txtSenPrin(ii).Text = Trim(Str(gintPrnOptClass(ii).iJUN))
                End If
            End If
        Else
            ' Unchecking removes the number and closes the gap.
            Call gintPrnOptClassD(ii)
        End If
	End Sub
	
	
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged

        Dim i As Integer

        ' Load disables the combo while filling it, so selections made during setup are ignored.
        If Combo2.Enabled = False Then Exit Sub
        ' Index 1 is the placeholder inserted in Load. Only later entries name a grade.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    For i = 1 To gintClass
                        ' On OK, every class whose strZoku1 matches the chosen grade is checked.
                        ' Classes already checked stay checked.
                        If Trim(Class_Renamed(i).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn2(i).CheckState = 1
                            gintPrnOptClass(i).FLG = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
                    '取り消し
            End Select
        End If
    End Sub
	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call subHELPOpen("html/0508235c.htm")

    End Sub

    ''' <summary>
    ''' One handler for all command buttons, dispatched on Tag.
    ''' </summary>
    Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_0.Click, _comSenPrn2_6.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click, _comSenPrn2_5.Click, _comSenPrn2_1.Click, _comSenPrn2_4.Click

        Dim intTerget As Integer
        Dim i As Integer
        Dim j As Integer
        intTerget = eventSender.Tag

        Select Case intTerget
            Case 0, 6
                For j = 1 To gintClass
                    ' i starts at 0 and is used only as a found flag: any checked box sets it to
                    ' 1.
                    If chkSenPrn2(j).CheckState = 1 Then i = 1
                Next
                If i = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", , "印刷対象を選択してください")
                    Exit Sub
                Else
                    ' Tag 0 prints after closing and Tag 6 applies and returns.
                    If intTerget = 0 Then
                        closetype = 1
                    Else
                        closetype = 5
                    End If
                    Me.Close()
                End If

            Case 1
                closetype = 2
                Me.Close()

            Case 2 '全選択
                For j = 1 To gintClass
                    ' Disabled boxes (classes excluded in Load) are skipped.
                    If chkSenPrn2(j).Enabled Then
                        chkSenPrn2(j).CheckState = 1
                        gintPrnOptClass(j).FLG = 1
                    End If
                Next

            Case 3 '全解除
                For j = 1 To gintClass
                    chkSenPrn2(j).CheckState = 0
                    gintPrnOptClass(j).FLG = 0
                Next

            Case 4
                ' Hides the current page's controls. Example: with PagePer 30 and page 2, indexes
                ' 31 to 60 are hidden, stopping early past gintClass.
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintClass Then Exit For
                    chkSenPrn2(j).Visible = False
                    txtSenPrin(j).Visible = False
                Next
                PageNow = PageNow + 1
                ' Paging wraps from the last page back to page 1.
                If PageMax < PageNow Then PageNow = 1
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintClass Then Exit For
                    chkSenPrn2(j).Visible = True
                    txtSenPrin(j).Visible = True
                Next

        End Select

    End Sub
	
    Private Sub fmdcPrnFrm2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The arrays start empty and are sized by the CntMake helpers. Slot 0 is then set to the
        ' designer control, whose Width is copied to every generated one.
        ReDim chkSenPrn2(-1)
        comSenPrn2 = New System.Windows.Forms.Button() {_comSenPrn2_0, _comSenPrn2_1, _comSenPrn2_2, _comSenPrn2_3, _comSenPrn2_4, _comSenPrn2_5, _comSenPrn2_6}
        ReDim txtSenPrin(-1)

        Dim j As Short
        Dim work2 As Short

        comSenPrn2(5).Visible = False

        Call CntMake.CheckBoxARM(chkSenPrn2, gintClass)
        chkSenPrn2(0) = _chkSenPrn2_0
        Call CntMake.TextBoxARM(txtSenPrin, gintClass)
        txtSenPrin(0) = _txtSenPrin_0
        work2 = 0 '授業が設定されている時のフラグ
        closetype = 2 '1:印刷後戻る 2:戻る　5:適用して戻る
        '   印刷順の変数をクリア
        gintPrnTjunMax = 0
        ' Called with both the working table and the saved ordered table. Afterwards
        ' gintPrnOptClass is read as the stored selection and order.
        Call TprnTBLSet(gintPrnOptClass, WKintPrnOptClass, gintClass, 1)
        '    学年設定まわり

        Combo2.Enabled = False
        ' sComb2Set fills the combo, then the "学年指定" placeholder is inserted at index 1 and
        ' selected before the combo is re-enabled.
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Select Case gintPrnBANGO

            Case 2

            Case 5

            Case 8

            ' Only print type 42 shows button 5 and moves the help button over.
            Case 42
                Command1.Left = 360
                comSenPrn2(5).Visible = True

        End Select

        'クラスの設定の時に、適用して戻るボタンが適用する仕様だったため、正課操作での仕様に合わせるような形として「HTMLへ」を選択した場合を考慮（暫定）
		Me.Text = gstrPrnCapName
		comSenPrn2(0).Text = gstrComCapName
		
        ' From here on, runtime errors in Load are skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        ' The starting width comes from the parent MDI window, less 300 twips, and becomes the
        ' first WidthMax.
        Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		'１画面覧に何人入るか・・・事前必要幅
		If gintClass > 10 Then
            ' Each block of 10 classes needs one 1600-twip column, plus 1800 twips for margins and
            ' buttons.
            Me.Width = CInt(1 / 15 * ((Int(gintClass / 10) + 1) * 1600 + 1800) / GSngSysFntHRatio)
			Me.Height = CInt(4100 / 15 / GSngSysFntHRatio)
		Else
            Me.Width = CInt(6660 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(3900 / 15 / GSngSysFntHRatio)
		End If
        If 15 * Me.Width < 6000 / 9000 * 8000 Then
            Me.Width = CInt(8000 / 15 / GSngSysFntHRatio)
            WidthMax = 15 * Me.Width
        End If
		        
        ' If the wanted width reaches the limit, it is cut to the number of whole columns that fit
        ' and the form moves to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt(1 / 15 * ((Int((WidthMax - 600) / 1600) * 1600) + 1800 + 800) / GSngSysFntHRatio)
            PageMax = Int(((Int(gintClass / 10) + 1) * 1600 + 600) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		'1ページ分の最低幅
		If 15 * Me.Width < 6660 / GSngSysFntHRatio Then
            Me.Width = CInt(6660 / 15 / GSngSysFntHRatio) '444
		End If
		WidthMax = 15 * Me.Width
		
		' Columns per page at 1700 twips each after a 600-twip margin. PageMax is the ceiling of
		' gintClass / PagePer. Example: 45 classes with PagePer 30 gives Int(74 / 30) = 2 pages.
		PageLow = Int((WidthMax - 600) * GSngSysFntHRatio / 1700) + 1
		PagePer = PageLow * 10
		PageMax = Int((gintClass + PagePer - 1) / PagePer)
		PageNow = 1
		
		' The next-page button appears only when the classes need more than one page and is
		' right-aligned 200 twips from the edge.
		If PageMax > 1 Then
			comSenPrn2(4).Visible = True
			comSenPrn2(4).Enabled = True
            comSenPrn2(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn2(4).Width))
		Else
			comSenPrn2(4).Visible = False
			comSenPrn2(4).Enabled = False
        End If

        ControlCheckStateChanged(chkSenPrn2, AddressOf chkSenPrn2_CheckStateChanged)
        ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        For j = 1 To gintClass
            If gintCColorFlg = 0 Then
                ' &H80000012 is passed to FromOle when class colouring is off. Otherwise each
                ' class's own lngColor is used.
                chkSenPrn2(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn2(j).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(j).lngColor)
            End If
            ' Row is ((j - 1) Mod PagePer) Mod 10, placed at (row + 1) * 250 + 500 twips. The
            ' column is 1700 twips wide. Example: j = 13 and PagePer 30 give row 2, top 1250,
            ' column 1, left 2400 twips, and the text box 400 twips further left.
            chkSenPrn2(j).Top = CInt(1 / 15 * (((((j - 1) Mod PagePer) Mod 10) + 1) * 250 + 500) / GSngSysFntHRatio)
            chkSenPrn2(j).Left = CInt(1 / 15 * ((Int(((j - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / GSngSysFntHRatio)
            chkSenPrn2(j).Text = Trim(Class_Renamed(j).strName)
            chkSenPrn2(j).Visible = (Int((j - 1) / PagePer) + 1) = PageNow
            chkSenPrn2(j).TabIndex = j
            '
            chkSenPrn2(j).Height = 15
            chkSenPrn2(j).Width = chkSenPrn2(0).Width
			'半角の文字数なら "文字数 -2"
            If Len(Trim(Class_Renamed(j).strName)) >= 6 Then
                chkSenPrn2(j).Font = NFontSize(chkSenPrn2(j).Font, chkSenPrn2(j).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(j).strName)) >= 9 Then chkSenPrn2(j).Font = NFontSize(chkSenPrn2(j).Font, chkSenPrn2(j).Font.SizeInPoints - 1.5)
            End If
            '
            txtSenPrin(j).Top = CInt(1 / 15 * (((((j - 1) Mod PagePer) Mod 10) + 1) * 250 + 500) / GSngSysFntHRatio)
            txtSenPrin(j).Left = CInt(1 / 15 * ((Int(((j - 1) Mod PagePer) / 10) + 1) * 1700 - 1400) / GSngSysFntHRatio)
            txtSenPrin(j).Visible = (Int((j - 1) / PagePer) + 1) = PageNow
            txtSenPrin(j).TabIndex = j
            txtSenPrin(j).Height = 13
            txtSenPrin(j).Width = txtSenPrin(0).Width
            ' Only stored positions in 1..gintClass are kept. Anything else resets the class to
            ' unselected with no number.
            If (gintPrnOptClass(j).iJUN > 0) And (gintPrnOptClass(j).iJUN <= gintClass) Then
                txtSenPrin(j).Text = Trim(Str(gintPrnOptClass(j).iJUN))
                gintPrnOptClass(j).FLG = 1
            Else
                gintPrnOptClass(j).iJUN = 0
                gintPrnOptClass(j).FLG = 0
                txtSenPrin(j).Text = ""
            End If
            chkSenPrn2(j).CheckState = gintPrnOptClass(j).FLG
            ' For print type 55, classes for which fintCMPInHn returns non-zero are disabled and
            ' unchecked. work2 records whether any class stayed usable.
            If (gintPrnBANGO = 55) And (fintCMPInHn(InClass(j), HnClass(j), InClass2(j), HnClass2(j)) <> 0) Then '個人適用を行っているクラスは欠席にする
                txtSenPrin(j).Enabled = False
                chkSenPrn2(j).Enabled = False
                chkSenPrn2(j).CheckState = 0
            Else
                work2 = 1
            End If
        Next
        If work2 = 0 Then
            If gintClass > 0 Then
                MsgBox("印刷対象になる授業を変更されたクラスがありません。振り替えの作業を行ったあとで印刷を行ってください。", vbExclamation, "印刷対象がありません")
            Else
                MsgBox("クラスが登録されていません。", vbExclamation, "印刷対象がありません")
            End If
        Else
            ' The guide text is shown only the first time, controlled by MESfmdcPrnFrm2.
            If MESfmdcPrnFrm2 = 0 Then
                gstrGuideMES(1) = "チェックを付けてクラスを指定します。チェックした順番になります。" & vbCrLf & vbCrLf & "番号を変更して順番を変えることもできます。「全解除」や「全選択」などまとめての処理も可能です。" & vbCrLf & vbCrLf & "「全解除」してから、コンボボックスで対象のみにチェックを付けることもできます"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
                MESfmdcPrnFrm2 = 1
            End If
        End If

        ' The generated controls only appear once they are added to the form's control collection.
        Me.Controls.AddRange(chkSenPrn2)
        Me.Controls.AddRange(txtSenPrin)


    End Sub


    Private Sub fmdcPrnFrm2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim i, j As Integer


        On Error Resume Next


        ' Back without saving: the settings form to reopen depends on the first button's caption
        ' and gintFileflg.
        If closetype = 2 Then
            If comSenPrn2(0).Text <> "HTMLへ" Then
                If gintFileflg = 0 Then
                    fmdcPrnSettei.Show
                Else
                    fmdcPrnSettei1.Show
                End If
            Else
                fmdcPrnSettei2.Show
            End If


        Else
            ' Committing: FLG is taken from the check boxes, and each class's position is copied
            ' into Class_Renamed(j).intPRTJun.
            For i = 1 To gintClass
                If chkSenPrn2(i).CheckState = 1 Then
                    gintPrnOptClass(i).FLG = 1
                Else
                    gintPrnOptClass(i).FLG = 0
                End If
            Next

            For j = 1 To gintClass
                Class_Renamed(j).intPRTJun = gintPrnOptClass(j).iJUN
            Next
            ' Rebuilds WKintPrnOptClass indexed by print position, with iNum holding the class
            ' index. Example: class 3 at position 1 and class 1 at position 2 give WK(1).iNum = 3,
            ' WK(2).iNum = 1, and WK(0).iNum = 2 as the count.
            ReDim WKintPrnOptClass(gintClass + 1)
            For i = 1 To gintClass
                ' Positions up to gintPrnTjunMax are filled by searching for the class holding
                ' each one. Later slots are marked empty.
                If i <= gintPrnTjunMax Then
                    For j = 1 To gintClass
                        If gintPrnOptClass(j).iJUN = i Then
                            WKintPrnOptClass(i) = gintPrnOptClass(j)
                            WKintPrnOptClass(i).iNum = j
                            Exit For
                        End If
                    Next
                Else
                    WKintPrnOptClass(i).FLG = 0
                    WKintPrnOptClass(i).iNum = 0
                End If
            Next
            WKintPrnOptClass(0).iNum = gintPrnTjunMax

            ' The form is hidden before printing or opening the settings form.
            Me.Visible = False
            If closetype = 1 Then
                Call CDLinsatu()
            Else
                If comSenPrn2(0).Text <> "HTMLへ" Then
                    If gintFileflg = 0 Then
                        fmdcPrnSettei.Show
                    Else

                        fmdcPrnSettei1.Show
                        ' Pending messages are processed before fmdcPrnSettei1's Activated handler
                        ' is called directly.
                        Application.DoEvents()
                        fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())

                    End If
                Else

                    fmdcPrnSettei2.Show
                End If
            End If
        End If

    End Sub


    Private enterRunning As Boolean
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Tag gives the class index.
        Dim Index As Integer = eventSender.Tag

        ' enterRunning stops re-entry while this handler changes the check state and selection.
        If enterRunning = True Then
            Return
        End If
        enterRunning = True

        ' Entering an empty box checks the class, and the check-box handler gives it the next
        ' number.
        If txtSenPrin(Index).Text = "" Then chkSenPrn2(Index).CheckState = 1
        ' Removing the default and cancel buttons lets Enter and Esc reach KeyPress instead of
        ' closing the form.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Call Text_Sel(txtSenPrin(Index))
        enterRunning = False
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer
        Dim Inadd As Integer
        KeyAscii = Asc(eventArgs.KeyChar)
        Inadd = eventSender.Tag
        '===========KeyAscii===================
        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Inadd), New System.EventArgs())
            comSenPrn2(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Inadd).Text = Trim(Str(gintPrnOptClass(Inadd).iJUN))
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Inadd), New System.EventArgs())

            comSenPrn2(0).Focus()
        End If
        '===================================
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key zeroed above is swallowed so it is not typed into the box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True

        End If

    End Sub

    Private leaveRunning As Boolean
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag

        If leaveRunning = True Then
            Return
        End If
        leaveRunning = True

        '========半角に============
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow)
        '=========================
        If txtSenPrin(Index).Text = "" Then
            ' Clearing the number deselects the class, which renumbers the rest.
            chkSenPrn2(Index).CheckState = 0
        Else
            ' Numbers above the current maximum are clamped to it. Numbers below 1 revert to the
            ' stored position. Example: with a maximum of 4, typing 9 becomes 4 before the move.
            If Val(txtSenPrin(Index).Text) > gintPrnTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(gintPrnOptClass(Index).iJUN))
            End If
            Call gintPrnOptClassR(Index) '最後には正しく順序
        End If

        ' The default and cancel buttons cleared on Enter are restored.
        Me.AcceptButton = comSenPrn2(0)
        Me.CancelButton = comSenPrn2(1)
        leaveRunning = False
    End Sub

    Private Sub fmdcPrnFrm2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The generated controls are disposed when the form closes, followed by a forced garbage
        ' collection.
        Array.ForEach(chkSenPrn2, Sub(cbox) cbox.Dispose)
        Array.ForEach(txtSenPrin, Sub(tbox) tbox.Dispose)
        GC.Collect()
    End Sub

End Class
