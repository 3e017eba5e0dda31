' Shows one check box per lesson in strLname so the user can choose which lessons to print, laid
' out in columns of 20 and split into pages when the columns would be wider than fmdiNenkan. The
' Load handler builds and places the boxes from the saved 0/1 flags in gintPrnOptLesson. The page
' button shows the next page in turn. On the print path the button handler raises FormClosing
' itself with closetype set to 1. The FormClosing handler writes the boxes back to
' gintPrnOptLesson, then either prints or shows fmdcPrnFrm2.
Option Strict Off
Option Explicit On
Friend Class SubjectSelectionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 only while the print path runs through FormClosing; 0 means the form is leaving without
    ''' printing.
    ''' </summary>
    Dim closetype As Short
    Private WidthMax As Short
    ''' <summary>
    ''' PageLow is the number of columns per page, PagePer the number of boxes per page (columns
    ''' times 20), and PageNow runs from 1 to PageMax.
    ''' </summary>
    Private PageNow As Short, PageLow As Short, PageMax As Short, PagePer As Short
    Private teaRes As Short

    ''' <summary>
    ''' Slot 0 holds the designer box; slots 1 to LessonNameCount hold the lesson boxes.
    ''' </summary>
    Public SubjectCheckBoxes() As CheckBox

    Private Sub comSen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearAllButton.Click, SelectAllButton.Click, CancelButton.Click, SettingsButton.Click
        ' Each of the four buttons picks its branch by its Tag value, 0 to 3.
        Dim Index As Short = eventSender.Tag
        Dim i As Short
        Dim watch As Short

        Select Case Index
            Case 0
                For i = 1 To LessonNameCount
                    If SubjectCheckBoxes(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        watch = 1
                    End If
                Next i
                ' Printing nothing is refused here, before closetype is set.
                If watch = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", , "印刷対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                ' Raises FormClosing without closing the form, so a Cancel set in that handler
                ' just leaves the form open.
                OnFormClosing(New FormClosingEventArgs(CloseReason.None, False))
            Case 1
                closetype = 0
                Me.Close()
            Case 2
                For i = 1 To LessonNameCount
                    SubjectCheckBoxes(i).CheckState = System.Windows.Forms.CheckState.Checked
                    gintPrnOptLesson(i) = 1
                Next i
            Case 3
                For i = 1 To LessonNameCount
                    SubjectCheckBoxes(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    gintPrnOptLesson(i) = 0
                Next i
        End Select
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PageSwitchButton.Click
        Dim i As Short

        ' Page n covers boxes (n-1)*PagePer+1 to n*PagePer. With PagePer 60 and 70 lessons, page 2
        ' is boxes 61 to 70, and the loop stops at the last lesson.
        For i = ((PageNow - 1) * PagePer + 1) To (PageNow * PagePer)
            If i > LessonNameCount Then
                Exit For
            End If
            SubjectCheckBoxes(i).Visible = False
        Next i
        PageNow = PageNow + 1
        ' After the last page, the view goes back to page 1.
        If PageMax < PageNow Then
            PageNow = 1
        End If
        For i = ((PageNow - 1) * PagePer + 1) To (PageNow * PagePer)
            If i > LessonNameCount Then
                Exit For
            End If
            SubjectCheckBoxes(i).Visible = True
        Next i
    End Sub

    Private Sub SubjectSelectionForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        ' Preserve keeps the choices from an earlier showing of the form.
        ReDim Preserve gintPrnOptLesson(LessonNameCount + 1)

        Call SetMousePtr(gintMOUSE_HOURGLASS)
        On Error Resume Next
        Call CntMake.CheckBoxARM(SubjectCheckBoxes, LessonNameCount)

        SubjectCheckBoxes(0) = SubjectCheckBox0
        Me.Text = gstrPrnCapName
        SettingsButton.Text = gstrPrnCapSTR
        Me.Width = fmdiNenkan.Width
        ' Sizes below are in units of 15 per pixel: each column is 1500 wide, plus a 1668 margin.
        WidthMax = 15 * fmdiNenkan.Width
        If LessonNameCount > 16 Then
            ' With 45 lessons there are Int(44/20)+1 = 3 columns, so (3*1500+1668)/15 gives about
            ' 411 pixels at a ratio of 1.
            Me.Width = 1 / 15 * ((Int((LessonNameCount - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio
            Me.Height = 7000 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 6668 / 15 / GSngSysFntHRatio
            Me.Height = 5600 / 15 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            ' Caps the width to the whole number of columns that fit inside fmdiNenkan.
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int((LessonNameCount - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        WidthMax = 15 * Me.Width
        ' The +1 makes up for the width having been rounded down. For 411 pixels,
        ' Int((6165-1668)/1500)+1 gives 3 columns, so PagePer is 60 and 45 lessons make one page.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1
        PagePer = PageLow * 20
        PageNow = 1
        PageMax = Int((LessonNameCount - 1) / PagePer) + 1
        If PageMax > 1 Then
            PageSwitchButton.Visible = True
            PageSwitchButton.Left = 1 / 15 * ((WidthMax - 280) - (15 * PageSwitchButton.Width))
        Else
            PageSwitchButton.Visible = False
        End If
        ' Enforces a minimum width even when there are few columns.
        If 15 * Me.Width < (6668 / GSngSysFntHRatio) Then
            Me.Width = 6668 / 15 / GSngSysFntHRatio
        End If

        For i = 1 To LessonNameCount
            ' Row within the column is ((i-1) Mod PagePer) Mod 20. For i=45 and PagePer 60 that is
            ' row 5 of column 3: top (5*225+300)/15 = 95, left (3*1500-1000)/15 ≈ 233.
            SubjectCheckBoxes(i).Top = 1 / 15 * ((((i - 1) Mod PagePer Mod 20) + 1) * 225 + 300) / GSngSysFntHRatio
            SubjectCheckBoxes(i).Left = 1 / 15 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1500 - 1000) _
            / GSngSysFntHRatio
            SubjectCheckBoxes(i).Text = Trim(strLname(i))
            ' Names longer than 6 characters get a smaller font in proportion, so 9 characters at
            ' 9 pt become 6 pt.
            If Len(Trim(strLname(i))) > 6 Then
                SubjectCheckBoxes(i).Font = CFontSize(SubjectCheckBoxes(i).Font, (SubjectCheckBoxes(i).Font.SizeInPoints * 6) / Len(Trim(strLname(i))))
            End If
            SubjectCheckBoxes(i).Width = 100 / GSngSysFntHRatio
            SubjectCheckBoxes(i).AutoSize = False
            ' Only boxes on page 1 start out visible.
            SubjectCheckBoxes(i).Visible = ((Int(((i - 1) / PagePer)) + 1) = PageNow)
            SubjectCheckBoxes(i).TabIndex = i
            SubjectCheckBoxes(i).Height = 15 / GSngSysFntHRatio
            ' The stored 0 or 1 maps directly onto Unchecked or Checked.
            SubjectCheckBoxes(i).CheckState = gintPrnOptLesson(i)
        Next i
        Call SetMousePtr(gintMOUSE_DEFAULT)
        Me.Controls.AddRange(SubjectCheckBoxes)
    End Sub

    Private Sub SubjectSelectionForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Short
        Dim a, b As Short

        ' Any real close reason drops the print path. Only the direct call from the button keeps
        ' closetype at 1.
        Select Case eventArgs.CloseReason
            Case CloseReason.None
            Case Else
                closetype = 0
        End Select
        ' Choices are saved whichever way the form leaves.
        For i = 1 To LessonNameCount
            If SubjectCheckBoxes(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptLesson(i) = 1
            Else
                gintPrnOptLesson(i) = 0
            End If
        Next i
        If closetype = 0 Then
            Call fmdcPrnFrm2.Show()
        Else
            If gintPrnBANGO = 4 OrElse gintPrnBANGO = 14 Then
                Call subJikanSu()
                Call CONFprncal(a, b)
                If b = 0 Then
                    If MsgBox("実績が登録されていません。印刷を続行しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
                fmdiNenkan.PrintDialog1.Document = PrinterSetNT.PrnDoc
                ' StandardPrintController prints without the print-progress window.
                fmdiNenkan.PrintDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                If fmdiNenkan.PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                    eventArgs.Cancel = True
                Else
                    PrinterSetNT.PrnDoc.Print()
                    ' Resetting closetype first means a later FormClosing takes the non-print
                    ' branch.
                    closetype = 0
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Visible = False
                End If
            Else
                If CDLinsatuN() = False Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub SubjectSelectionForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box, slot 0 included, once the form has closed.
        Array.ForEach(SubjectCheckBoxes, Sub(cbox) cbox.Dispose())
    End Sub

    Private Sub SubjectSelectionForm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Captions are re-read from the globals each time visibility changes.
        Me.Text = gstrPrnCapName
        SettingsButton.Text = gstrPrnCapSTR
    End Sub
End Class
