' Prints a grid with one row per selected lesson and one column per period of each day, filling
' each row's sub-lines with teacher, class, lesson name and room. prnLsnKekaRan first fixes the
' font, then works out how many days fit across a page and how many lesson rows fit down it. It
' then walks day bands in an outer loop and lessons in an inner one, calling NewPage for each
' break, after which subHutoLsn and prnLsnKekaRanM draw the new page's headings. Layout is held in
' shared module state (PFont, PBrush, PrintXY, kaishiSNG and the gint settings), so any font
' shrink must be undone before the next cell reads fs.
Imports System.Drawing.Printing

Partial Module prin2
    ''' <summary>
    ''' Reads the lesson list from WKintPrnOptLesson: element 0 holds the count in iNum and elements
    ''' 1 to that count hold lesson indexes. Page breaks happen inside this routine, so one call
    ''' draws every page.
    ''' </summary>
    Sub prnLsnKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Any runtime error jumps to ErrorHandler, where the user can retry the failing statement
        ' or cancel.
        On Error GoTo ErrorHandler

        Dim gr As System.Drawing.Graphics
        Dim fs As Single
        Dim j, k, i, idx, ypage, xpage, xx, yy, jj, n As Integer
        Dim starstr, lsnName As String

        gr = PPEV.Graphics
        gintPrintPage = 1

        xpage = 0
        ' CInt(True) is -1 in Visual Basic, so subtracting it counts the flags above zero. For
        ' example, flags 1, 2, 0, 3 give xpage = 3 sub-lines per lesson row.
        For j = 1 To 4
            xpage = xpage - CInt(gintLPflg(j) > 0)
        Next
        ' ypage holds the lesson count here only so PrnItiranSize can size the font; it is reused
        ' as the row counter later.
        ypage = WKintPrnOptLesson(0).iNum

        If (gintPageSizeFlg = 1) Or (gintWidthSizeFlg = 1) Then
            PrnItiranSize(ypage, xpage, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If


        ' A nonzero result from prnInit ends the job at once, after rebuilding PFont at its
        ' current size.
        If (prnInit(PPEV) <> 0) Then
            fs = PFont.Size
            PFont = New Font(PFont.FontFamily, fs, PFont.Style)

            Return
        End If

        fs = PFont.Size

        If (gintPageSizeFlg = 1) Or (gintWidthSizeFlg = 1) Then
            ' Days per page = (page width - both side margins - the label column) / column width /
            ' periods. The +0.001 stops a quotient such as 2.9999 from dropping a whole day under
            ' Int.
            gintPageYobiSu = Int(((PPEV.PageBounds.Width _
                             - gintRPriterYokoyo / 0.254 * 2 _
                             - gintzahyoX * gintLetters) / _
                               (gintzahyoX * gintLetters + 2) / gintHour) + 0.001)
        Else
            ' Same formula as the branch above, so the day count does not depend on the size
            ' flags.
            gintPageYobiSu = Int(((PPEV.PageBounds.Width _
                           - gintRPriterYokoyo / 0.254 * 2 _
                           - gintzahyoX * gintLetters) / _
                            (gintzahyoX * gintLetters + 2) / gintHour) + 0.001)
        End If
        ' Without this guard a zero would become Step 0 in the page loop below, and that loop
        ' would never advance.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        If (gintPageSizeFlg = 1) Or (gintWidthSizeFlg = 1) Then
            ' Rows per page are the usable height, less three heading rows and 1, divided by the
            ' row height, minus one. With 432 units left after margins, gintzahyoY 10 and xpage 2:
            ' (432 - 30 - 1) / 22 = 18.2, Int gives 18, minus 1 gives 17 rows.
            gintPageClsSu = Int((PPEV.PageBounds.Height _
                            - gintRPriterTateyo / 0.254 * 2 _
                            - gintzahyoY * 3 - 1) / _
                             ((gintzahyoY * xpage + 2))) - 1
        Else
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Height _
                           - gintRPriterTateyo / 0.254 * 2 _
                           - gintzahyoY * 3 - 1) / _
                            ((gintzahyoY * xpage + 2))) - 1)

        End If
        ' A zero row count is raised to 1 so that at least one lesson prints per page.
        If gintPageClsSu = 0 Then gintPageClsSu = 1


        ' NowFirst stays 0 until the very first row is drawn, so the first page skips NewPage.
        ' MAXFirst is 1 when a new day band has begun and must start on a fresh page.
        Dim MAXFirst, NowFirst, nPage As Integer

        MAXFirst = 0
        NowFirst = 0

        ' Each pass covers one horizontal band of days. With gintDay 6 and 4 days per page, nPage
        ' takes the values 1 and 5.
        For nPage = 1 To gintDay Step gintPageYobiSu
            ypage = 0
            For i = 1 To WKintPrnOptLesson(0).iNum
                idx = WKintPrnOptLesson(i).iNum
                ypage = ypage + 1

                If NowFirst = 1 Then
                    ' A page break is needed when the row counter passes the rows that fit, or
                    ' when a new day band begins.
                    If ((gintPageClsSu < ypage) Or (MAXFirst = 1)) Then

                        NewP = NewPage(PPEV, gr)
                        ' When printing a page range, printing stops once the page counter passes
                        ' the last requested page.
                        If (Not NewP) And gintPrinter And gintPrintRange = PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then GoTo PrintEnd
                        ElseIf (Not NewP) And (Not gintPrinter) Then
                            If gintPrintPage = gintMAXPage Then GoTo PrintEnd
                            Exit Sub
                        End If

                        ' prnInit's result is not checked here, and j is overwritten later as the
                        ' period index.
                        j = prnInit(PPEV)
                        PrintXY.X = 0 : PrintXY.Y = 0

                        MAXFirst = 0

                        ' The current lesson becomes row 1 of the new page, after the headings are
                        ' drawn for it.
                        ypage = 1
                        subHutoLsn(i)
                        Call prnLsnKekaRanM(PPEV, nPage, WKintPrnOptLesson(0).iNum)
                    End If
                Else
                    ' The very first row draws its headings directly, with no NewPage call.
                    NowFirst = 1
                    subHutoLsn(i)
                    Call prnLsnKekaRanM(PPEV, nPage, WKintPrnOptLesson(0).iNum)
                End If

                PrintXY.X = 2

                prnLColorSet(gr, idx)

                fs = PFont.Size

                ' gintprnRYAKUM picks which of the three name fields labels the row. Any other
                ' value leaves lsnName as it was.
                Select Case gintprnRYAKUM
                Case 0
                    lsnName = Trim(Lesson(idx).strName)
                Case 1
                    lsnName = Trim(Lesson(idx).strName1)
                Case 2
                    lsnName = Trim(Lesson(idx).strName2)
                End Select

                ' A name longer than gintLetters shrinks the font in proportion. A 10-point font,
                ' 4 letters and a 5-character name give 8 points.
                If gintLetters < Len(lsnName) Then
                    PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(lsnName), PFont.Style)
                End If

                ' The row starts two heading rows down. Subtracting (PFont.Size - fs) moves a
                ' shrunken label down by the amount it shrank, e.g. 10 to 8 points moves it 2
                ' units lower.
                PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + 2 - _
                            (PFont.Size - fs) * 1.0F + gintzahyoY * 2
                PrintXY = PrintXY + kaishiSNG
                gr.DrawString(lsnName, PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' The size is restored so the next text does not inherit the shrink.
                PFont = New Font(PFont.FontFamily, fs, PFont.Style)

                ' The room name goes under the lesson name only when the row has more than one
                ' sub-line. PFont is back at fs here, so the size term is zero.
                If xpage > 1 Then
                    PrintXY.X = 1
                    PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + gintzahyoY * 3 + 1 - _
                                (PFont.Size - fs) * 1.0F + gintzahyoY * 2
                    If gintLetters < Len(Trim(Room(Lesson(idx).intRoom).strName)) Then
                        PFont = New Font(PFont.FontFamily, fs * gintLetters / Len(Trim(Room(Lesson(idx).intRoom).strName)), PFont.Style)
                    End If
                    PrintXY = PrintXY + kaishiSNG
                    gr.DrawString(Trim(Room(Lesson(idx).intRoom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                PFont = New Font(PFont.FontFamily, fs, PFont.Style)
                ' xx numbers the day columns on this page from 1. Days past gintDay in the last
                ' band are skipped, leaving those columns blank.
                xx = 0
                For k = nPage To nPage + gintPageYobiSu - 1
                    yy = k
                    If yy <= gintDay Then
                        xx = xx + 1
                        For j = 1 To gintHour

                            Dim jyugokubetu As Integer = CInt(((yy - 1) * 8) + j)

                            Dim act As Integer
                            ' Values above 29 take the cell's names from the Sentaku record for
                            ' Num; otherwise they come from JUGYO(Num).
                            If InLesson2(idx).DDHH(yy, j).intHOPT(1) > 29 Then
                                act = 1
                            Else
                                act = 0
                            End If
                            Dim Num As Integer = InLesson(idx).DDHH(yy, j).intNum(1)
                            Dim Knum As Integer = InLesson(idx).DDHH(yy, j).intKnum(1)
                            starstr = fstrKakuStar(InLesson2(idx).DDHH(yy, j).intHOPT(1))
                            ' FontBI changes the style for this cell only. It is reset after all
                            ' sub-lines of the period are drawn.
                            FontBI(CShort(sItteModosiTZN(act + 1, Num, 0, yy, j)))

                            ' Each gintLPflg entry holds the sub-line that shows its item: 1
                            ' teacher, 2 class, 3 subject name, 4 room. An entry of 0 matches no
                            ' jj, so that item is not printed.
                            For jj = 1 To xpage

                                If gintLPflg(1) = jj Then
                                    ' X is the day block offset plus the period slot. With column
                                    ' width 42, gintPrnHmax 6, xx 2 and j 3: 42 × 6 + 42 × 3 + 1 =
                                    ' 379.
                                    PrintXY.X = (xx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + _
                                                 (gintzahyoX * gintLetters + 2) * j + 1

                                    ' Y steps down one gintzahyoY per sub-line inside the row,
                                    ' below the two heading rows.
                                    PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + gintzahyoY * (jj - 1) _
                                                + 2 + gintzahyoY * 2
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(gr, starstr)

                                    ' With gintSenflg set, drawing is handed to subSenPRN, which
                                    ' is passed 1 here, 3 for class and 4 for room.
                                    If act = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, Num, 1, Knum, 2, idx)


                                    ElseIf act = 1 Then

                                        ' Only the first CRLT entry that belongs to this lesson
                                        ' and has "○" at position Knum of jFlg is printed. If none
                                        ' matches, the cell stays empty apart from the star mark.
                                        For n = 1 To Sentaku(Num).intCRLTMAX
                                            If Sentaku(Num).CRLT(n).intL = idx And Mid(Sentaku(Num).CRLT(n).jFlg, Knum, 1) = "○" Then
                                                prnTColorSet(gr, Sentaku(Num).CRLT(n).intT)

                                                Select Case gintprnRYAKU
                                                Case 0
                                                    gr.DrawString(fstrMoji(Teach(Sentaku(Num).CRLT(n).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    gr.DrawString(fstrMoji(Teach(Sentaku(Num).CRLT(n).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    gr.DrawString(fstrMoji(Teach(Sentaku(Num).CRLT(n).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnTColorSet(gr, JUGYO(Num).CRLT.intT)

                                        Select Case gintprnRYAKU
                                        Case 0
                                            gr.DrawString(fstrMoji(Teach(JUGYO(Num).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            gr.DrawString(fstrMoji(Teach(JUGYO(Num).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            gr.DrawString(fstrMoji(Teach(JUGYO(Num).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                ' Same placement as the teacher line, but it prints the class name
                                ' taken from intC.
                                If gintLPflg(2) = jj Then
                                    PrintXY.X = (xx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + _
                                                 (gintzahyoX * gintLetters + 2) * j + 1

                                    PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + gintzahyoY * (jj - 1) _
                                                + 2 + gintzahyoY * 2
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(gr, starstr)

                                    If act = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, Num, 3, Knum, 2, idx)
                                    ElseIf act = 1 Then
                                        For n = 1 To Sentaku(Num).intCRLTMAX
                                            If Sentaku(Num).CRLT(n).intL = idx And Mid(Sentaku(Num).CRLT(n).jFlg, Knum, 1) = "○" Then
                                                prnCColorSet(gr, Sentaku(Num).CRLT(n).intC)
                                                Select Case gintprnRYAKU
                                                Case 0
                                                    gr.DrawString(fstrMoji(Class_Renamed(Sentaku(Num).CRLT(n).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    gr.DrawString(fstrMoji(Class_Renamed(Sentaku(Num).CRLT(n).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    gr.DrawString(fstrMoji(Class_Renamed(Sentaku(Num).CRLT(n).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnCColorSet(gr, JUGYO(Num).CRLT.intC)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            gr.DrawString(fstrMoji(Class_Renamed(JUGYO(Num).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            gr.DrawString(fstrMoji(Class_Renamed(JUGYO(Num).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            gr.DrawString(fstrMoji(Class_Renamed(JUGYO(Num).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                ' Prints the room from intR. The flag order here is 4 before 3,
                                ' but placement depends only on jj.
                                If gintLPflg(4) = jj Then
                                    PrintXY.X = (xx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + _
                                                 (gintzahyoX * gintLetters + 2) * j + 1

                                    PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + gintzahyoY * (jj - 1) _
                                                + 2 + gintzahyoY * 2
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(gr, starstr)
                                    If act = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, Num, 4, Knum, 2, idx)
                                    ElseIf act = 1 Then
                                        For n = 1 To Sentaku(Num).intCRLTMAX
                                            If Sentaku(Num).CRLT(n).intL = idx And Mid(Sentaku(Num).CRLT(n).jFlg, Knum, 1) = "○" Then
                                                prnRColorSet(gr, Sentaku(Num).CRLT(n).intR)
                                                Select Case gintprnRYAKU
                                                Case 0
                                                    gr.DrawString(fstrMoji(Room(Sentaku(Num).CRLT(n).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    gr.DrawString(fstrMoji(Room(Sentaku(Num).CRLT(n).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    gr.DrawString(fstrMoji(Room(Sentaku(Num).CRLT(n).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnRColorSet(gr, JUGYO(Num).CRLT.intR)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            gr.DrawString(fstrMoji(Room(JUGYO(Num).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            gr.DrawString(fstrMoji(Room(JUGYO(Num).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            gr.DrawString(fstrMoji(Room(JUGYO(Num).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                ' The subject line has no subSenPRN path. With act = 1 it prints
                                ' the JName of the matching Sentaku entry, coloured by all four of
                                ' its indexes.
                                If gintLPflg(3) = jj Then
                                    PrintXY.X = (xx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + _
                                                 (gintzahyoX * gintLetters + 2) * j + 1

                                    PrintXY.Y = ypage * (gintzahyoY * xpage + 2) + gintzahyoY * (jj - 1) _
                                                + 2 + gintzahyoY * 2
                                    PrintXY = PrintXY + kaishiSNG

                                    subPrnStar(gr, starstr)

                                    If act = 1 Then
                                        For n = 1 To Sentaku(Num).intCRLTMAX
                                            If Sentaku(Num).CRLT(n).intL = idx And Mid(Sentaku(Num).CRLT(n).jFlg, Knum, 1) = "○" Then
                                                prnJColorSet(gr, Sentaku(Num).CRLT(n).intC, Sentaku(Num).CRLT(n).intR, Sentaku(Num).CRLT(n).intL, Sentaku(Num).CRLT(n).intT)

                                                gr.DrawString(fstrMoji(Sentaku(Num).JName(n), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnJColorSet(gr, JUGYO(Num).CRLT.intC, JUGYO(Num).CRLT.intR, JUGYO(Num).CRLT.intL, JUGYO(Num).CRLT.intT)

                                        gr.DrawString(fstrMoji(JUGYO(Num).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    End If

                                End If

                            Next


                            ' Restores the configured bold and italic after FontBI. And with each
                            ' FontStyle bit turns a True setting (-1) into that bit, and Abs keeps
                            ' it non-negative.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, _
                                    CType(Math.Abs(FontStyle.Bold And gstrRFontBold) Or Math.Abs(FontStyle.Italic And gstrRFontItalic), FontStyle))

                        Next

                    End If
                Next

            Next

            ' Set after the last lesson of a band, so the next band's first row forces a new page.
            MAXFirst = 1

        Next nPage
PrintEnd:

        ' The footer comment is printed only when enabled and gintKobetu is 0. It sits a little
        ' below the last drawn text, at the left offset kaishiSNG.Width.
        If gintCMTFlg = 1 And gintKobetu = 0 Then
            gr.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1 + gintzahyoY * 2
            PrintXY.X = kaishiSNG.Width
            gr.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)

        End If

        ' Reached both by finishing every band and by the jumps to PrintEnd. Early Exit Sub paths
        ' skip it.
        sEndDOC(PPEV)

        If gintPrinter Then
            MsgBox("印刷が終了しました", 0, "印刷終了")
        End If

        Exit Sub

ErrorHandler:

        ' Retry runs the failing statement again via Resume. Cancel clears the error and leaves
        ' without sEndDOC or the footer.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
        Case MsgBoxResult.Cancel
            GoTo Canceled
        Case MsgBoxResult.Retry
            Resume
        End Select
        Exit Sub
' Cancel only clears the error object, so the error is not passed up to the caller.
Canceled:
        If gintPrinter Then
        End If

        Err.Clear()


    End Sub

End Module
