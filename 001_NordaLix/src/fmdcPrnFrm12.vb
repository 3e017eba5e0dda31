' Holds the print-order screen where classes and teachers are ticked for printing and each ticked
' one gets an order number. Classes take numbers 1..gintPrnCjunMax and teachers follow them, so a
' teacher's box shows its own rank plus gintPrnCjunMax. Load rebuilds a gap-free order from the
' stored intPRTJun values and lays the check boxes out in pages. The tick handlers, text-box
' handlers and helper routines then keep prin.gintPrnOptClass2 and prin.gintPrnOptTeach2
' contiguous as items are added, removed or moved. On closing, the order is written back and
' packed into the WKintPrnOpt arrays, indexed by order number, for printing or for the settings
' form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class fmdcPrnFrm12
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' MeHeight is the height given to the class block, and the teacher rows are pushed down by it.
	''' MeWidth is the smallest width that fits every class column.
	''' </summary>
	Dim MeHeight, MeWidth As Integer
	''' <summary>
	''' 2 means cancel, 1 means print, and 5 means apply and go back to the settings form.
	''' FormClosing branches on this value, and closing the window from its title bar leaves it at
	''' 2.
	''' </summary>
	Dim closetype As Integer = 2
	''' <summary>
	''' Widest allowed form width, in the 15-per-pixel units that the layout constants use.
	''' </summary>
	Dim WidthMax As Integer

	''' <summary>
	''' PageMax is the page count and PageNow the page on show. PageLow is the number of columns per
	''' page. PagePerC (6 rows per column) and PagePerT (12 rows per column) give how many classes
	''' and teachers fit on one page.
	''' </summary>
	Dim PageMax As Integer
	Dim PageLow As Integer
	Dim PageNow As Integer
	Dim PagePerC As Integer
	Dim PagePerT As Integer
	Dim teaRes As Integer

	''' <summary>
	''' Slot 0 of each control array is the designer control and slots 1..count are built at load.
	''' Each control's Tag is its slot, and the handlers read Tag to find the item.
	''' </summary>
	Public chkSenPrn1() As CheckBox
	Public chkSenPrn2() As CheckBox
	Public comSenPrn1() As Button
	Public txtSenPrin1() As TextBox
	Public txtSenPrin2() As TextBox
	''' <summary>
	''' Moves class iTD to the number typed in its box and shifts the classes in between by one, so
	''' the numbers stay 1..gintPrnCjunMax with no gaps or duplicates. Only classes with FLG 1 are
	''' shifted.
	''' </summary>
	Private Sub gintPrnOptClass2R(ByVal iTD As Integer)

		Dim ii, i, j As Integer
		' Moving to an earlier number: every class in [new, old) moves up one. Example: going from
		' 5 to 2 turns 2,3,4 into 3,4,5, and then iTD takes 2. iTD is not shifted because its own
		' number equals the excluded upper end.
		If prin.gintPrnOptClass2(iTD).iJUN > Val(txtSenPrin2(iTD).Text) Then
			i = Val(txtSenPrin2(iTD).Text)
			j = prin.gintPrnOptClass2(iTD).iJUN
			For ii = 1 To 定義.gintClass
				If prin.gintPrnOptClass2(ii).FLG = 1 Then
					If prin.gintPrnOptClass2(ii).iJUN >= i And prin.gintPrnOptClass2(ii).iJUN < j Then
						prin.gintPrnOptClass2(ii).iJUN = prin.gintPrnOptClass2(ii).iJUN + 1
						txtSenPrin2(ii).Text = Trim(Str(prin.gintPrnOptClass2(ii).iJUN))
					End If
				End If
			Next 
			prin.gintPrnOptClass2(iTD).iJUN = i
		ElseIf prin.gintPrnOptClass2(iTD).iJUN < Val(txtSenPrin2(iTD).Text) Then 
			i = prin.gintPrnOptClass2(iTD).iJUN
			j = Val(txtSenPrin2(iTD).Text)
			For ii = 1 To 定義.gintClass
				If prin.gintPrnOptClass2(ii).FLG = 1 Then
					If prin.gintPrnOptClass2(ii).iJUN > i And prin.gintPrnOptClass2(ii).iJUN <= j Then
						prin.gintPrnOptClass2(ii).iJUN = prin.gintPrnOptClass2(ii).iJUN - 1
						txtSenPrin2(ii).Text = Trim(Str(prin.gintPrnOptClass2(ii).iJUN))
					End If
				End If
			Next 
			prin.gintPrnOptClass2(iTD).iJUN = j
		End If

	End Sub

	''' <summary>
	''' Removes class iTD from the order and closes the gap. Every class numbered above it drops by
	''' one. The new highest number becomes gintPrnCjunMax.
	''' </summary>
	Private Sub gintPrnOptClass2D(ByVal iTD As Integer)

		Dim i, ii, cMax As Integer
		i = prin.gintPrnOptClass2(iTD).iJUN
		prin.gintPrnOptClass2(iTD).iJUN = 0
		prin.gintPrnOptClass2(iTD).FLG = 0
		txtSenPrin2(iTD).Text = ""
		cMax = 0
		For ii = 1 To 定義.gintClass
			' i is 0 when the class had no number, and then nothing shifts. iTD itself is already
			' 0, so it is never shifted.
			If i > 0 And i <= prin.gintPrnOptClass2(ii).iJUN Then
				If prin.gintPrnOptClass2(ii).iJUN > 0 Then
					prin.gintPrnOptClass2(ii).iJUN = prin.gintPrnOptClass2(ii).iJUN - 1
					txtSenPrin2(ii).Text = Trim(Str(prin.gintPrnOptClass2(ii).iJUN))
				End If
			End If
			If cMax < prin.gintPrnOptClass2(ii).iJUN Then cMax = prin.gintPrnOptClass2(ii).iJUN
		Next 
		' The teacher boxes show rank plus gintPrnCjunMax, so every numbered teacher is redrawn
		' once the class count shrinks.
		prin.gintPrnCjunMax = cMax
		For ii = 1 To 定義.gintTeach
			If prin.gintPrnOptTeach2(ii).iJUN > 0 Then txtSenPrin1(ii).Text = Trim( _
					CStr(Str(prin.gintPrnOptTeach2(ii).iJUN) + prin.gintPrnCjunMax))
		Next

	End Sub

	''' <summary>
	''' Same move logic as gintPrnOptClass2R, but for teachers. The typed value is a display number,
	''' so gintPrnCjunMax is subtracted first to get the teacher's own rank. Example: with 3
	''' classes, typing 5 means rank 2.
	''' </summary>
	Private Sub gintPrnOptTeach2R(ByVal iTD As Integer)

		Dim ii, i, j As Integer
		If prin.gintPrnOptTeach2(iTD).iJUN > Val(txtSenPrin1(iTD).Text) - prin.gintPrnCjunMax Then
			i = Val(txtSenPrin1(iTD).Text) - prin.gintPrnCjunMax
			j = prin.gintPrnOptTeach2(iTD).iJUN
			For ii = 1 To 定義.gintTeach
				If prin.gintPrnOptTeach2(ii).FLG = 1 Then
					If prin.gintPrnOptTeach2(ii).iJUN >= i And prin.gintPrnOptTeach2(ii).iJUN < j Then
						prin.gintPrnOptTeach2(ii).iJUN = prin.gintPrnOptTeach2(ii).iJUN + 1
						txtSenPrin1(ii).Text = Trim(CStr(Str(prin.gintPrnOptTeach2(ii).iJUN) + prin.gintPrnCjunMax))
					End If
				End If
			Next 
			prin.gintPrnOptTeach2(iTD).iJUN = i
		ElseIf prin.gintPrnOptTeach2(iTD).iJUN < Val(txtSenPrin1(iTD).Text) - prin.gintPrnCjunMax Then 
			i = prin.gintPrnOptTeach2(iTD).iJUN
			j = Val(txtSenPrin1(iTD).Text) - prin.gintPrnCjunMax
			For ii = 1 To 定義.gintTeach
				If prin.gintPrnOptTeach2(ii).FLG = 1 Then
					If prin.gintPrnOptTeach2(ii).iJUN > i And prin.gintPrnOptTeach2(ii).iJUN <= j Then
						prin.gintPrnOptTeach2(ii).iJUN = prin.gintPrnOptTeach2(ii).iJUN - 1
						txtSenPrin1(ii).Text = Trim(CStr(Str(prin.gintPrnOptTeach2(ii).iJUN) + prin.gintPrnCjunMax))
					End If
				End If
			Next 
			prin.gintPrnOptTeach2(iTD).iJUN = j
		End If

	End Sub

	''' <summary>
	''' Removes teacher iTD from the order and shifts later teachers down by one. It recomputes
	''' gintPrnTjunMax from the highest rank left. The class numbers are not affected.
	''' </summary>
	Private Sub gintPrnOptTeach2D(ByVal iTD As Integer)

		Dim i, ii, cMax As Integer
        Dim opQ As Object
        i = prin.gintPrnOptTeach2(iTD).iJUN
		prin.gintPrnOptTeach2(iTD).iJUN = 0
		prin.gintPrnOptTeach2(iTD).FLG = 0
		txtSenPrin1(iTD).Text = Trim("")
		cMax = 0
		For ii = 1 To 定義.gintTeach
			If i > 0 And i <= prin.gintPrnOptTeach2(ii).iJUN Then
				If prin.gintPrnOptTeach2(ii).iJUN > 0 Then
					prin.gintPrnOptTeach2(ii).iJUN = prin.gintPrnOptTeach2(ii).iJUN - 1
					' The shifted rank is shown with the class count added, to match the numbering
					' in the text boxes.
					opQ = prin.gintPrnOptTeach2(ii).iJUN + prin.gintPrnCjunMax
					txtSenPrin1(ii).Text = Trim(Str(opQ))
				End If
			End If
			If cMax < prin.gintPrnOptTeach2(ii).iJUN Then cMax = prin.gintPrnOptTeach2(ii).iJUN
		Next 
		prin.gintPrnTjunMax = cMax

	End Sub

    ''' <summary>
    ''' teacherMsgShown and classMsgShown are one-shot warning flags. txtSenPrin1EnterRunning, txtSenPrin1LeaveRunning, txtSenPrin2EnterRunning and txtSenPrin2LeaveRunning stop the enter and leave handlers
    ''' from re-entering themselves.
    ''' </summary>
    Private teacherMsgShown, classMsgShown As Integer
    Private txtSenPrin1EnterRunning, txtSenPrin1LeaveRunning, txtSenPrin2EnterRunning, txtSenPrin2LeaveRunning As Boolean
    ''' <summary>
    ''' Ticking a teacher keeps its existing rank or appends it after the current last teacher.
    ''' Unticking removes it through gintPrnOptTeach2D.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        ' Slot 0 is the designer control and is not part of the order.
        If Index = 0 Then Exit Sub
        If chkSenPrn1(Index).CheckState = CheckState.Checked Then
            prin.gintPrnOptTeach2(Index).FLG = 1
            If prin.gintPrnOptTeach2(Index).iJUN > 0 Then
                txtSenPrin1(Index).Text = Trim(Str(prin.gintPrnOptTeach2(Index).iJUN + prin.gintPrnCjunMax))
            Else
                ' When no new rank can be given, the teacher keeps FLG 1 but gets no number.
                If prin.gintPrnTjunMax >= 定義.gintTeach + prin.gintPrnCjunMax Then
                    ' teacherMsgShown shows the warning once per run of failed ticks, so ticking many boxes at
                    ' once gives one message. The next successful tick rearms it.
                    If teacherMsgShown = 0 Then
                        MsgBox("印刷の番号指定に欠番があります。一度全解除をおこなってから指定してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "印刷順のエラー")
                        teacherMsgShown = 1
                    End If
                Else
                    teacherMsgShown = 0
                    prin.gintPrnTjunMax = prin.gintPrnTjunMax + 1
                    prin.gintPrnOptTeach2(Index).iJUN = prin.gintPrnTjunMax
                    txtSenPrin1(Index).Text = Trim(Str(prin.gintPrnOptTeach2(Index).iJUN + prin.gintPrnCjunMax))
                End If
            End If
        Else
            ' Unticking also runs when comSenPrn1 button 3 clears every box, so each cleared
            ' teacher closes its gap one at a time.
            gintPrnOptTeach2D(Index)
        End If

    End Sub
    ''' <summary>
    ''' Class counterpart of chkSenPrn1_CheckStateChanged. New classes are appended at
    ''' gintPrnCjunMax + 1, and gintPrnOptClass2D handles unticking.
    ''' </summary>
    Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer
        Index = eventSender.Tag
        If Index = 0 Then Exit Sub
        If chkSenPrn2(Index).CheckState = CheckState.Checked Then
            prin.gintPrnOptClass2(Index).FLG = 1
            If prin.gintPrnOptClass2(Index).iJUN > 0 Then
                txtSenPrin2(Index).Text = Trim(Str(prin.gintPrnOptClass2(Index).iJUN))
            Else
                ' gintPrnCjunMax cannot pass the number of classes. At that limit a new tick only
                ' shows the one-shot warning.
                If prin.gintPrnCjunMax >= 定義.gintClass Then
                    If classMsgShown = 0 Then
                        MsgBox("印刷の番号指定に欠番があります。一度全解除をおこなってから指定してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "印刷順のエラー")
                        classMsgShown = 1
                    End If
                Else
                    classMsgShown = 0
                    prin.gintPrnCjunMax = prin.gintPrnCjunMax + 1
                    prin.gintPrnOptClass2(Index).iJUN = prin.gintPrnCjunMax
                    txtSenPrin2(Index).Text = Trim(Str(prin.gintPrnOptClass2(Index).iJUN))
                End If
            End If
            ' Adding a class raises gintPrnCjunMax, so every teacher's display number moves up.
            ' The refresh is skipped while the form is disabled.
            Dim ij As Integer
            For ij = 1 To 定義.gintTeach
                If prin.gintPrnOptTeach2(ij).iJUN > 0 And Enabled Then txtSenPrin1(ij).Text = Trim(Str( _
                        prin.gintPrnOptTeach2(ij).iJUN + prin.gintPrnCjunMax))
            Next 
        Else
            gintPrnOptClass2D(Index)
        End If

    End Sub

    ''' <summary>
    ''' Ticks every class and teacher whose strZoku2 contains the chosen item. Each tick goes
    ''' through the CheckStateChanged handlers, so numbers are given classes first and then in slot
    ''' order.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged

        ' Load disables the combo while filling it, so the selection made during setup is ignored
        ' here.
        If Combo1.Enabled = False Then Exit Sub
        Dim Flg As Integer
        Dim itm, i, crnt As Integer
        Flg = 2
        ' Index 1 is the inserted prompt item, and index 0 is not acted on either.
        If Combo1.SelectedIndex <= 1 Then Exit Sub
        Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) + "のクラスと先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
            Case MsgBoxResult.Ok
                Flg = 0
                For itm = 1 To 定義.gintClass
                    ' CompareMethod.Text makes the match case-insensitive, and any substring
                    ' counts. Example: a stored value "A,B" matches the item "B".
                    If InStr(1, 定義.Class_Renamed(itm).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                        chkSenPrn2(itm).CheckState = CheckState.Checked
                        Flg = 1
                    End If
                Next itm
                For i = 1 To 定義.gintTeach
                    If InStr(1, 定義.Teach(i).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                        chkSenPrn1(i).CheckState = CheckState.Checked
                        Flg = 1
                    End If
                Next i
            Case MsgBoxResult.Cancel
        End Select

    End Sub

    ''' <summary>
    ''' Same as Combo1_SelectedIndexChanged but matched against strZoku1. It also sets FLG directly
    ''' on each matched item.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged

        If Combo2.Enabled = False Then Exit Sub
        If Combo2.SelectedIndex <= 1 Then Exit Sub
        Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) + "のクラスと先生を追加します", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton1, "学年指定")
            Case MsgBoxResult.Ok
                Dim itm, i As Integer
                For itm = 1 To 定義.gintClass
                    If InStr(1, 定義.Class_Renamed(itm).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                        chkSenPrn2(itm).CheckState = CheckState.Checked
                        prin.gintPrnOptClass2(itm).FLG = 1
                    End If
                Next itm
                For i = 1 To 定義.gintTeach
                    If InStr(1, 定義.Teach(i).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                        chkSenPrn1(i).CheckState = CheckState.Checked
                        prin.gintPrnOptTeach2(i).FLG = 1
                    End If
                Next i
            Case MsgBoxResult.Cancel
        End Select

    End Sub

    ''' <summary>
    ''' Opens the help page for this screen.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        subHELPOpen("html/0508233k.htm")

    End Sub

	''' <summary>
	''' Picks teachers through two dialogs, lessons and then classes. It then ticks every teacher
	''' who teaches a chosen lesson to a chosen class.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

		' The selection arrays are cleared and resized to count + 1, so slots 1..count start empty
		' for the dialogs.
		prin.gintSELClass = Nothing
		prin.gintSELRoom = Nothing
		prin.gintSELLesson = Nothing
		prin.gintSELTeach = Nothing
		ReDim Preserve prin.gintSELClass(定義.gintClass + 1)
		ReDim Preserve prin.gintSELRoom(定義.gintRoom + 1)
		ReDim Preserve prin.gintSELLesson(定義.gintLesson + 1)
		ReDim Preserve prin.gintSELTeach(定義.gintTeach + 1)
		TENAOSI.sFILFLG(prin.gintSELRoom, 定義.gintRoom)
		TENAOSI.sFILFLG(prin.gintSELTeach, 定義.gintTeach)
		' iNum of slot 0 is set to 0 as a sentinel. If it is still 0 after the dialog, nothing was
		' chosen and the routine stops.
		prin.gintSELLesson(0).iNum = 0
		frmAIL.ShowDialog(mdi2019)
        If prin.gintSELLesson(0).iNum = 0 Then Exit Sub
		prin.gintSELClass(0).iNum = 0
		frmAIC.ShowDialog(mdi2019)
        If prin.gintSELClass(0).iNum = 0 Then Exit Sub
        Dim itm, i, cnt, Index As Integer
        ' Regular lessons (JUGYO) and the CRLT lists of Sentaku entries are both scanned. Each
        ' lesson and teacher index is range-checked before it is used as an array slot.
        For itm = 1 To 定義.gintClass
            If prin.gintSELClass(itm).FLG > 0 Then
                For i = 1 To 定義.gintJyugyo
                    If 定義.JUGYO(i).CRLT.intC = itm Then
                        If 定義.JUGYO(i).CRLT.intL > 0 And 定義.JUGYO(i).CRLT.intL <= 定義.gintLesson Then
                            If prin.gintSELLesson(定義.JUGYO(i).CRLT.intL).FLG > 0 Then
                                If 定義.JUGYO(i).CRLT.intT > 0 And 定義.JUGYO(i).CRLT.intT <= 定義.gintTeach Then
                                    chkSenPrn1(定義.JUGYO(i).CRLT.intT).CheckState = CheckState.Checked
                                End If
                            End If
                        End If
                    End If
                Next i
                For i = 1 To 定義.gintSJyugyo
                    For cnt = 1 To 定義.Sentaku(i).intCRLTMAX
                        If 定義.Sentaku(i).CRLT(cnt).intC = itm Then
                            If 定義.Sentaku(i).CRLT(cnt).intL > 0 And 定義.Sentaku(i).CRLT(cnt).intL <= 定義.gintLesson Then
                                If prin.gintSELLesson(定義.Sentaku(i).CRLT(cnt).intL).FLG > 0 Then
                                    If 定義.Sentaku(i).CRLT(cnt).intT > 0 And 定義.Sentaku(i).CRLT(cnt).intT <= 定義.gintTeach Then
                                        chkSenPrn1(定義.Sentaku(i).CRLT(cnt).intT).CheckState = CheckState.Checked
                                    End If
                                End If
                            End If
                        End If
                    Next cnt
                Next i
            End If
        Next itm
        ' Lets the tick handlers' screen updates show before the handler returns.
        System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' Tag selects the action. 0 prints, 6 applies, 1 cancels, 2 ticks all, 3 clears all, and 4
	''' turns the page.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _
		_comSenPrn1_6.Click, _
		_comSenPrn1_2.Click, _
		_comSenPrn1_1.Click, _
		_comSenPrn1_3.Click, _
		_comSenPrn1_4.Click, _
		_comSenPrn1_5.Click


		Dim Index As Integer = eventSender.Tag
		Dim FLGOK, ii, i, j As Integer
		Select Case Index
			' Closing with nothing ticked is refused. Otherwise closetype tells FormClosing
			' whether to print (button 0) or apply (button 6).
			Case 0, 6
				FLGOK = 0
				For ii = 1 To 定義.gintClass
					If chkSenPrn2(ii).CheckState = System.Windows.Forms.CheckState.Checked Then FLGOK = 1
				Next 
				For j = 1 To 定義.gintTeach
					If chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked Then FLGOK = 1
				Next 
				If FLGOK = 0 Then
					MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
					Exit Sub
				Else
                    If Index = 0 Then
                    closetype = 1
                    Else : closetype = 5
                    End If
                    Close()
				End If
			Case 1
				closetype = 2
                Close()
        Case 2
            ' Each tick runs the CheckStateChanged handler, so unnumbered items are appended in
            ' slot order. Classes take numbers first, then teachers. Slot 0 is included, but its
            ' handler ignores it.
            Array.ForEach(chkSenPrn1, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Checked)
            Array.ForEach(chkSenPrn2, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Checked)
            Case 3
            ' Each untick runs the removal routine, and the order empties step by step.
            Array.ForEach(chkSenPrn1, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Unchecked)
            Array.ForEach(chkSenPrn2, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Unchecked)
			Case 4 'change
				' Hides the controls on the current page. Page p covers slots (p-1)*PagePerC+1 to
				' p*PagePerC. Example: with 24 per page, page 2 is classes 25..48.
				For ii = (PageNow - 1) * PagePerC + 1 To PageNow * PagePerC
					If ii > 定義.gintClass Then Exit For
					chkSenPrn2(ii).Visible = False
					txtSenPrin2(ii).Visible = False
				Next 
				For ii = (PageNow - 1) * PagePerT + 1 To PageNow * PagePerT
					If ii > 定義.gintTeach Then Exit For
					chkSenPrn1(ii).Visible = False
					txtSenPrin1(ii).Visible = False
				Next 
				PageNow = PageNow + 1
				' After the last page it wraps back to page 1.
				If PageMax < PageNow Then PageNow = 1
				For ii = (PageNow - 1) * PagePerC + 1 To PageNow * PagePerC
					If ii > 定義.gintClass Then Exit For
					chkSenPrn2(ii).Visible = True
					txtSenPrin2(ii).Visible = True
				Next 
				For ii = (PageNow - 1) * PagePerT + 1 To PageNow * PagePerT
					If ii > 定義.gintTeach Then Exit For
					chkSenPrn1(ii).Visible = True
					txtSenPrin1(ii).Visible = True
				Next 
			Case Else
		End Select

	End Sub

	''' <summary>
	''' Builds the control arrays, restores and checks the stored order, sizes the form and its
	''' pages, and places and fills every box. Handlers are wired last.
	''' </summary>
	Private Sub fmdcPrnFrm12_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim i, j, ii, iii, iT, iC As Integer
		Dim FLGOK As Integer

		' The arrays start at one slot. CntMake fills them up to the item count, and then slot 0
		' is pointed at the designer control.
		ReDim chkSenPrn1(0)
		ReDim chkSenPrn2(0)
		ReDim comSenPrn1(6)
		ReDim txtSenPrin1(0)
		ReDim txtSenPrin2(0)

		CntMake.CheckBoxARM(chkSenPrn1, 定義.gintTeach)
		chkSenPrn1(0) = _chkSenPrn1_0

		CntMake.CheckBoxARM(chkSenPrn2, 定義.gintClass)
		chkSenPrn2(0) = _chkSenPrn2_0

		comSenPrn1(0) = _comSenPrn1_0
		comSenPrn1(1) = _comSenPrn1_1
		comSenPrn1(2) = _comSenPrn1_2
		comSenPrn1(3) = _comSenPrn1_3
		comSenPrn1(4) = _comSenPrn1_4
		comSenPrn1(5) = _comSenPrn1_5
		comSenPrn1(6) = _comSenPrn1_6

		' ここでコントロールの配置を行う

		CntMake.TextBoxARM(txtSenPrin1, 定義.gintTeach)
		txtSenPrin1(0) = _txtSenPrin1_0

		CntMake.TextBoxARM(txtSenPrin2, 定義.gintClass)
		txtSenPrin2(0) = _txtSenPrin2_0

		' Sized count + 1 so that slots 1..count can be addressed by item index or by order
		' number.
		ReDim prin.gintPrnOptClass2(定義.gintClass + 1)
		ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
		ReDim prin.gintPrnOptTeach2(定義.gintTeach + 1)
		ReDim prin.WKintPrnOptTeach(定義.gintTeach + 1)
		comSenPrn1(5).Visible = False

		' The default is cancel, so any close not started by buttons 0 or 6 returns to the
		' settings form.
		closetype = 2

		' ************************************COPY開始

		prin.gintPrnTjunMax = 0
		prin.gintPrnCjunMax = 0
		' A stored class number is dropped if it is above the class count or repeats an earlier
		' class's number.
		For i = 1 To 定義.gintClass
			prin.gintPrnOptClass2(i).iJUN = 定義.Class_Renamed(i).intPRTJun
			If prin.gintPrnOptClass2(i).iJUN > 定義.gintClass Then
				prin.gintPrnOptClass2(i).iJUN = 0
				prin.gintPrnOptClass2(i).FLG = 0
			Else
				If i > 1 Then
					For j = 1 To i - 1
						If prin.gintPrnOptClass2(i).iJUN = prin.gintPrnOptClass2(j).iJUN Then
							prin.gintPrnOptClass2(i).iJUN = 0
							prin.gintPrnOptClass2(i).FLG = 0
						End If
					Next 
				End If
			End If
			' WKintPrnOptClass is indexed by order number, and its iNum records which class holds
			' that number. Slot 0 collects the unnumbered classes.
			prin.WKintPrnOptClass(prin.gintPrnOptClass2(i).iJUN).iNum = i
			If prin.gintPrnOptClass2(i).iJUN > 0 Then prin.gintPrnCjunMax = prin.gintPrnCjunMax + 1
		Next 
		' Keeps only an unbroken run 1..m. WKintPrnOptClass(0).iJUN becomes 1 at the first missing
		' number, and every later number's owner is then cleared. Example: stored numbers 1,2,4
		' give gintPrnCjunMax = 2, and the class holding 4 is cleared.
		prin.gintPrnCjunMax = 0
		prin.WKintPrnOptClass(0).iJUN = 0
		For i = 1 To 定義.gintClass
			If prin.WKintPrnOptClass(i).iNum = 0 Then prin.WKintPrnOptClass(0).iJUN = 1
			If prin.WKintPrnOptClass(0).iJUN = 1 Then
				prin.gintPrnOptClass2(prin.WKintPrnOptClass(i).iNum).iJUN = 0
				prin.gintPrnOptClass2(prin.WKintPrnOptClass(i).iNum).FLG = 0
			Else
				prin.gintPrnCjunMax = i
			End If
		Next 

		' Teachers are checked the same way, except there is no duplicate test. Values of zero or
		' less become 0.
		For i = 1 To 定義.gintTeach
			prin.gintPrnOptTeach2(i).iJUN = 定義.Teach(i).intPRTJun
			If prin.gintPrnOptTeach2(i).iJUN > 定義.gintTeach Then
				prin.gintPrnOptTeach2(i).iJUN = 0
				prin.gintPrnOptTeach2(i).FLG = 0
			Else
                If prin.gintPrnOptTeach2(i).iJUN > 0 Then
                    prin.gintPrnOptTeach2(i).iJUN = prin.gintPrnOptTeach2(i).iJUN
                Else
                    prin.gintPrnOptTeach2(i).iJUN = 0
                    prin.gintPrnOptTeach2(i).FLG = 0
                End If
            End If
			' A teacher is mapped only when its rank is positive. A later teacher with the same
			' rank overwrites the slot.
			If prin.gintPrnOptTeach2(i).iJUN > 0 Then prin.WKintPrnOptTeach(prin.gintPrnOptTeach2(i).iJUN).iNum = i
		Next 
		prin.gintPrnTjunMax = 0
		prin.WKintPrnOptTeach(0).iJUN = 0
		For i = 1 To 定義.gintTeach
			If prin.WKintPrnOptTeach(i).iNum = 0 Then prin.WKintPrnOptTeach(0).iJUN = 1
			If prin.WKintPrnOptTeach(0).iJUN = 1 Then
				prin.gintPrnOptTeach2(prin.WKintPrnOptTeach(i).iNum).iJUN = 0
				prin.gintPrnOptTeach2(prin.WKintPrnOptTeach(i).iNum).FLG = 0
			Else
				prin.gintPrnTjunMax = i
			End If
		Next 
		' ************************************COPY終了

		Combo2.Enabled = False
		' The combo is filled with its handler disabled. The prompt is inserted at index 1 and
		' selected before the handler is re-enabled.
		sComb2Set(Combo2, "")
		Combo2.Items.Insert(1, System.Convert.ToString("学年指定"))
		Combo2.SelectedIndex = 1
		Combo2.Enabled = True
		Combo1.Enabled = False
		sComb1Set(Combo1, "")
		Combo1.Items.Insert(1, System.Convert.ToString("科(ｺﾒﾝﾄ)指定"))
		Combo1.SelectedIndex = 1
		Combo1.Enabled = True

        ' Any error for the rest of Load skips to the next statement. This covers sizing,
        ' placement and handler wiring.
        On Error Resume Next
        ' The 1/15 and 15 factors convert between pixel sizes and the 15-per-pixel units of the
        ' constants. The width ceiling is the main window width less a margin.
        Width = 1 / 15 * (15 * (mdi2019.Width) - 300 / GSngSysFntHRatio)
        WidthMax = 15 * Width

        ' With more than 6 classes, 6 rows per column are used. Example: 20 classes give
        ' Int(20/6)+1 = 4 columns, so MeWidth = 4*1600+1800 = 8200 and MeHeight is the fixed 1900.
        ' With 4 classes, MeHeight = 4*250+400 = 1400.
        If 定義.gintClass > 6 Then
            MeWidth = (Int(定義.gintClass / 6) + 1) * 1600 + 1800
            MeHeight = 1900
        Else
            MeWidth = 6660
            MeHeight = 定義.gintClass * 250 + 400
        End If

        ' Teachers use 12 rows per column. The height adds the class block, MeHeight, to a fixed
        ' allowance for the teacher block.
        If 定義.gintTeach > 12 Then
			Width = 1 / 15 * ((Int(定義.gintTeach / 12) + 1) * 1600 + 1600 + 68) / GSngSysFntHRatio
            Height = 1 / 15 * (4600 + MeHeight) / GSngSysFntHRatio
        Else
            Width = 1 / 15 * 8300 / GSngSysFntHRatio
            Height = 1 / 15 * 3700 / GSngSysFntHRatio
        End If

        PageMax = 1
        ' The width is kept at least 8000. If it is over WidthMax, it is cut to whole 1600-unit
        ' columns and the form is moved to the top-left corner.
        If 15 * Width < 8000 Then
            Width = 1 / 15 * 8000
            WidthMax = 15 * Width
        End If
        If 15 * Width > WidthMax Then
            Width = 1 / 15 * (Int((WidthMax - 1600 - 68) / 1600) * 1600 + 1600 + 68)
            PageMax = Int(((Int(定義.gintClass / 6) + 1) * 1600 + 1600 + 68) / (15 * Width) + 1)
            Top = 0
            Left = 0
        End If
        If 15 * Width > WidthMax Then
            Width = 1 / 15 * (Int((WidthMax - 1600 - 68) / 1600) * 1600 + 1600 + 68)
            If PageMax < Int(((Int(定義.gintTeach / 12) + 1) * 1600 + 1600 + 68) / (15 * Width) + 1) Then PageMax = Int( _
                        ((Int(定義.gintTeach / 12) + 1) * 1600 + 1600 + 68) / (15 * Width) + 1)
            Top = 0
            Left = 0

        End If

        ' The width is then widened to fit every class column and the fixed minimum. The result
        ' becomes WidthMax for the page sums below.
        If 15 * Width < MeWidth Then Width = 1 / 15 * MeWidth

        If 15 * Width < 8300 / GSngSysFntHRatio Then Width = 1 / 15 * 8300 / GSngSysFntHRatio
        WidthMax = 15 * Width
        ' Counts the 1700-unit columns that fit. Example: WidthMax 8300 with a ratio of 1 gives
        ' Int(6632/1700)+1 = 4 columns, so 24 classes or 48 teachers per page.
        PageLow = Int((WidthMax - 1600 - 68) * GSngSysFntHRatio / 1700) + 1
        PageNow = 1
        PagePerC = PageLow * 6
        PagePerT = PageLow * 12

        ' The page count is the larger of the two needs, Int((count - 1) / per page) + 1. Example: 30
        ' classes at 24 per page need 2 pages.
        If (Int((定義.gintTeach - 1) / PagePerT) + 1) > (Int((定義.gintClass - 1) / PagePerC) + 1) Then
			PageMax = Int((定義.gintTeach - 1) / PagePerT) + 1
        Else
			PageMax = Int((定義.gintClass - 1) / PagePerC) + 1
        End If
        ' The page button is shown only when there is more than one page, and it is placed 200
        ' units in from the right edge.
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
			comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        ' The form stays disabled while the boxes are placed and ticked.
        Enabled = False

		For ii = 1 To 定義.gintClass
			If 定義.gintCColorFlg = 0 Then
				chkSenPrn2(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn2(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(ii).lngColor)
			End If
			' p = (ii-1) Mod PagePerC is the slot's position on its page. p Mod 6 gives the row
			' and Int(p/6) the column. Example: ii = 8 with 24 per page has row 1 and column 1, so
			' Top = 1000 and Left = 2400. The number box sits 400 units to the left.
			chkSenPrn2(ii).Top = 1 / 15 * (((ii - 1) Mod PagePerC Mod 6 + 1) * 250 + 500) / GSngSysFntHRatio
			chkSenPrn2(ii).Left = 1 / 15 * ((Int(((ii - 1) Mod PagePerC) / 6) + 1) * 1700 - 1000) / GSngSysFntHRatio
			chkSenPrn2(ii).Text = Trim(定義.Class_Renamed(ii).strName)
			' Only the slots on page 1 start visible.
			chkSenPrn2(ii).Visible = (Int((ii - 1) / PagePerC) + 1 = PageNow)
			chkSenPrn2(ii).TabIndex = ii
			chkSenPrn2(ii).Height = 15 / GSngSysFntHRatio
			chkSenPrn2(ii).Width = 85 / GSngSysFntHRatio
			' The font is made 2 points smaller for names of 6 characters or more, and another 1.5
			' smaller from 9 characters.
			If Len(Trim(定義.Class_Renamed(ii).strName)) >= 6 Then
				chkSenPrn2(ii).Font = NFontSize(chkSenPrn2(ii).Font, chkSenPrn2(ii).Font.SizeInPoints - 2)
				If Len(Trim(定義.Class_Renamed(ii).strName)) >= 9 Then
					chkSenPrn2(ii).Font = NFontSize(chkSenPrn2(ii).Font, chkSenPrn2(ii).Font.SizeInPoints - 1.5)
				End If
			End If

            txtSenPrin2(ii).Top = 1 / 15 * (((ii - 1) Mod PagePerC Mod 6 + 1) * 250 + 500) / GSngSysFntHRatio
            txtSenPrin2(ii).Left = 1 / 15 * ((Int(((ii - 1) Mod PagePerC) / 6) + 1) * 1700 - 1400) / GSngSysFntHRatio
            txtSenPrin2(ii).Visible = (Int((ii - 1) / PagePerC) + 1 = PageNow)
            txtSenPrin2(ii).TabIndex = ii
			txtSenPrin2(ii).Height = 15 / GSngSysFntHRatio
			txtSenPrin2(ii).Width = 24 / GSngSysFntHRatio
			' A valid stored number is shown and ticks the box. Any other value is cleared.
			' CheckState takes FLG directly, with 0 for Unchecked and 1 for Checked.
			If prin.gintPrnOptClass2(ii).iJUN > 0 And prin.gintPrnOptClass2(ii).iJUN <= 定義.gintClass Then
				txtSenPrin2(ii).Text = Trim(Str(prin.gintPrnOptClass2(ii).iJUN))
				prin.gintPrnOptClass2(ii).FLG = 1
			Else
				prin.gintPrnOptClass2(ii).iJUN = 0
				prin.gintPrnOptClass2(ii).FLG = 0
                txtSenPrin2(ii).Text = Trim("")
            End If
            chkSenPrn2(ii).CheckState = prin.gintPrnOptClass2(ii).FLG
        Next
		For iT = 1 To 定義.gintTeach
			If 定義.gintTColorFlg = 0 Then
				chkSenPrn1(iT).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn1(iT).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(iT).lngColor)
			End If
			' Teacher rows follow the same scheme with 12 rows per column. They are shifted down
			' by MeHeight so they sit below the class block.
			chkSenPrn1(iT).Top = 1 / 15 * (((iT - 1) Mod PagePerT Mod 12 + 1) * 250 + 500 + MeHeight) / GSngSysFntHRatio
			chkSenPrn1(iT).Left = 1 / 15 * ((Int(((iT - 1) Mod PagePerT) / 12) + 1) * 1700 - 1000) / GSngSysFntHRatio
			chkSenPrn1(iT).Text = Trim(定義.Teach(iT).strName)
			chkSenPrn1(iT).Visible = (Int((iT - 1) / PagePerT) + 1 = PageNow)
			chkSenPrn1(iT).TabIndex = iT
			chkSenPrn1(iT).Height = 15 / GSngSysFntHRatio
			chkSenPrn1(iT).Width = 85 / GSngSysFntHRatio
			If Len(Trim(定義.Teach(iT).strName)) >= 6 Then
				chkSenPrn1(iT).Font = NFontSize(chkSenPrn1(iT).Font, chkSenPrn1(iT).Font.SizeInPoints - 2)
				If Len(Trim(定義.Teach(iT).strName)) >= 9 Then
					chkSenPrn1(iT).Font = NFontSize(chkSenPrn1(iT).Font, chkSenPrn1(iT).Font.SizeInPoints - 1.5)
				End If
			End If

            txtSenPrin1(iT).Top = 1 / 15 * (((iT - 1) Mod PagePerT Mod 12 + 1) * 250 + 500 + MeHeight) / GSngSysFntHRatio
            txtSenPrin1(iT).Left = 1 / 15 * ((Int(((iT - 1) Mod PagePerT) / 12) + 1) * 1700 - 1400) / GSngSysFntHRatio
            txtSenPrin1(iT).Visible = (Int((iT - 1) / PagePerT) + 1 = PageNow)
            txtSenPrin1(iT).TabIndex = iT
			txtSenPrin1(iT).Height = 15 / GSngSysFntHRatio
			txtSenPrin1(iT).Width = 24 / GSngSysFntHRatio
			' The teacher's number is shown as rank plus gintPrnCjunMax, the same as in the
			' handlers.
			If prin.gintPrnOptTeach2(iT).iJUN > 0 And prin.gintPrnOptTeach2(iT).iJUN <= 定義.gintTeach Then
				txtSenPrin1(iT).Text = Trim(Str(prin.gintPrnOptTeach2(iT).iJUN + prin.gintPrnCjunMax))
				prin.gintPrnOptTeach2(iT).FLG = 1
			Else
				prin.gintPrnOptTeach2(iT).iJUN = 0
				prin.gintPrnOptTeach2(iT).FLG = 0
                txtSenPrin1(iT).Text = Trim("")
			End If
			chkSenPrn1(iT).CheckState = prin.gintPrnOptTeach2(iT).FLG
		Next 
		Enabled = True

        ' The guide text is shown only the first time this screen opens, because MESfmdcPrnFrm12
        ' then stays 1.
        If 定義.MESfmdcPrnFrm12 = 0 Then
			定義.gstrGuideMES(1) = "チェックを付けて指定します。必ずクラスが先で先生がそれに津付きます。あとはチェックをつけた順番にならびます。" & vbCr & vbCr & "番号を変更して順番を変えることもできますが全体のクラス・先生の順は変更出来ません。" & vbCr & vbCr & "「全解除」や「全選択」などまとめての処理も可能です。" & vbCr & vbCr & "コンボボックスから対象のみにチェックを付けることもできます"
			定義.gintGuideFLG = 1
            frmAutoReport.Visible = True
			定義.gintGuideNum = 0
			定義.MESfmdcPrnFrm12 = 1
        End If

        ' The handlers are wired only after the stored ticks above have been set.
        Controls.AddRange(chkSenPrn1)
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf Me.chkSenPrn1_CheckStateChanged)

        Controls.AddRange(chkSenPrn2)
        Handlers.ControlCheckStateChanged(chkSenPrn2, AddressOf Me.chkSenPrn2_CheckStateChanged)

        Controls.AddRange(txtSenPrin1)
        Handlers.ControlLeave(txtSenPrin1, AddressOf txtSenPrin1_Leave)
        Handlers.ControlEnter(txtSenPrin1, AddressOf txtSenPrin1_Enter)
        Handlers.ControlKeyPress(txtSenPrin1, AddressOf txtSenPrin1_KeyPress)

        Controls.AddRange(txtSenPrin2)
        Handlers.ControlLeave(txtSenPrin2, AddressOf txtSenPrin2_Leave)
        Handlers.ControlEnter(txtSenPrin2, AddressOf txtSenPrin2_Enter)
        Handlers.ControlKeyPress(txtSenPrin2, AddressOf txtSenPrin2_KeyPress)

    End Sub

	''' <summary>
	''' Cancel returns to the settings form that matches button 0's caption and gintFileflg. Print
	''' or apply saves the order first.
	''' </summary>
	Private Sub fmdcPrnFrm12_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim ii, i, j As Integer

        If closetype = 2 Then '取り消し
			If comSenPrn1(0).Text <> "HTMLへ" Then
				If prin.gintFileflg = 0 Then
					fmdcPrnSettei.Show()
				Else
					fmdcPrnSettei1.Show()
				End If
			Else
				fmdcPrnSettei2.Show()
			End If
		Else
            ' FLG is resynced from the boxes, because a tick that was refused keeps FLG 1 with no
            ' number.
            For i = 1 To 定義.gintTeach
                If chkSenPrn1(i).CheckState = CheckState.Checked Then
                    prin.gintPrnOptTeach2(i).FLG = 1
                Else : prin.gintPrnOptTeach2(i).FLG = 0
                End If
            Next

            For j = 1 To 定義.gintClass
                If chkSenPrn2(j).CheckState = CheckState.Checked Then
                    prin.gintPrnOptClass2(j).FLG = 1
                Else : prin.gintPrnOptClass2(j).FLG = 0
                End If
            Next


            ' The order numbers are written back into the stored intPRTJun values, which Load
            ' reads the next time the screen opens.
            For ii = 1 To 定義.gintClass
				定義.Class_Renamed(ii).intPRTJun = prin.gintPrnOptClass2(ii).iJUN
			Next 
			For ii = 1 To 定義.gintTeach
				定義.Teach(ii).intPRTJun = prin.gintPrnOptTeach2(ii).iJUN
			Next 

			' Rebuilds the order-indexed lists. Slot j holds a copy of the item numbered j, and
			' iNum names that item. Slots past the highest number are zeroed.
			ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
			ReDim prin.WKintPrnOptTeach(定義.gintTeach + 1)
			For j = 1 To 定義.gintClass
				If j <= prin.gintPrnCjunMax Then
					For ii = 1 To 定義.gintClass
						If prin.gintPrnOptClass2(ii).iJUN = j Then
							prin.WKintPrnOptClass(j) = prin.gintPrnOptClass2(ii).Clones()
							prin.WKintPrnOptClass(j).iNum = ii
							Exit For
						End If
					Next 
				Else
					prin.WKintPrnOptClass(j).FLG = 0
					prin.WKintPrnOptClass(j).iNum = 0
				End If
			Next 
			For i = 1 To 定義.gintTeach
				If i <= prin.gintPrnTjunMax Then
					For ii = 1 To 定義.gintTeach
						If prin.gintPrnOptTeach2(ii).iJUN = i Then
							prin.WKintPrnOptTeach(i) = prin.gintPrnOptTeach2(ii).Clones()
							prin.WKintPrnOptTeach(i).iNum = ii
							Exit For
						End If
					Next 
				Else
					prin.WKintPrnOptTeach(i).FLG = 0
					prin.WKintPrnOptTeach(i).iNum = 0
				End If
			Next 
			' Slot 0 holds how many classes and teachers are in the order.
			prin.WKintPrnOptClass(0).iNum = prin.gintPrnCjunMax
			prin.WKintPrnOptTeach(0).iNum = prin.gintPrnTjunMax


            ' Apply shows the settings form, lets it draw through DoEvents, and then calls its
            ' paint or activate routine so it shows the new order.
            If closetype = 1 Then
				CDLinsatu() '出力する
			Else

				If comSenPrn1(0).Text <> "HTMLへ" Then
					If prin.gintFileflg = 0 Then
						fmdcPrnSettei.Show()
						System.Windows.Forms.Application.DoEvents()
						fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei.PicPreview)
					Else
						fmdcPrnSettei1.Show()
                        System.Windows.Forms.Application.DoEvents()
                        fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())
                    End If
                Else
					fmdcPrnSettei2.Show()
				End If
			End If
		End If

    End Sub

    ''' <summary>
    ''' Entering an empty number box ticks its item, which appends it. The text is then selected so
    ''' it can be typed over.
    ''' </summary>
    Private Sub txtSenPrin1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        ' Ticking can move focus or raise events that come back here, and the flag stops that from
        ' running this routine again.
        If txtSenPrin1EnterRunning = True Then Exit Sub
        txtSenPrin1EnterRunning = True
        If txtSenPrin1(Index).Text = "" Then chkSenPrn1(Index).CheckState = CheckState.Checked
        ' The default buttons are removed so Enter and Esc reach KeyPress instead of closing the
        ' form. Leave puts them back.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Text_Sel(txtSenPrin1(Index))
        txtSenPrin1EnterRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Enter commits the typed number. Esc first puts back the current number and then commits,
    ''' which changes nothing. Both then move focus to button 0.
    ''' </summary>
    Private Sub txtSenPrin1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin1_Leave(txtSenPrin1(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then 
            txtSenPrin1(Index).Text = Trim(Str(prin.gintPrnOptTeach2(Index).iJUN + prin.gintPrnCjunMax))
            KeyAscii = 0
            txtSenPrin1_Leave(txtSenPrin1(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        ' Setting the key to 0 and Handled stops Enter and Esc from being typed into the box.
        ' Other keys pass through unchanged.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Commits an edited teacher number. An empty box unticks the teacher. Any other value is
    ''' clamped to the teacher range and then moved with gintPrnOptTeach2R.
    ''' </summary>
    Private Sub txtSenPrin1_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        If txtSenPrin1LeaveRunning = True Then Exit Sub
        txtSenPrin1LeaveRunning = True
        ' Full-width digits are narrowed so that Val can read them.
        txtSenPrin1(Index).Text = StrConv(txtSenPrin1(Index).Text, vbNarrow)
        If txtSenPrin1(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = CheckState.Unchecked
        Else

            ' Teachers must come after all classes. Example: with 3 classes and 4 teachers the
            ' valid range is 4..7, so typing 9 becomes 7 and typing 2 becomes 4.
            If Val(txtSenPrin1(Index).Text) > prin.gintPrnTjunMax + prin.gintPrnCjunMax Then
                txtSenPrin1(Index).Text = Trim(Str(prin.gintPrnTjunMax + prin.gintPrnCjunMax))
            ElseIf Val(txtSenPrin1(Index).Text) <= prin.gintPrnCjunMax Then
                txtSenPrin1(Index).Text = Trim(Str(prin.gintPrnCjunMax + 1))
            End If
            gintPrnOptTeach2R(Index)

        End If
        ' Enter and Esc go back to print and cancel once editing ends.
        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)
        txtSenPrin1LeaveRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Class counterpart of txtSenPrin1_Enter.
    ''' </summary>
    Private Sub txtSenPrin2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        If txtSenPrin2EnterRunning = True Then Exit Sub
        txtSenPrin2EnterRunning = True
        If txtSenPrin2(Index).Text = "" Then chkSenPrn2(Index).CheckState = CheckState.Checked
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Text_Sel(txtSenPrin2(Index))
        txtSenPrin2EnterRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

	''' <summary>
	''' Class counterpart of txtSenPrin1_KeyPress. Esc puts back the class number itself, with no
	''' offset.
	''' </summary>
	Private Sub txtSenPrin2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = 13 Then
			KeyAscii = 0
			txtSenPrin2_Leave(txtSenPrin2(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		ElseIf KeyAscii = 27 Then 
			txtSenPrin2(Index).Text = Trim(Str(prin.gintPrnOptClass2(Index).iJUN))
			KeyAscii = 0
			txtSenPrin2_Leave(txtSenPrin2(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub

	''' <summary>
	''' Commits an edited class number. A number above gintPrnCjunMax becomes the last position, and
	''' one below 1 is restored to the current number. Example: with 5 classes, typing 8 gives 5.
	''' </summary>
	Private Sub txtSenPrin2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

		Dim Index As Integer = eventSender.Tag
		If txtSenPrin2LeaveRunning = True Then Exit Sub
		txtSenPrin2LeaveRunning = True
		txtSenPrin2(Index).Text = StrConv(txtSenPrin2(Index).Text, vbNarrow)
			If txtSenPrin2(Index).Text = "" Then
				chkSenPrn2(Index).CheckState = CheckState.Unchecked
			Else

				If Val(txtSenPrin2(Index).Text) > prin.gintPrnCjunMax Then
					txtSenPrin2(Index).Text = Trim(Str(prin.gintPrnCjunMax))
				ElseIf Val(txtSenPrin2(Index).Text) < 1 Then
					txtSenPrin2(Index).Text = Trim(Str(prin.gintPrnOptClass2(Index).iJUN))
				End If
				gintPrnOptClass2R(Index)

			End If
        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)
		txtSenPrin2LeaveRunning = False
		System.Windows.Forms.Application.DoEvents()

	End Sub


    ''' <summary>
    ''' Disposes every control in the four arrays, including the designer control in slot 0.
    ''' </summary>
    Private Sub fmdcPrnFrm12_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(txtSenPrin1, Sub(tbox) tbox.Dispose())
        Array.ForEach(chkSenPrn2, Sub(cbox) cbox.Dispose())
        Array.ForEach(txtSenPrin2, Sub(tbox) tbox.Dispose())

    End Sub

End Class
