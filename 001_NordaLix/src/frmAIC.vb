' Dialog that lets the user pick which classes to print, keeping the choice in the shared
' gintSELClass array. On load it sizes itself from the class count and the parent window width,
' and lays the class check boxes out in columns of 20 that are split into pages. Each box is
' restored from its saved FLG, and only classes with a lesson taught by a selected teacher in a
' selected lesson are enabled. Ticks are copied into FLG as they change, and the grade combo and
' the select-all, clear and page buttons change ticks in bulk. Closing through the print button
' writes the final flags and the checked count to gintSELClass(0).iNum; any other close sets that
' count to 0.
Imports VB = Microsoft.VisualBasic
Friend Class frmAIC
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only the print button sets 1; every other way of closing leaves 2, which FormClosing treats
    ''' as cancel.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' WidthMax is the form width in twips, PageLow is the columns per page, PagePer is the boxes
    ''' per page, and PageNow is the shown page, counted from 1 up to PageMax.
    ''' </summary>
    Dim WidthMax, PageNow, PageLow, PageMax, PagePer As Integer
    Dim classRes As Integer
	''' <summary>
	''' Indexed by class number from 1 to gintClass; element 0 is the designer box, used as the
	''' width template.
	''' </summary>
	Public chkSenPrn2() As System.Windows.Forms.CheckBox
	''' <summary>
	''' Enables the box of every in-range class that has a regular or elective lesson whose teacher
	''' and lesson are both flagged as selected.
	''' </summary>
	Private Sub subLblTeach()
        Dim i, ii, t, col As Integer

        For i = 1 To gintTeach
            If gintSELTeach(i).FLG > 0 Then
                For ii = 1 To gintJyugyo
                    If JUGYO(ii).CRLT.intT = i Then
                        ' The range checks stop zero or out-of-range lesson and class numbers from
                        ' indexing gintSELLesson and chkSenPrn2.
                        If JUGYO(ii).CRLT.intL > 0 And JUGYO(ii).CRLT.intL <= gintLesson Then
                            If gintSELLesson(JUGYO(ii).CRLT.intL).FLG > 0 Then
                                If JUGYO(ii).CRLT.intC > 0 And JUGYO(ii).CRLT.intC <= gintClass Then
                                    chkSenPrn2(JUGYO(ii).CRLT.intC).Enabled = True
                                End If
                            End If
                        End If
                    End If
                Next
                ' An elective entry can hold several class/lesson/teacher rows, numbered 1 to
                ' intCRLTMAX, and each row is tested the same way.
                For ii = 1 To gintSJyugyo
                    For t = 1 To Sentaku(ii).intCRLTMAX
                        If Sentaku(ii).CRLT(t).intT = i Then
                            If Sentaku(ii).CRLT(t).intL > 0 And Sentaku(ii).CRLT(t).intL <= gintLesson Then
                                If gintSELLesson(Sentaku(ii).CRLT(t).intL).FLG > 0 Then
                                    If Sentaku(ii).CRLT(t).intC > 0 And Sentaku(ii).CRLT(t).intC <= gintClass Then
                                        chkSenPrn2(Sentaku(ii).CRLT(t).intC).Enabled = True
                                    End If
                                End If
                            End If
                        End If
                    Next t
                Next ii
            End If
        Next i
    End Sub
	
	Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The Tag must hold the class number, because the box's state is written straight into
		' that class's FLG.
		Dim Index As Integer = eventSender.Tag
		If chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSELClass(Index).FLG = 1
		Else
			gintSELClass(Index).FLG = 0
		End If
	End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
    Dim ret, i As Integer
		
		With Combo2
			' Index 0 and the placeholder at index 1 are ignored, and the Enabled test keeps the
			' prompt from appearing while Load fills the combo.
			If .SelectedIndex > 1 And .Enabled = True Then
				ret = MsgBox(CMBGetItemString(Combo2, .SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
				Select Case ret
					Case MsgBoxResult.Ok
                        For i = 1 To gintClass
                            ' A class matches when its trimmed strZoku1 equals the chosen text,
                            ' and disabled classes are left alone.
                            If VB.Trim(Class_Renamed(i).strZoku1) = VB.Trim(CMBGetItemString(Combo2, .SelectedIndex)) Then
                                If chkSenPrn2(i).Enabled = True Then
                                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                                    gintSELClass(i).FLG = 1
                                End If
                            End If
                        Next
					Case MsgBoxResult.Cancel
				End Select
			End If
		End With
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/050711v4.htm")
	End Sub
	
	Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_4.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click, _comSenPrn2_1.Click, _comSenPrn2_0.Click, _comSenPrn2_5.Click
        Dim ret, i, j, k As Integer
		' Tag 0 prints, 1 cancels, 2 checks every enabled box, 3 clears all boxes, 4 shows the
		' next page and 5 does nothing here.
		Dim Index As Integer = eventSender.Tag
		Select Case Index
			Case 0 'I N S A T U
                ' ret starts at 0 and becomes 1 when any box is checked, disabled ones included.
                For i = 1 To gintClass
                    If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        ret = 1
                    End If
                Next
                If ret = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "クラスを指定しないときは、全クラスにチェックをつけてください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                Else
                    closetype = 1
                    Close()
                End If
            Case 1 'O W A R I
                closetype = 2
                gintSELClass(0).iNum = 0
                Close()
            Case 2  '全選択
                For i = 1 To gintClass
                    If chkSenPrn2(i).Enabled = True Then
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next
            Case 3  '全解除
                For i = 1 To gintClass
                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
            Case 4 'Page
                ' With PagePer 40 on page 2, boxes 41 to 80 are hidden (stopping at gintClass); if
                ' PageMax is 2 the page wraps to 1 and boxes 1 to 40 are shown.
                For k = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If k > gintClass Then Exit For
                    chkSenPrn2(k).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For k = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If k > gintClass Then Exit For
                    chkSenPrn2(k).Visible = True
                Next
            Case 5
        End Select
	End Sub
	
    Private Sub frmAIC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Preserve keeps the flags from an earlier use, so the boxes open as they were last
        ' chosen.
        ReDim Preserve gintSELClass(gintClass)
        _comSenPrn2_5.Visible = False
        ' The combo is disabled while it is filled, so setting SelectedIndex does not raise the
        ' grade prompt.
        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Call CheckBoxARM(chkSenPrn2, gintClass)

        ' When gintPrnBANGO is 42, the help button moves and button 5 is shown; the other listed
        ' values keep the default layout.
        Select Case gintPrnBANGO
            Case 42
                Command1.Left = 360
                _comSenPrn2_5.Visible = True
            Case 5
            Case 8
            Case 2
        End Select

        ' From this point, run-time errors in the sizing and setup code are skipped instead of
        ' raised.
        On Error Resume Next

        ' Sizes are worked out in twips and multiplied by 1/15 to get pixels; this first width
        ' comes from the parent window and becomes WidthMax.
        Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) * 0.06666666666666667

        WidthMax = 15 * Me.Width

        ' A column holds 20 boxes and is 1500 twips wide; for example, 45 classes need
        ' Int(45/20)+1 = 3 columns, which is 3*1500+1800 = 6300 twips before the ratio is applied.
        If gintClass > 20 Then
            Me.Width = ((Int(gintClass / 20) + 1) * 1500 + 1800) * 0.06666666666666667 / GSngSysFntHRatio
            Me.Height = 6400 * 0.06666666666666667 / GSngSysFntHRatio
        Else
            Me.Width = 6660 * 0.06666666666666667 / GSngSysFntHRatio
            Me.Height = (gintClass * 250 + 1400) * 0.06666666666666667 / GSngSysFntHRatio
        End If

        ' A width below 8000 twips is raised to 8000 and WidthMax is set to match, so the next
        ' test takes the capping branch.
        If (15 * Me.Width) < 8000 / GSngSysFntHRatio Then
            Me.Width = 8000 * 0.06666666666666667 / GSngSysFntHRatio
            WidthMax = 15 * Me.Width
        End If
        ' A form as wide as WidthMax is cut to the whole 1500-twip columns that fit in WidthMax
        ' less 600, and it is moved to the top-left of the screen.
        If (15 * Me.Width) >= WidthMax Then
            Me.Width = (Int((WidthMax - 600) / 1500) * 1500 + 1800 + 800) * 0.06666666666666667 / GSngSysFntHRatio
            PageMax = Int((((Int(gintClass / 20) + 1) * 1500 + 600) / (15 * Me.Width)) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If (15 * Me.Width) < 6660 / GSngSysFntHRatio Then
            Me.Width = 6660 * 0.06666666666666667 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width

        ' For example, WidthMax 8000 with ratio 1 gives Int(7400/1500)+1 = 5 columns and PagePer
        ' 100, so 120 classes give PageMax Int(119/100)+1 = 2.
        PageLow = Int((WidthMax - 600) * GSngSysFntHRatio / 1500) + 1
        PagePer = PageLow * 20
        PageMax = Int((gintClass - 1) / PagePer) + 1
        PageNow = 1

        ' The page button appears only when the classes do not fit on one page, and it is placed
        ' against the right edge.
        If PageMax > 1 Then
            _comSenPrn2_4.Visible = True
            _comSenPrn2_4.Enabled = True
            _comSenPrn2_4.Left = 0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn2_4.Width)
        Else
            _comSenPrn2_4.Visible = False
            _comSenPrn2_4.Enabled = False
        End If

        chkSenPrn2(0) = _chkSenPrn2_0
        For i = 1 To gintClass
            ' Every box starts disabled; subLblTeach enables the ones that qualify.
            chkSenPrn2(i).Enabled = False
            If gintCColorFlg = 0 Then
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(i).lngColor)
            End If
            ' The row is (i-1) Mod PagePer Mod 20 and the column is Int(((i-1) Mod PagePer)/20);
            ' with PagePer 40, class 41 is on page 2 at top 750 and left 300 twips.
            chkSenPrn2(i).Top = (((i - 1) Mod PagePer Mod 20 + 1) * 250 + 500) * 0.06666666666666667 / GSngSysFntHRatio
            chkSenPrn2(i).Left = ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1500 - 1200) * 0.06666666666666667 / GSngSysFntHRatio
            chkSenPrn2(i).Text = VB.Trim(Class_Renamed(i).strName)
            chkSenPrn2(i).Visible = (Int((i - 1) / PagePer) + 1) = PageNow
            chkSenPrn2(i).TabIndex = i
            chkSenPrn2(i).Width = chkSenPrn2(0).Width
            chkSenPrn2(i).Height = 15
            ' A name of 6 or more characters gets a font 2 points smaller, and a name of 9 or more
            ' loses a further 1.5 points.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                chkSenPrn2(i).Font = NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkSenPrn2(i).Font = NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' The handler is detached while the saved FLG (0 or 1) sets the state, so restoring
            ' does not write back, and it is attached again afterwards.
            RemoveHandler chkSenPrn2(i).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
            chkSenPrn2(i).CheckState = gintSELClass(i).FLG

            AddHandler chkSenPrn2(i).CheckStateChanged, AddressOf chkSenPrn2_CheckStateChanged
        Next
        Me.Controls.AddRange(chkSenPrn2)

        Call subLblTeach()
    End Sub

    Private Sub frmAIC_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, jj As Integer

        ' The print path closes only when at least one box is checked, so in that case iNum always
        ' receives a count.
        If closetype = 2 Then
            gintSELClass(0).iNum = 0
        Else
            ' For example, if boxes 2 and 5 of 6 are checked, those two get FLG 1, the rest get 0,
            ' and iNum is 2.
            jj = 0
            For i = 1 To gintClass
                If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintSELClass(i).FLG = 1
                    jj = jj + 1
                    gintSELClass(0).iNum = jj
                Else
                    gintSELClass(i).FLG = 0
                End If
            Next
        End If

    End Sub

    Private Sub frmAIC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every box in the array, element 0 included, is disposed once the form has closed.
        Array.ForEach(chkSenPrn2, Sub(cBox) cBox.Dispose())
    End Sub
End Class
