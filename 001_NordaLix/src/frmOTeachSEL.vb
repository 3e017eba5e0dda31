''' <summary>
''' Lets the user pick one teacher for the lesson being edited from a paged grid of radio buttons,
''' one per Teach entry from 1 to gintTeach. Load and frmOTeachSEL_Paint share the layout fields
''' (LowPer rows per column, PageLow columns per page, PagePer buttons per page, PageMax, PageNow),
''' and the page button and font-size options change them. The buttons only set closetype and close
''' the form. FormClosing reads closetype to either discard, or write the checked teacher into the
''' lesson through sJchange or sSchange, refresh the grids and optionally open frmOLessonSEL.
''' </summary>
Friend Class frmOTeachSEL

''' <summary>
''' Close mode read by FormClosing: 1 commits and then opens frmOLessonSEL, 11 commits only, 2
''' discards, and -1 makes the next close attempt cancel itself and reset to 2. It starts at 2, so
''' closing with the window button discards.
''' </summary>
Private closetype As Integer = 2

Private WidthMax As Integer
''' <summary>
''' PagePer equals PageLow times LowPer; PageNow is 1-based and wraps back to 1 after PageMax.
''' </summary>
Private PagePer As Integer
Private PageMax As Integer
Private PageLow As Integer
Private PageNow As Integer
Private LowPer As Integer


Private teaRes As Integer

