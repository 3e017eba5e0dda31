' Prints a year planner as monthly calendar blocks: seven-column grids whose day cells show the
' day number, a lesson-length label, a memo line and an event line. prnCALENDER walks months 1 to
' 12 and prints only those flagged in gintPrnOptTeach. For each one it calls fPRNCalenderSET to
' fill the shared CalendarGrid with Nenkan indices, then draws the grid with senDrawN and the text
' with PSTRMaker. prnInit runs first because it sets PRNfont, the margins and the
' GridStepX/GridStepY spacing that every later position is measured in. Blocks flow left to right,
' then down, then onto a new page, steered by CurrentX/CurrentY and the row flag i left by the
' previous block.
Option Strict Off
Option Explicit On
Partial Module basFileN
    Sub prnCALENDER(ByRef KomaNagasa As Short)
        '年間予定表の印刷
        Dim intCnt2, i, X As Short
        Dim CNTX2, CNTY2 As Short
        Dim YOBI As Short
        Dim CNTX, CNTY As Integer
        Dim strMiti As String
        Dim NenZine As Short
        SetMousePtr(gintMOUSE_HOURGLASS)     'マウスポインタを砂時計形にする
        PageNum = 1
        'ページの初期化
        Call prnInit()  'プリンターを各パラメーターの値で初期化
        Dim WIDTH_COL2, pstTop As Short
        ' Each of the seven day columns gets an equal share of the width between the left margin
        ' and an equal right margin.
        WIDTH_COL2 = CInt((PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 2)) / 7)
        YOBI = 0
        CNTY = PPEV.PageSettings.Margins.Top
        CNTX = PPEV.PageSettings.Margins.Left
        X = 0
        strMiti = ""
        pstTop = 2
        NenZine = 1
        Do
            ' X stays 0 until the first flagged month is printed, so that month is placed at the
            ' top-left without any fit checks.
            If gintPrnOptTeach(NenZine) = 1 Then
                If X = 1 Then
                    ' Compares the space right of the previous block (CurrentX was left at its
                    ' right edge) with the width seven cells of KomaNagasa characters need; if it
                    ' does not fit, the block wraps to a new row.
                    If PPEV.PageBounds.Width - CurrentX + PPEV.PageSettings.Margins.Left - GridStepX < 7 * (CShort(GridStepX * KomaNagasa) + 40) + GridStepX * 2 + 20 Then
                        '行頭移動
                        CNTX = PPEV.PageSettings.Margins.Left
                        CurrentX = CNTX
                        '改ページするか否かの判定座標
                        If CurrentY + (7 - i) * (GridStepY * 4) + GridStepY * 4 > PPEV.MarginBounds.Bottom Then
                            CNTY = PPEV.PageSettings.Margins.Top
                            ' Ends the current page and starts a fresh one on the same controller;
                            ' PrintGraphics must be replaced because all later drawing goes to it.
                            PPEV.HasMorePages = True
                            PrnDoc.PrintController.OnEndPage(PrnDoc, PPEV)
                            PrintGraphics = PrnDoc.PrintController.OnStartPage(PrnDoc, PPEV)
                            PageNum = PageNum + 1
                            ' YOBI = 0 marks the first block on a page, which is the one that
                            ' prints the page number.
                            YOBI = 0
                            CurrentY = CNTY
                            pstTop = 2
                        Else
                            ' Moves down by the previous block's height (rows of four GridStepY
                            ' each) plus a gap of five GridStepY.
                            CNTY = (7 - i) * (GridStepY * 4) + CNTY + GridStepY * 5
                            pstTop = pstTop + 1
                            YOBI = 1
                        End If
                    Else
                        ' Same row: shifts right by one block width plus a gap of two GridStepX.
                        CNTX = CNTX + 7 * WIDTH_COL2 + GridStepX * 2
                        YOBI = 1
                    End If
                Else
                    X = 1
                End If
                'BAN DRAW
                i = fPRNCalenderSET(NenZine)
                ' Draws 7 columns and 7 - i rows, one header row plus the week rows; a six-week
                ' month (i = 0) gives 7 rows, a five-week month (i = 1) gives 6.
                senDrawN(CNTX, CNTY + GridStepY, 7, 7 - i, WIDTH_COL2, GridStepY * 4, PRNfont.SizeInPoints / 15)
                CurrentX = CNTX + GridStepX * 2
                CurrentY = CNTY
                Call PSTRMaker(CurrentX, CurrentY - PRNfont.SizeInPoints / 2, "＜" & gstrNENGETU(NenZine) & "のカレンダー＞", PRNfont, Color.Black, PrintGraphics)
                If YOBI = 0 Then
                    ' Centres the page number horizontally; Height - 2*Top + Top puts it one
                    ' top-margin above the page bottom.
                    CurrentX = CSng((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2) / 2 + PPEV.PageSettings.Margins.Left)
                    CurrentY = CSng(PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2 + PPEV.PageSettings.Margins.Top)
                    Call PSTRMaker(CurrentX, CurrentY, PageNum & "ページ", PRNfont, Color.Black, PrintGraphics)
                End If
                For intCnt2 = 0 To 6
                    Select Case intCnt2
                        Case 0
                            strMiti = "月曜日"
                        Case 1
                            strMiti = "火曜日"
                        Case 2
                            strMiti = "水曜日"
                        Case 3
                            strMiti = "木曜日"
                        Case 4
                            strMiti = "金曜日"
                        Case 5
                            strMiti = "土曜日"
                        Case 6
                            strMiti = "日曜日"
                    End Select
                    CurrentX = CSng(CNTX + WIDTH_COL2 * 0.3 + intCnt2 * WIDTH_COL2)
                    CurrentY = CSng(GridStepY * 2.7 + CNTY)
                    Call PSTRMaker(CurrentX, CurrentY, strMiti, PRNfont, Color.Black, PrintGraphics)
                Next intCnt2
                For CNTX2 = 0 To 6
                    ' Week rows run 0 to 5 - i, matching the rows fPRNCalenderSET filled; cells
                    ' holding 0 are empty and skipped.
                    For CNTY2 = 0 To 5 - i
                        If (CalendarGrid(CNTX2, CNTY2) > 0) Then
                            CurrentX = CShort(CNTX2 * WIDTH_COL2) + CNTX
                            CurrentY = (CNTY2 + 1) * (GridStepY * 4) + GridStepY + CNTY
                            ' Right-aligns the day number in KomaNagasa characters: with
                            ' KomaNagasa = 4, day 5 gives Str " 5" and prints as "   5".
                            Call PSTRMaker(CurrentX, CurrentY, Right("            " & Str(Nenkan(CalendarGrid(CNTX2, CNTY2)).intNiti), KomaNagasa), PRNfont, Color.Black, PrintGraphics)
                            ' Types 1 to 9 print a lesson length of five minutes per unit, e.g.
                            ' type 9 prints 45 followed by the minutes label.
                            If Nenkan(CalendarGrid(CNTX2, CNTY2)).ntype > 0 And Nenkan(CalendarGrid(CNTX2, CNTY2)).ntype < 10 Then
                                '行事内容を表示する
                                CurrentY = CurrentY + CSng(GridStepY / 4)
                                CurrentX = CurrentX + CSng(WIDTH_COL2 / 3)
                                ' A smaller font is built from the family for this label only, so
                                ' PRNfont stays as it is for the memo and event lines.
                                Dim fntShort As New System.Drawing.Font(PRNfont.FontFamily, CSng(PRNfont.Size * 0.6))
                                Call PSTRMaker(CurrentX, CurrentY, fntShort, Color.Black, PrintGraphics, Format(Nenkan(CalendarGrid(CNTX2, CNTY2)).ntype * 5, "　　##") & "分授業")
                                fntShort.Dispose()
                            End If
                            CurrentX = CShort(CNTX2 * WIDTH_COL2) + CNTX
                            CurrentY = (CNTY2 + 1) * (GridStepY * 4) + GridStepY * 2 + CNTY

                            ' Memo and event text are each cut to a single line of KomaNagasa
                            ' character widths so they stay inside the cell.
                            Call PSTRMaker(CurrentX, CurrentY, FitTextToLines(Nenkan(CalendarGrid(CNTX2, CNTY2)).strMemo, KomaNagasa, 1), PRNfont, Color.Black, PrintGraphics)

                            CurrentX = CShort(CNTX2 * WIDTH_COL2) + CNTX
                            CurrentY = (CNTY2 + 1) * (GridStepY * 4) + GridStepY * 3 + CNTY
                            Call PSTRMaker(CurrentX, CurrentY, FitTextToLines(Nenkan(CalendarGrid(CNTX2, CNTY2)).strGyoji, KomaNagasa, 1), PRNfont, Color.Black, PrintGraphics)
                        End If
                    Next CNTY2
                Next CNTX2
                ' Adds each printed month to the shared gintDONE counter.
                gintDONE = gintDONE + 1
                CurrentX = 7 * WIDTH_COL2
                ' Leaves CurrentX/CurrentY at the block's right and bottom edges; the next pass
                ' uses them for its wrap and page-break tests.
                CurrentY = 6 * (GridStepY * 4) + GridStepY * 3 + CNTY + 20
            End If
            NenZine = NenZine + 1
            If NenZine > 12 Then Exit Do
        Loop

        ' After the last month no further page is requested, and the message form and mouse
        ' pointer are put back.
        PPEV.HasMorePages = False
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        frmMsg.Close()
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Width is counted in full-width units: any character whose Asc code is outside 0–255 counts
    ''' 1, all others 0.5, and a null character is skipped. Whenever a line fills, the text kept so
    ''' far is dropped, so the result is only line number intLines, or "" if the text never reaches
    ''' that line. With intLines = 1 and intLetters = 2, "abcdef" returns "abcd" and "あいう" returns
    ''' "あい".
    ''' </summary>
    Function FitTextToLines(ByRef strSr As String, ByRef intLetters As Short, ByRef intLines As Short) As String
        '文字列を１行の(イタレッタ)intLetters文字に分解
        '   制限行で改行(sette *intLines)して返す
        '     最後の文字を格納した時点で　lines=intLines　なら
        '     次の格納を打ち切る
        Dim decWiDTH As Single
        Dim LINESCNT, X As Short
        Dim strRe, stksr, strWord As String
        stksr = Trim(strSr)
        strRe = ""
        If stksr = "" Then
        Else
            decWiDTH = 0
            LINESCNT = 1
            For X = 1 To Len(stksr) Step 1
                strWord = Mid(stksr, X, 1)
                If Not Asc(strWord) = 0 Then
                    '文字幅を計算
                    If Asc(strWord) < 0 Or Asc(strWord) > 255 Then
                        '２バイト文字
                        If decWiDTH + 1 > intLetters Then
                            If LINESCNT = intLines Then
                                Exit For
                            Else
                                LINESCNT = LINESCNT + 1
                                decWiDTH = 0
                                strRe = ""
                            End If
                        End If
                        decWiDTH = decWiDTH + 1
                    Else
                        decWiDTH = decWiDTH + 0.5
                    End If
                    strRe = strRe & strWord
                End If
                ' Half-width characters can exactly fill a line, so the check also runs after each
                ' character is added.
                If decWiDTH >= intLetters Then
                    If LINESCNT = intLines Then
                        Exit For
                    Else
                        LINESCNT = LINESCNT + 1
                        decWiDTH = 0
                        strRe = ""
                    End If
                End If
            Next X
            If Not LINESCNT = intLines Then strRe = ""
        End If
        FitTextToLines = strRe
    End Function

    ''' <summary>
    ''' Uses the same line cutting as FitTextToLines, then left-pads the result with full-width
    ''' spaces up to intLetters.
    ''' </summary>
    Function FitTextToLinesRight(ByRef strSr As String, ByRef intLetters As Short, ByRef intLines As Short) As String
        '文字列を１行の(イタレッタ)intLetters文字に分解
        '   制限行で改行(sette *intLines)して返す
        '     最後の文字を格納した時点で　lines=intLines　なら
        '     次の格納を打ち切る
        '   右寄せ
        Dim decWiDTH As Single
        Dim LINESCNT, X As Short
        Dim strRe, stksr, strWord As String
        stksr = Trim(strSr)
        strRe = ""
        If stksr = "" Then
        Else
            decWiDTH = 0
            LINESCNT = 1
            For X = 1 To Len(stksr) Step 1
                strWord = Mid(stksr, X, 1)
                If Not Asc(strWord) = 0 Then
                    '文字幅を計算
                    If Asc(strWord) < 0 Or Asc(strWord) > 255 Then
                        '２バイト文字
                        If decWiDTH + 1 > intLetters Then
                            If LINESCNT = intLines Then
                                Exit For
                            Else
                                LINESCNT = LINESCNT + 1
                                decWiDTH = 0
                                strRe = ""
                            End If
                        End If
                        decWiDTH = decWiDTH + 1
                    Else
                        decWiDTH = decWiDTH + 0.5
                    End If
                    strRe = strRe & strWord
                End If
                If decWiDTH >= intLetters Then
                    If LINESCNT = intLines Then
                        Exit For
                    Else
                        LINESCNT = LINESCNT + 1
                        decWiDTH = 0
                        strRe = ""
                    End If
                End If
            Next X
            If LINESCNT = intLines Then
                ' The pad is intLetters minus the width used, rounded by CInt: with intLetters =
                ' 4, "ab" (width 1) gets 3 spaces, while "abc" (width 1.5) gives 2.5, which CInt
                ' rounds to 2.
                strRe = New String("　"c, CInt(intLetters - decWiDTH)) & strRe
            Else
                strRe = ""
            End If
        End If
        FitTextToLinesRight = strRe
    End Function

    ''' <summary>
    ''' Returns 1 for a month that fits in five week rows and 0 for one that needs six. An
    ''' out-of-range month returns 1 before the ReDim, so CalendarGrid keeps its previous contents.
    ''' The month must exist somewhere in Nenkan, because the search below has no upper bound.
    ''' </summary>
    Private Function fPRNCalenderSET(ByRef NnGg As Short) As Short
        '年間予定表の印刷
        Dim i, intCnt As Short
        Dim YOBI As Object
        fPRNCalenderSET = 1
        If NnGg < 1 Or NnGg > 12 Then Exit Function
        ' ReDim zeroes the grid; the search starts at index 1, so 0 can only mean an empty cell.
        ReDim CalendarGrid(6, 5)
        i = 1
        Do Until Nenkan(i).intNenGetu = NnGg
            i = i + 1
        Loop
        intCnt = 0
        YOBI = 0
        While (YOBI = 0)
            ' Each day goes to column WeekdayIndex of the current week row, and the row advances
            ' only after column 6. Filling stops after six rows, past index 366, or when the month
            ' changes.
            CalendarGrid(Nenkan(i).WeekdayIndex, intCnt) = i
            If Nenkan(i).WeekdayIndex = 6 Then
                intCnt = intCnt + 1
                If intCnt = 6 Then YOBI = 1
            End If
            i = i + 1
            If (i > 366) Then
                YOBI = 1
            ElseIf Not (Nenkan(i).intNenGetu = NnGg) Then
                YOBI = 1
            End If
        End While
        ' Rows advance only after column 6, so any day in the sixth row lands in column 0 first; a
        ' value there means the month needs six rows.
        If CalendarGrid(0, 5) > 0 Then fPRNCalenderSET = 0
    End Function
    Sub prnInit()
        'プリンターを各パラメーターの値で初期化
        PRNfont = MdiStartForm.cdlgMdiFont.Font
        PRNfont = CFontSize(PRNfont, gintRFontSize)
        CurrentX = 0 : CurrentY = 0
        ' Each style string is converted with CInt and ANDed with its style bit, so -1 (all bits
        ' set) turns the style on and 0 leaves it off.
        PRNfont = New Font(Trim(gstrRFontName), gintRFontSize, _
        CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or _
        Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)) Or _
        Math.Abs(FontStyle.Strikeout And CInt(gstrRFontStrike)) Or _
        Math.Abs(FontStyle.Underline And CInt(gstrRFontLine)), FontStyle))
        ' The setting is scaled by 56.7 / 15; a value of 10 gives CInt(37.8) = 38.
        PPEV.PageSettings.Margins.Top = CInt(gintRPriterTateyo * 56.7 / 15)
        PPEV.PageSettings.Margins.Left = CInt(gintRPriterYokoyo * 56.7 / 15)
        ' Grid spacing is 1.4 times the font size, e.g. 14 for size 10.
        GridStepY = CShort(gintRFontSize * 1.4)
        GridStepX = CShort(gintRFontSize * 1.4)
        ' The number of GridStepY rows between the top margin and an equal bottom margin.
        gintprnRowALL = CShort(Int((PPEV.PageBounds.Height - 2 * PPEV.PageSettings.Margins.Top) / GridStepY))
        CurrentX = 0 : CurrentY = 0
    End Sub

    ''' <summary>
    ''' Draws with PrintGraphics and the shared PRNfont size; every call gives the same line width,
    ''' 1 + SizeInPoints / 33.
    ''' </summary>
    Sub SenDraw(ByRef prnOBJ As Graphics, ByRef startX As Object, _
                ByRef startY As Object, ByRef difX As Object, _
                ByRef difY As Object, ByRef XX As Object, ByRef yy As Object)
        Dim siTen As Single = 1
        Dim Swidth As Single
        Dim pa, I As Short
        pa = XX
        For I = 0 To pa
            If I Mod 5 = 1 Or I = 0 Then
                Swidth = 1 + (PRNfont.SizeInPoints / 33)
                Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * I, startY + yy * difY, Color.Transparent, Color.Black, Swidth)
            Else
                Swidth = 1 + (PRNfont.SizeInPoints / 33)
                Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * I, startY + yy * difY, Color.Transparent, Color.Black, Swidth)
            End If
        Next
        pa = yy
        For I = 0 To pa
            If I Mod 5 = 1 Or I = 0 Or I = 1 Then
                Swidth = 1 + (PRNfont.SizeInPoints / 33)
                Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * XX, startY + difY * I, Color.Transparent, Color.Black, Swidth)
            Else
                Swidth = 1 + (PRNfont.SizeInPoints / 33)
                Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * XX, startY + difY * I, Color.Transparent, Color.Black, Swidth)
            End If
        Next
    End Sub
    Sub senDrawN(ByRef startX As Object, ByRef startY As Object, _
                ByRef X As Object, ByRef Y As Object, _
                ByRef difX As Object, ByRef difY As Object, ByVal SWid As Single)
        'X=線の数，Y=横に書く数
        Dim I As Short
        For I = 0 To X
            Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * I, startY + Y * difY, _
            Color.Transparent, Color.Black, SWid)
        Next
        For I = 0 To Y
            Call PFNLMaker(PrintGraphics, startX, startY, startX + difX * X, startY + difY * I, _
            Color.Transparent, Color.Black, SWid)
        Next

    End Sub

    ''' <summary>
    ''' Returns the position of the first threshold ((20*point + 1)*n + 40)*7 that paper falls
    ''' below, for n = 6, 7, 8, 9, 10, 11, 13. With point = 1 the first two thresholds are 1162 and
    ''' 1309, so paper = 1200 returns 1. Paper at or above the n = 11 threshold returns 6.
    ''' </summary>
    Function prnKeisaN(ByRef point As Object, ByRef paper As Object) As Short
        If paper < ((20 * point + 1) * 6 + 40) * 7 Then
            prnKeisaN = 0
        ElseIf paper < ((20 * point + 1) * 7 + 40) * 7 Then
            prnKeisaN = 1
        ElseIf paper < ((20 * point + 1) * 8 + 40) * 7 Then
            prnKeisaN = 2
        ElseIf paper < ((20 * point + 1) * 9 + 40) * 7 Then
            prnKeisaN = 3
        ElseIf paper < ((20 * point + 1) * 10 + 40) * 7 Then
            prnKeisaN = 4
        ElseIf paper < ((20 * point + 1) * 11 + 40) * 7 Then
            prnKeisaN = 5
        ElseIf paper < ((20 * point + 1) * 13 + 40) * 7 Then
            prnKeisaN = 6
        Else
            prnKeisaN = 6
        End If
    End Function
End Module
