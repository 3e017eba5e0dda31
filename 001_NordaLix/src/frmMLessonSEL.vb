''' <summary>
''' Shows a paged grid of radio buttons, one per lesson, and stores the user's pick in gintKamokuLL.
''' On load it rebuilds gintSenLesson from the JUGYO and Sentaku records through JSNokoCHK. It then
''' sizes the form against the MDI parent's width and positions, styles and enables each button from
''' those flags. Buttons fill columns of LowPer rows, with PagePer buttons to a page; only the
''' current page is visible, and the Tag 4 button moves through the pages. Changing the font-ratio
''' option saves the ratio and reruns the layout through frmMLessonSEL_Paint, and closetype decides
''' on close whether the pick is kept.
''' </summary>
Friend Class frmMLessonSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Close mode read by FormClosing. The default 2 clears the selected lesson, so closing with
    ''' the window box acts like the Tag 1 button; only the Tag 0 button sets 1.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Width limit in twips (15 per pixel), first taken from the MDI parent's width, then reset to
    ''' the final form width.
    ''' </summary>
    Dim WidthMax As Integer
    ''' <summary>
    ''' PagePer is buttons per page (PageLow columns of LowPer rows), PageMax is the page count and
    ''' PageNow is the 1-based visible page.
    ''' </summary>
    Dim PagePer, PageMax, PageLow, PageNow As Integer
    ''' <summary>
    ''' Rows per column, 20 + (10 - font ratio) * 2: ratio 7 gives 26, ratio 10 gives 20 and ratio
    ''' 13 gives 14.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Integer
    Dim intTjunMax As Integer
    ''' <summary>
    ''' Set only at the end of Load; both CheckedChanged handlers ignore events until then,
    ''' including the one raised when Load checks the saved font-ratio option.
    ''' </summary>
    Dim sFin As Boolean = False

    ''' <summary>
    ''' Slot 0 holds the designer's _OptionLL_0, which serves as the size and font template; slots 1
    ''' to gintLesson are lesson buttons, indexed by lesson number.
    ''' </summary>
    Public OptionLL() As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' A lesson becomes selectable (FLG = 1) when a JUGYO or Sentaku record with positive intC,
    ''' intR and intT points at it, and its iNum is set to 1 on that first hit only. A zero intDnum
    ''' slot in any such record clears iNum, so iNum stays 1 only when every counted slot is
    ''' nonzero.
    ''' </summary>
    Private Sub JSNokoCHK()
        Dim intU, tNum, JJun, intT As Integer

        For tNum = 0 To gintJyugyo
            If JUGYO(tNum).CRLT.intL <= gintLesson Then
                If JUGYO(tNum).CRLT.intC > 0 And JUGYO(tNum).CRLT.intR > 0 And JUGYO(tNum).CRLT.intT > 0 Then
                    ' FLG guards this setup, so a later record for the same lesson cannot put iNum
                    ' back to 1 after an earlier record cleared it.
                    If gintSenLesson(JUGYO(tNum).CRLT.intL).FLG = 0 Then
                        gintSenLesson(JUGYO(tNum).CRLT.intL).iNum = 1
                        gintSenLesson(JUGYO(tNum).CRLT.intL).iJUN = 1
                        gintSenLesson(JUGYO(tNum).CRLT.intL).FLG = 1
                    End If
                    OptionLL(0).Enabled = True
                    For JJun = 1 To JUGYO(tNum).JYU.numMAX
                        If JUGYO(tNum).JYU.intDnum(JJun) = 0 Then
                            gintSenLesson(JUGYO(tNum).CRLT.intL).iNum = 0
                        End If
                    Next JJun
                End If
            End If
        Next tNum

        For intT = 0 To gintSJyugyo
            For intU = 1 To Sentaku(intT).intCRLTMAX
                If Sentaku(intT).CRLT(intU).intL <= gintLesson Then
                    If Sentaku(intT).CRLT(intU).intC > 0 And Sentaku(intT).CRLT(intU).intR > 0 And Sentaku(intT).CRLT(intU).intT > 0 Then
                        If gintSenLesson(Sentaku(intT).CRLT(intU).intL).FLG = 0 Then
                            gintSenLesson(Sentaku(intT).CRLT(intU).intL).iNum = 1
                            gintSenLesson(Sentaku(intT).CRLT(intU).intL).iJUN = 1
                            gintSenLesson(Sentaku(intT).CRLT(intU).intL).FLG = 1
                        End If
                        OptionLL(0).Enabled = True
                        For JJun = 1 To Sentaku(intT).JYU.numMAX
                            ' Sentaku records count only the slots whose position in jFlg holds ○.
                            ' For example, with ○ only at positions 1 and 3, a zero in slot 2 is
                            ' ignored.
                            If Sentaku(intT).JYU.intDnum(JJun) = 0 And Mid((Sentaku(intT).CRLT(intU).jFlg), JJun, 1) = "○" Then
                                gintSenLesson(Sentaku(intT).CRLT(intU).intL).iNum = 0
                            End If
                        Next JJun
                    End If
                End If
            Next intU
        Next intT
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call subHELPOpen("")
    End Sub


    ''' <summary>
    ''' Buttons are told apart by Tag: 0 closes and keeps the selection, 1 closes and clears it, and
    ''' 4 shows the next page, wrapping to page 1 after PageMax.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click
        Dim intL As Integer

        Select Case CInt(eventSender.Tag)
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 4
                ' Hides the current page's range. For example, PageNow 2 with PagePer 300 covers
                ' lessons 301 to 600, stopping early at gintLesson.
                For intL = ((PageNow - 1) * PagePer) + 1 To (PageNow * PagePer)
                    If intL > gintLesson Then Exit For
                    OptionLL(intL).Visible = False
                Next intL

                PageNow = PageNow + 1

                If PageMax < PageNow Then PageNow = 1

                For intL = ((PageNow - 1) * PagePer) + 1 To (PageNow * PagePer)
                    If intL > gintLesson Then Exit For
                    OptionLL(intL).Visible = True
                Next intL
        End Select
    End Sub

    Private Sub frmMLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tNum As Integer

        ' Sizing to gintLesson + 1 zeroes every flag, so JSNokoCHK starts from a clean state on
        ' each load.
        ReDim gintSenLesson(gintLesson + 1)

        ' From here on, any failing statement is skipped silently and the next one runs.
        On Error Resume Next

        CntMake.RadioButtonARM(OptionLL, gintLesson)
        gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", 10))

        ' Puts the designer button in slot 0; the layout loop scales every button's font and size
        ' from it.
        OptionLL(0) = _OptionLL_0

        ' Only 7, 10 and 13 check an option. Any other stored value leaves all three unchecked but
        ' is still used by the layout.
        Select Case gintFontRatioL
            Case 7
                _Option4_7.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 13
                _Option4_13.Checked = True
        End Select

        LowPer = (20 + ((10 - gintFontRatioL) * 2))
        ' Columns per page, scaled by GSngSysFntHRatio. For example, ratio 10 with
        ' GSngSysFntHRatio 1 gives Int(10 / 2 + 10) = 15 columns, so PagePer = 15 * 20 = 300.
        PageLow = Int(((LowPer - 10) * GSngSysFntHRatio / 2) + 10)
        PagePer = PageLow * LowPer

        WidthMax = (15 * (mdi2019.Width - (300 / GSngSysFntHRatio)))

        If gintLesson > 20 Then
            ' Width grows with the column count. (gintFontRatioL = 7) is True, which counts as -1,
            ' only at ratio 7 and reduces the divisor by one. Example: 45 lessons at ratio 10 give
            ' 3 * 1700 / 20 * 20 + 650 = 5750 twips, about 383 pixels.
            Me.Width = (2.0# / 30.0#) * ((Int(gintLesson / LowPer) + 1) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 650) / GSngSysFntHRatio
            Me.Height = 7700 * 2 / 30 / GSngSysFntHRatio
        Else
            Me.Width = 7600 / 15 / GSngSysFntHRatio
            Me.Height = 7700 * 2 / 30 / GSngSysFntHRatio
        End If

        ' If the form is too wide for the parent, its width is cut to whole 1300-twip steps that
        ' fit WidthMax, and the form moves to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (2.0# / 30.0#) * (((Int((WidthMax - 1668) / 1300) * 1300) / LowPer * 20) + 2300) / GSngSysFntHRatio
            ' The page count rounds up: 301 lessons with PagePer 300 give Int(300 / 300) + 1 = 2
            ' pages.
            PageMax = Int((gintLesson - 1) / PagePer) + 1

            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = Int((gintLesson - 1) / PagePer) + 1
        End If

        ' Enforces a minimum width of 8300 twips, scaled by GSngSysFntHRatio.
        If (15 * Me.Width) < (8300 / GSngSysFntHRatio) Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If

        WidthMax = (15 * Me.Width)
        PageNow = 1

        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            ' Right-aligns the next-page button 200 twips from the form's edge; multiplying by
            ' 2/30 converts twips to pixels.
            _comSenPrn1_4.Left = (2 / 30) * (WidthMax - 200 - (15 * _comSenPrn1_4.Width))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        ' Must run before the loop below, which reads the iNum and FLG values it sets.
        JSNokoCHK()

        For tNum = 1 To gintLesson
            If gintLColorFlg = 0 Then
                ' Uses either a fixed OLE colour or the lesson's own colour, chosen by
                ' gintLColorFlg.
                OptionLL(tNum).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                OptionLL(tNum).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(tNum).lngColor)
            End If

            ' The row within a column is (tNum - 1) Mod PagePer Mod LowPer. Lesson 23 with LowPer
            ' 20 lands in row 2: 2 * 280 + 1000 = 1560 twips, or 104 pixels at GSngSysFntHRatio 1.
            OptionLL(tNum).Top = (2.0# / 30.0#) * ((((tNum - 1) Mod PagePer Mod LowPer) * 280) / LowPer * 20 + 1000) / GSngSysFntHRatio

            ' The column is Int(((tNum - 1) Mod PagePer) / LowPer). At ratio 10, lesson 23 is in
            ' column 1 and gets Left = 1700 + 700 = 2400 twips.
            OptionLL(tNum).Left = (2.0# / 30.0#) * (Int(((tNum - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio

            OptionLL(tNum).Text = Trim$(Lesson(tNum).strName)
            ' Shows only the buttons on the current page; lesson 301 with PagePer 300 belongs to
            ' page 2.
            OptionLL(tNum).Visible = (Int((tNum - 1) / PagePer) + 1 = PageNow)
            OptionLL(tNum).TabIndex = tNum

            OptionLL(tNum).Height = (15 * gintFontRatioL / 10) / GSngSysFntHRatio
            ' Each pass takes the size from the template times ratio / 10, so repeated layouts
            ' don't compound the shrinking below.
            OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, OptionLL(0).Font.SizeInPoints * gintFontRatioL / 10)
            OptionLL(tNum).Height = (2.0# / 30.0#) * (15 * OptionLL(0).Height * gintFontRatioL / 10)
            ' Booleans count as -1, so any ratio other than 10 adds 50 twips, and ratio 13 adds
            ' 280 more.
            OptionLL(tNum).Width = (2.0# / 30.0#) * (((15 * OptionLL(0).Width) * gintFontRatioL / 10) - ((gintFontRatioL <> 10) * 50) - ((gintFontRatioL = 13) * 280))

            ' Names of 6 or more characters get a tooltip with the full name and lose 2 points;
            ' names of 9 or more lose 3.5 in total, so 9pt becomes 5.5pt.
            If Len(Trim$(Lesson(tNum).strName)) >= 6 Then
                ToolTip1.SetToolTip(OptionLL(tNum), Trim$(Lesson(tNum).strName))
                OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, (OptionLL(tNum).Font.SizeInPoints) - 2)
                If Len(Trim$(Lesson(tNum).strName)) >= 9 Then
                    OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, (OptionLL(tNum).Font.SizeInPoints) - 1.5)
                End If
            End If

            ' Lessons whose iNum stayed 1 get the (済) suffix and a strikeout font. Others get a
            ' font rebuilt with no style, which drops any earlier strikeout.
            If gintSenLesson(tNum).iNum = 1 Then
                OptionLL(tNum).Text = OptionLL(tNum).Text & "(済)"
                OptionLL(tNum).Font = New Font(OptionLL(tNum).Font.FontFamily, OptionLL(tNum).Font.SizeInPoints, System.Drawing.FontStyle.Strikeout)
            Else
                OptionLL(tNum).Font = New Font(OptionLL(tNum).Font.FontFamily, OptionLL(tNum).Font.SizeInPoints)
            End If

            ' Only lessons that JSNokoCHK flagged can be chosen.
            If gintSenLesson(tNum).FLG = 1 Then
                OptionLL(tNum).Enabled = True
            Else
                OptionLL(tNum).Enabled = False
            End If

            ' Removing the handler before adding it keeps each button wired to
            ' OptionLL_CheckedChanged at most once.
            RemoveHandler OptionLL(tNum).CheckedChanged, AddressOf OptionLL_CheckedChanged
            AddHandler OptionLL(tNum).CheckedChanged, AddressOf OptionLL_CheckedChanged
        Next tNum
        sFin = True
        Me.Controls.AddRange(OptionLL)
    End Sub


    ''' <summary>
    ''' Lays out the form and buttons again after a font-ratio change; Option4_CheckedChanged calls
    ''' it directly, since it is not bound to the Paint event. It repeats Load's sizing with the
    ''' current LowPer, resets to page 1 and skips the button pass while the form is hidden.
    ''' </summary>
    Private Sub frmMLessonSEL_Paint(ByVal eventSender As Object)
        Dim tNum As Integer

        On Error Resume Next

        Me.Width = (2.0# / 30.0#) * (15 * mdi2019.Width - (300 / GSngSysFntHRatio))
        WidthMax = (15 * Me.Width)

        If gintLesson > 20 Then
            Me.Width = (2.0# / 30.0#) * ((Int(gintLesson / LowPer) + 1) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 650) / GSngSysFntHRatio
            Me.Height = 7700 * 2 / 30 / GSngSysFntHRatio
        Else
            Me.Width = 7600 / 15 / GSngSysFntHRatio
            Me.Height = 7700 * 2 / 30 / GSngSysFntHRatio
        End If

        If 15 * Me.Width >= WidthMax Then
            Me.Width = (2.0# / 30.0#) * (((Int((WidthMax - 1668) / 1300) * 1300) / LowPer * 20) + 2300) / GSngSysFntHRatio
            PageMax = Int((gintLesson - 1) / PagePer) + 1

            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = Int((gintLesson - 1) / PagePer) + 1
        End If

        If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If

        WidthMax = (15 * Me.Width)
        PageNow = 1


        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1


        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (2 / 30) * (WidthMax - 200 - (15 * _comSenPrn1_4.Width))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        If Me.Visible = False Then Exit Sub

        For tNum = 1 To gintLesson
            If gintLColorFlg = 0 Then
                OptionLL(tNum).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                OptionLL(tNum).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(tNum).lngColor)
            End If

            OptionLL(tNum).Top = (2.0# / 30.0#) * ((((tNum - 1) Mod PagePer Mod LowPer) * 280) / LowPer * 20 + 1000) / GSngSysFntHRatio
            OptionLL(tNum).Left = (2.0# / 30.0#) * (Int(((tNum - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
            ' The text is reset from the lesson name on each pass, so the (済) suffix is never
            ' appended twice.
            OptionLL(tNum).Text = Trim$(Lesson(tNum).strName)
            OptionLL(tNum).Visible = (Int((tNum - 1) / PagePer) + 1 = PageNow)
            OptionLL(tNum).TabIndex = tNum
            OptionLL(tNum).Height = (15 * gintFontRatioL / 10)
            OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, OptionLL(0).Font.SizeInPoints * gintFontRatioL / 10)
            OptionLL(tNum).Height = (2.0# / 30.0#) * (15 * OptionLL(0).Height * gintFontRatioL / 10)
            OptionLL(tNum).Width = (2.0# / 30.0#) * (((15 * OptionLL(0).Width) * gintFontRatioL / 10) - ((gintFontRatioL <> 10) * 50) - ((gintFontRatioL = 13) * 280))
            If Len(Trim$(Lesson(tNum).strName)) >= 6 Then
                ToolTip1.SetToolTip(OptionLL(tNum), Trim$(Lesson(tNum).strName))
                OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, (OptionLL(tNum).Font.SizeInPoints) - 2)

                If Len(Trim$(Lesson(tNum).strName)) >= 9 Then
                    OptionLL(tNum).Font = NFontSize(OptionLL(tNum).Font, (OptionLL(tNum).Font.SizeInPoints) - 1.5)
                End If
            End If

            If gintSenLesson(tNum).iNum = 1 Then
                OptionLL(tNum).Text = OptionLL(tNum).Text & "(済)"
                OptionLL(tNum).Font = New Font(OptionLL(tNum).Font.FontFamily, OptionLL(tNum).Font.SizeInPoints, System.Drawing.FontStyle.Strikeout)
            Else
                OptionLL(tNum).Font = New Font(OptionLL(tNum).Font.FontFamily, OptionLL(tNum).Font.SizeInPoints)
            End If

            If gintSenLesson(tNum).FLG = 1 Then
                OptionLL(tNum).Enabled = True
            Else
                OptionLL(tNum).Enabled = False
            End If
        Next tNum
    End Sub

    ''' <summary>
    ''' Clears gintKamokuLL unless the Tag 0 button closed the form, so callers see 0 after any
    ''' other close.
    ''' </summary>
    Private Sub frmMLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If closetype = 2 Then
            gintKamokuLL = 0
        Else

        End If
    End Sub



    ''' <summary>
    ''' Each option's Tag holds its ratio. CheckedChanged fires for both the cleared option and the
    ''' newly checked one, so only the checked one saves the ratio through SaveSetting and lays the
    ''' form out again.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        If sFin = False Then Exit Sub

        If eventSender.Checked Then
            gintFontRatioL = eventSender.Tag
            SaveSetting("nordaLixT", "SIZE", "FontRatioL", gintFontRatioL)
            LowPer = (20 + ((10 - gintFontRatioL) * 2))
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmMLessonSEL_Paint(Me)

        End If
    End Sub


    ''' <summary>
    ''' Stores the checked button's Tag, its lesson index, in gintKamokuLL; the event from the
    ''' button being unchecked is ignored.
    ''' </summary>
    Private Sub OptionLL_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim jnum As Integer
        If sFin = False Then Exit Sub

        If eventSender.Checked Then

            jnum = eventSender.Tag
            If OptionLL(jnum).Checked = True Then
                gintKamokuLL = jnum

            End If
        End If
    End Sub

    Private Sub frmMLessonSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Disposes every button in OptionLL, including the template in slot 0.
        Array.ForEach(OptionLL, Sub(rbn) rbn.Dispose())

    End Sub

End Class