Private intTjunMax As Integer
''' <summary>
''' Option4 is indexed by font ratio (7, 10 or 13), so Option4(gintFontRatioT) reaches its button
''' directly. Slot 0 of chkSenPrn1 is the template whose font and size the others scale from, and
''' slots 1 to gintTeach match Teach(1) to Teach(gintTeach).
''' </summary>
Public Option4(), chkSenPrn1() As System.Windows.Forms.RadioButton
Public comSenPrn1() As System.Windows.Forms.Button


Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
    subHELPOpen("html/05045m9e.htm")

End Sub

Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_4.Click
    Dim i As Integer

    ' The button's Tag selects the action: 0 next, 1 cancel, 2 commit only, 4 next page.
    Select Case CInt(eventSender.Tag)

        Case 0 'ŽŸ‚Ö
            closetype = 1
            Me.Close()

        Case 1 'ƒLƒƒƒ“ƒZƒ‹
            Select Case MsgBox("先生などの設定を行わずに授業の登録を終わりますか", vbYesNo, "行編集")
                Case MsgBoxResult.Yes, MsgBoxResult.Ok '‚Í‚¢
                    closetype = 2
                    Me.Close()

                ' Answering No leaves the form open, but closetype -1 makes the next close attempt
                ' cancel itself.
                Case MsgBoxResult.No, MsgBoxResult.Cancel
                    closetype = -1
            End Select
        Case 2
            closetype = 11
            Me.Close()
        Case 4
            ' Hides the current page's buttons, then shows the next page's. For example, with
            ' PagePer 60 and 130 teachers, page 3 covers 121 to 180, and the loop stops after 130.
            For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                If i > gintTeach Then
                    Exit For
                Else
                    chkSenPrn1(i).Visible = False
                End If
            Next i
            PageNow = PageNow + 1
            If PageMax < PageNow Then
                PageNow = 1
            End If
            For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                If i > gintTeach Then
                    Exit For
                Else
                    chkSenPrn1(i).Visible = True
                End If
            Next i

    End Select
End Sub

Private Sub frmOTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim i As Integer
    intTjunMax = 0

    ' The Nothing slots only pad the array so indexes 7, 10 and 13 line up with the ratios.
    Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Option4_7, Nothing, Nothing, Me._Option4_10, Nothing, Nothing, Me._Option4_13}
    ReDim chkSenPrn1(-1)
    comSenPrn1 = New System.Windows.Forms.Button() {Me._comSenPrn1_0, Me._comSenPrn1_1, Me._comSenPrn1_2, Nothing, Me._comSenPrn1_4}

    ' From here on, a failing statement is skipped and Load carries on with the next one.
    On Error Resume Next
    CntMake.RadioButtonARM(chkSenPrn1, gintTeach)
    chkSenPrn1(0) = _chkSenPrn1_0

    gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)
    If gintFontRatioT = 13 Or gintFontRatioT = 10 Or gintFontRatioT = 7 Then
        Option4(gintFontRatioT).Checked = True
    End If
    ' Rows per column shrink as the font grows: ratio 10 gives 20, 13 gives 14 and 7 gives 26.
    LowPer = 20 + 2 * (10 - gintFontRatioT)

    ' Layout sums are in units 15 times a pixel and are divided by 15 when assigned. WidthMax
    ' keeps the parent-based cap.
    Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
    WidthMax = 15 * Me.Width
If gintTeach > 16 Then
    ' Over 16 teachers, the form is widened to one column per LowPer teachers plus one, each
    ' 1700*20/LowPer wide, plus a 1668 margin.
    Me.Width = 1 / 15 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
    Me.Height = 7200 / 15 / GSngSysFntHRatio
Else
    Me.Width = 8300 / 15 / GSngSysFntHRatio
    Me.Height = 5600 / 15 / GSngSysFntHRatio
End If

    If 15 * Me.Width >= WidthMax Then

        ' When the cap is exceeded, the width is cut to the number of whole 1600-unit columns that
        ' fit, and the form moves to the top-left corner.
        Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
        PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
        Me.Top = 0
        Me.Left = 0
    Else
        PageMax = 1
    End If
    If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
        Me.Width = 8300 / 15 / GSngSysFntHRatio
    End If

    WidthMax = 15 * Me.Width
    ' With width 8300, ratio 1 and font ratio 10, (8300-1668)/1700 is 3.9, giving 3 columns;
    ' PagePer is then 60.
    PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
    PagePer = PageLow * LowPer
    ' This replaces the earlier PageMax; for example, 130 teachers at 60 per page gives
    ' Int(129/60)+1 = 3.
    PageMax = Int((gintTeach - 1) / PagePer) + 1
    PageNow = 1
    If PageMax > 1 Then
        comSenPrn1(4).Visible = True
        comSenPrn1(4).Enabled = True
        comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
    Else
        comSenPrn1(4).Visible = False
        comSenPrn1(4).Enabled = False
    End If


    For i = 1 To gintTeach
        If gintTColorFlg = 0 Then
            chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        Else
            chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
        End If
        ' The position on the page is (i-1) Mod PagePer; Mod LowPer gives the row and division by
        ' LowPer gives the column. For example, i=45 with PagePer 60 and LowPer 20 lands at row 4,
        ' column 2.
        chkSenPrn1(i).Top = 1 / 15 * ((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
        ' True is -1 in VB, so at ratio 7 the divisor becomes LowPer-1, which widens the columns.
        chkSenPrn1(i).Left = 1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / CShort(LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio
        chkSenPrn1(i).Text = Trim(Teach(i).strName)
        chkSenPrn1(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
        chkSenPrn1(i).TabIndex = i
        chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
        chkSenPrn1(i).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10)
        ' Each True term subtracts -1 times its value, so any ratio other than 10 adds 50 and
        ' ratio 13 adds a further 200.
        chkSenPrn1(i).Width = 1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 200)

        ' Names of six or more characters get a tooltip and a font 2 points smaller; names of nine
        ' or more lose a further 1.5 points.
        If Len(Trim(Teach(i).strName)) >= 6 Then
            ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Teach(i).strName))
            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
            If Len(Trim(Teach(i).strName)) >= 9 Then
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
            End If
        End If
        ' Pre-checks the teacher already set for the lesson.
        If sjCRLT.intT = i Then
            chkSenPrn1(i).Checked = True
        End If
    Next i
    Me.Controls.AddRange(chkSenPrn1)

    comSenPrn1(4).Visible = PageMax > 1
    comSenPrn1(4).Enabled = PageMax > 1
End Sub

Private Sub frmOTeachSEL_Paint(ByVal eventSender As Object)
    Dim i As Integer
    On Error Resume Next

    ' Runs again after a font-ratio change and repeats Load's sizing with the new LowPer.
    Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
    WidthMax = 15 * Me.Width
    If gintTeach > 16 Then
        Me.Width = 1 / 15 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
        Me.Height = 7200 / 15 / GSngSysFntHRatio
    Else
        Me.Width = 8300 / 15 / GSngSysFntHRatio
        Me.Height = 5600 / 15 / GSngSysFntHRatio
    End If

    If 15 * Me.Width >= WidthMax Then

        Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
        PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
        Me.Top = 0
        Me.Left = 0
    Else
        PageMax = 1
    End If
    If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
        Me.Width = 8300 / 15 / GSngSysFntHRatio
    End If
    WidthMax = 15 * Me.Width
    PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
    PagePer = PageLow * LowPer
    PageMax = Int((gintTeach - 1) / PagePer) + 1
    ' Keeps the current page unless the new PageMax no longer covers it.
    If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
    If PageMax > 1 Then
        comSenPrn1(4).Visible = True
        comSenPrn1(4).Enabled = True
        comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
    Else
        comSenPrn1(4).Visible = False
        comSenPrn1(4).Enabled = False
    End If
    ' A hidden form keeps the new page fields but skips the per-button layout.
    If Me.Visible = False Then
        Exit Sub
    End If

    For i = 1 To gintTeach
        If gintTColorFlg = 0 Then
            chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        Else
            chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
        End If
        chkSenPrn1(i).Top = 1 / 15 * ((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
        chkSenPrn1(i).Left = 1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / CShort(LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio
        chkSenPrn1(i).Text = Trim(Teach(i).strName)
        chkSenPrn1(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
        chkSenPrn1(i).TabIndex = i
        chkSenPrn1(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
        chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)

        chkSenPrn1(i).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10)
        chkSenPrn1(i).Width = 1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 200)

        If Len(Trim(Teach(i).strName)) >= 6 Then
            ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Teach(i).strName))
            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
            If Len(Trim(Teach(i).strName)) >= 9 Then
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
            End If
        End If
    Next i

End Sub

Private Sub frmOTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Dim i, tJYO As Integer
    ' Cancels the close that follows a No answer and leaves the form open.
    If closetype = -1 Then
        eventArgs.Cancel = True
        closetype = 2
        Exit Sub
    End If
    tJYO = 0
    ' Takes the first checked button. If none is checked, sjCRLT.intT keeps its earlier value.
    For i = 1 To gintTeach
        If chkSenPrn1(i).Checked = True Then
            sjCRLT.intT = i
            Exit For
        End If
    Next i


    ' Discard path: the parent lesson form is redrawn, chosen by sjEditFlg.iSJFlg, and the main
    ' window is enabled again.
    If closetype = 2 Then
        If sjEditFlg.iSJFlg = 0 Then
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
        Else
            frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
        End If
        mdi2019.Enabled = True
        Exit Sub
    End If

    ' A zero selection blocks committing and keeps the form open.
    If sjCRLT.intT = 0 Then
        MsgBox("何も選択されていません。対象の先生をクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
        eventArgs.Cancel = True
        closetype = 2
        Exit Sub
    End If
    If sjEditFlg.iSJFlg = 0 Then
        ' Field code 4 is passed together with the old and new teacher index; the other branch
        ' also passes the column sjEditFlg.iJJ.
        sJchange(sjEditFlg.iJJ, 4, JUGYO(sjEditFlg.iJJ).CRLT.intT, sjCRLT.intT)
        frmJyugyo.grdJyu_ALL()

    Else
        sSchange(sjEditFlg.iSS, 4, Sentaku(sjEditFlg.iSS).CRLT(sjEditFlg.iJJ).intT, sjCRLT.intT, sjEditFlg.iJJ)
        frmSJyugyo.grdSJyu_ALL()
    End If

    sJSSETALL(False)
    sfrmPaintALL()
    Me.Visible = False
    ' Only the next button chains to the lesson selector, which is shown modally over mdi2019.
    If closetype = 1 Then
        frmOLessonSEL.ShowDialog(mdi2019)
    End If
End Sub
Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_7.CheckedChanged, _Option4_10.CheckedChanged
    If eventSender.Checked Then

        Dim Index As Integer = eventSender.Tag
        gintFontRatioT = Index
        SaveSetting("nordaLixT", "SIZE", "FontRatioT", gintFontRatioT)
        LowPer = 20 + 2 * (10 - gintFontRatioT)
        ' This PageMax is replaced when frmOTeachSEL_Paint recomputes it.
        PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
        frmOTeachSEL_Paint(Me)

    End If
End Sub
Private Sub frmOTeachSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    ' Releases the generated radio buttons when the form closes.
    Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
End Sub

End Class
