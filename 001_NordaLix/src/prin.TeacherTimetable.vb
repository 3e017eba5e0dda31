' Prints each selected teacher's weekly timetable onto the print page as a grid of days by
' periods, plus a page header, a teacher name line, hour labels and a totals line. A single
' print-page handler loops over the teacher indexes in WKintPrnOptTeach. For each one it asks
' FprnDispPage for page placement, draws the grid with senDraw2, and fills every cell with up to
' four text lines whose order comes from gintTPflg. Layout is carried in module-wide state (PFont,
' PBrush, PrintXY, PrEndXY) that each step sets just before drawing. Runtime errors go to a
' Retry/Cancel dialog.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Module prin

    Public Sub prnTeaKekaDisp(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim pG As Graphics
        Dim i As Integer
        Dim fontSNG As Single

        pG = PPEV.Graphics
        ' The first statement clears any earlier handler. After the second, every runtime error in
        ' the body jumps to OKNG.
        On Error GoTo 0
        On Error GoTo OKNG

        Dim lineNo As Integer

        fontSNG = PFont.Size
        ' Only this assignment sets gintPrintPage in this routine, so the page label drawn in the
        ' header shows this value.
        gintPrintPage = 1

        Dim maxY As Integer = 0

        ' In VB a True comparison converts to -1, so subtracting it adds one for each positive
        ' gintTPflg entry. maxY therefore counts the text lines per cell; flags 1,2,0,3 give maxY
        ' = 3.
        For i = 1 To 4
            maxY = maxY - CShort(gintTPflg(i) > 0)
        Next i
        ' Called once maxY is known, so whatever sizing it does can use the per-cell line count.
        SPrnDispSize(PPEV, maxY, 2)

        ' D, TcntX, D1, i31, Lt1 and t3 go to FprnDispPage for every teacher. The page header is
        ' drawn only when D is 0 after that call.
        Dim D As Integer = 0
        Dim TcntX As Integer = PPEV.PageSettings.Margins.Top

        Dim yy, pnum, D1, i31, intKMAX, T1, t3, DHcntX, MAXCRLT As Integer
        Dim TcntY, Lt1, i41, kNow, KNGTP As Integer
        Dim sstr As String
        Dim ICNG As Integer

        Dim A As Integer
        Dim DayCount, HourMax As Integer

        ' Entry 0 holds the number of teachers chosen and entries 1 to that count hold teacher
        ' indexes. With a count of 0 the loop is skipped but sEndDOC still runs.
        If WKintPrnOptTeach(0).iNum > 0 Then
            For A = 1 To WKintPrnOptTeach(0).iNum
                pnum = WKintPrnOptTeach(A).iNum

                ' A False result stops printing further teachers. pG and PBrush are fetched again
                ' afterwards so drawing uses the current page's Graphics.
                If FprnDispPage(PPEV, maxY, A, D, TcntX, D1, i31, Lt1, t3) = False Then Exit For
                pG = PPEV.Graphics
                PBrush = Brushes.Black

                If D = 0 Then
                    ' Margins are in hundredths of an inch, and scaling by 0.254 gives that margin
                    ' in millimetres. With width 827 and left margin 100, X = (827 - 25.4) / 6 +
                    ' 25.4 ≈ 159, about a sixth of the way across.
                    PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6) + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = TcntX
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                    ' Shrinks the title font by 20% until size times character count fits within
                    ' 80% of the page width. For size 20, 30 characters and width 600: 600 > 480,
                    ' so the size drops to 16, and 480 is not above 480, so the loop stops.
                    While PFont.Size * Len(gstrTitles) * 1 > PPEV.PageBounds.Width * 0.8
                        PFont = New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style)
                    End While

                    ' Keeps the title size so the totals line can switch back to it later.
                    gHEADFontSize = PFont.Size
                    If gintKobetu = 0 Then '個別印刷の先生ではない。
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then pG.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    ' The page number uses half the base font size and sits 80% of the way across
                    ' the usable width.
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio * 0.5F, PFont.Style)

                    PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4) + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = TcntX
                    If gintPrinter = True Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then pG.DrawString(CStr(gintPrintPage) + "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then pG.DrawString(CStr(gintPrintPage) + "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    ' The header moves down a full row when cells hold more than one line, and
                    ' half a row otherwise.
                    If maxY > 1 Then
                        TcntX = TcntX + gintzahyoY
                    Else
                        TcntX = TcntX + gintzahyoY / 2
                    End If
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

                End If

                ' Draws the grid from D1 with gintPrnDmax columns and gintPrnHmax rows. Each cell
                ' is gintLetters character widths plus 2 across and maxY rows plus 2 high.
                senDraw2(PPEV, D1, TcntX + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * maxY + 2)
                ' In individual printing the title goes one row above this teacher's grid, because
                ' the page header skipped it.
                If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then
                    PrintXY.X = D1 + gintzahyoX
                    PrintXY.Y = TcntX - gintzahyoY
                    pG.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                PrintXY.X = D1 + gintzahyoX
                PrintXY.Y = TcntX

                ' Adds a one-third-row downward offset to cell text when the row is much taller
                ' than the font. For row height 40 and font 12, 30 > 14, so ICNG = CInt(13.2) =
                ' 13.
                If gintzahyoY * 0.75 > gintIFontSize * 1 + 2 Then
                    ICNG = CInt(gintzahyoY * 0.33)
                Else
                    ICNG = 0
                End If

                ' The caption appears only when the grid is wider than 17 characters, for example
                ' 4 letters × 5 days = 20. The cursor then moves to 9.5 character widths right of
                ' D1 for the name label.
                If gintLetters * gintPrnDmax > 17 And gintNNoPage = 0 Then
                    pG.DrawString("<先生の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = D1 + gintzahyoX / 2
                    PrintXY.Y = TcntX
                    PrintXY.X = PrintXY.X + gintzahyoX * 9
                End If

                ' When the label is suppressed, full-width spaces take its place so the teacher
                ' name keeps its position.
                If gintLetters * gintPrnDmax > 7 Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                        pG.DrawString("先生名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        pG.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                ' The brush is set for this teacher before the name is drawn. gintprnRYAKUM picks
                ' among three name fields; any value other than 0 to 2 draws no name.
                prnTColorSet(pG, pnum)
                PrintXY.X = PrintXY.X + gintzahyoX * 4
                Select Case gintprnRYAKUM
                    Case 0
                        pG.DrawString(Trim(Teach(pnum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        pG.DrawString(Trim(Teach(pnum).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        pG.DrawString(Trim(Teach(pnum).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select


                PBrush = Brushes.Black

                For DayCount = 1 To gintPrnDmax
                    ' Column 0 holds hour labels, so day N starts N cell widths right of D1. With
                    ' gintzahyoX 10 and 4 letters, the width is 42 and day 2 starts at D1 + 85.
                    PrintXY.X = D1 + DayCount * (gintzahyoX * gintLetters + 2) + 1
                    If maxY > 1 Then
                        PrintXY.Y = gintzahyoY * 2 + 2 + TcntX
                    Else
                        PrintXY.Y = gintzahyoY + 2 + TcntX + ICNG
                    End If

                    ' sYoubiDate receives no coordinates, so the PrintXY set just above is the
                    ' only placement given for this day.
                    sYoubiDate(pG, DayCount)
                Next DayCount

                For HourMax = 1 To gintPrnHmax
                    ' Hour labels sit inside column 0, 0.35 of a cell's character width from D1.
                    PrintXY.X = D1 + gintzahyoX * 0.35 * gintLetters
                    If maxY > 1 Then
                        ' Rows are gintzahyoY × maxY + 2 high. With gintzahyoY 20 and maxY 3, the
                        ' row height is 62, and hour 1's label is at TcntX + 62 + 40 + 1.
                        PrintXY.Y = (gintzahyoY * maxY + 2) * HourMax + TcntX + gintzahyoY * 2 + 1
                    Else
                        PrintXY.Y = (gintzahyoY * maxY + 2) * HourMax + TcntX + gintzahyoY + 1 + ICNG
                    End If
                    pG.DrawString(Trim(gstrHour(HourMax)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Next HourMax

                For DayCount = 1 To gintPrnDmax
                    For HourMax = 1 To gintPrnHmax
                        DHcntX = ((DayCount - 1) * 8) + HourMax
                        '   'ここでスタートした一つの枠分の印刷
                        If InTeach2(pnum).DDHH(DayCount, HourMax).intHOPT(1) > 29 Then
                            ' yy = 1 marks a slot whose first option value is above 29. The cell
                            ' then reads from the Sentaku tables instead of JUGYO.
                            yy = 1
                        Else
                            yy = 0
                        End If


                        ' kNow indexes Sentaku when yy = 1 and JUGYO otherwise. KNGTP is the
                        ' character position in each CRLT jFlg string that must hold "○" for an
                        ' entry to count.
                        kNow = InTeach(pnum).DDHH(DayCount, HourMax).intNum(1)
                        KNGTP = InTeach(pnum).DDHH(DayCount, HourMax).intKnum(1)
                        sstr = fstrKakuStar(InTeach2(pnum).DDHH(DayCount, HourMax).intHOPT(1))

                        ' The style chosen here applies to every line of this cell. It is reset to
                        ' Regular after the cell.
                        FontBI(CShort(sItteModosiTZN(yy + 1, kNow, 0, DayCount, HourMax)))

                        ' Only slots whose intNum(0) is at least 1 are counted. A result of 1 adds
                        ' to Lt1, 2 adds to t3, and any other result adds nothing; these feed the
                        ' totals line.
                        If InTeach(pnum).DDHH(DayCount, HourMax).intNum(0) >= 1 Then
                            '            'ここでスタートした一つの枠分の印刷
                            Select Case fintLjikanT(InTeach(pnum).DDHH(DayCount, HourMax), InTeach2(pnum).DDHH(DayCount, HourMax), pnum)
                                Case 1
                                    Lt1 = Lt1 + 1
                                Case 2
                                    t3 = t3 + 1
                            End Select
                        End If

                        ' Each gintTPflg entry names the cell line for one item: 1 is the lesson
                        ' or selection name, 2 the class, 4 the room, 3 the slot name. An entry of
                        ' 0 never matches, since lineNo starts at 1, and two entries with the same
                        ' value draw at the same spot.
                        For lineNo = 1 To maxY
                            If gintTPflg(1) = lineNo Then
                                PrintXY.X = DayCount * (gintzahyoX * gintLetters + 2) + D1 + 0.5
                                PrintXY.Y = HourMax * ((gintzahyoY * maxY) + 2) + (gintzahyoY * lineNo) + TcntX + 1 + ICNG
                                subPrnStar(pG, sstr)
                                ' When gintSenflg is 1, subSenPRN draws selection slots itself.
                                ' The fourth argument picks the item: 2 here, 3 for class, 4 for
                                ' room.
                                If yy = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kNow, 2, KNGTP, 1, pnum)
                                Else
                                    If yy = 1 Then
                                        prnSColorSet(pG, kNow)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                pG.DrawString(fstrMoji(Sentaku(kNow).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                pG.DrawString(fstrMoji(Sentaku(kNow).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                pG.DrawString(fstrMoji(Sentaku(kNow).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        ' For ordinary slots the lesson comes from JUGYO's
                                        ' CRLT.intL, and the text is cut to gintLetters by
                                        ' fstrMoji.
                                        prnLColorSet(pG, JUGYO(kNow).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                pG.DrawString(fstrMoji(Lesson(JUGYO(kNow).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                pG.DrawString(fstrMoji(Lesson(JUGYO(kNow).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                pG.DrawString(fstrMoji(Lesson(JUGYO(kNow).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                '次の行
                            End If
                            If gintTPflg(2) = lineNo Then '複数組合せ用指令
                                PrintXY.X = DayCount * (gintzahyoX * gintLetters + 2) + D1 + 0.5
                                PrintXY.Y = HourMax * ((gintzahyoY * maxY) + 2) + (gintzahyoY * lineNo) + TcntX + 1 + ICNG
                                subPrnStar(pG, sstr)
                                If yy = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kNow, 3, KNGTP, 1, pnum)
                                Else
                                    If yy = 1 Then
                                        ' Only the first CRLT entry taught by this teacher with
                                        ' "○" at KNGTP is drawn, because Exit For follows it. If
                                        ' no entry matches, the line stays blank.
                                        MAXCRLT = Sentaku(kNow).intCRLTMAX
                                        For i = 1 To MAXCRLT
                                            If Sentaku(kNow).CRLT(i).intT = pnum And Mid(Sentaku(kNow).CRLT(i).jFlg, KNGTP, 1) = "○" Then
                                                prnCColorSet(pG, Sentaku(kNow).CRLT(i).intC)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        pG.DrawString(fstrMoji(Class_Renamed(Sentaku(kNow).CRLT(i).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        pG.DrawString(fstrMoji(Class_Renamed(Sentaku(kNow).CRLT(i).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        pG.DrawString(fstrMoji(Class_Renamed(Sentaku(kNow).CRLT(i).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next i
                                    Else
                                        prnCColorSet(pG, JUGYO(kNow).CRLT.intC)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                pG.DrawString(fstrMoji(Class_Renamed(JUGYO(kNow).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                pG.DrawString(fstrMoji(Class_Renamed(JUGYO(kNow).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                pG.DrawString(fstrMoji(Class_Renamed(JUGYO(kNow).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            ' Room lines follow the same first-match search as class lines, but
                            ' use intR with the Room table.
                            If gintTPflg(4) = lineNo Then 'Room
                                PrintXY.X = DayCount * (gintzahyoX * gintLetters + 2) + D1 + 0.5
                                PrintXY.Y = HourMax * ((gintzahyoY * maxY) + 2) + (gintzahyoY * lineNo) + TcntX + 1 + ICNG
                                subPrnStar(pG, sstr)
                                If yy = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kNow, 4, KNGTP, 1, pnum)
                                Else
                                    If yy = 1 Then
                                        MAXCRLT = Sentaku(kNow).intCRLTMAX
                                        For i = 1 To MAXCRLT
                                            If Sentaku(kNow).CRLT(i).intT = pnum And Mid(Sentaku(kNow).CRLT(i).jFlg, KNGTP, 1) = "○" Then
                                                prnRColorSet(pG, Sentaku(kNow).CRLT(i).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        pG.DrawString(fstrMoji(Room(Sentaku(kNow).CRLT(i).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        pG.DrawString(fstrMoji(Room(Sentaku(kNow).CRLT(i).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        pG.DrawString(fstrMoji(Room(Sentaku(kNow).CRLT(i).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next i
                                    Else
                                        prnRColorSet(pG, JUGYO(kNow).CRLT.intR)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                pG.DrawString(fstrMoji(Room(JUGYO(kNow).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                pG.DrawString(fstrMoji(Room(JUGYO(kNow).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                pG.DrawString(fstrMoji(Room(JUGYO(kNow).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            '次の行
                            '            'ここでスタートした一つの枠分の印刷

                            PBrush = Brushes.Black

                            ' This item has no subSenPRN branch, so it is drawn directly even when
                            ' gintSenflg is 1. Its colour comes from all four CRLT indexes.
                            If gintTPflg(3) = lineNo Then
                                PrintXY.X = DayCount * (gintzahyoX * gintLetters + 2) + D1 + 0.5
                                PrintXY.Y = HourMax * ((gintzahyoY * maxY) + 2) + (gintzahyoY * lineNo) + TcntX + 1 + ICNG
                                subPrnStar(pG, sstr)
                                If yy = 1 Then
                                    MAXCRLT = Sentaku(kNow).intCRLTMAX
                                    For i = 1 To MAXCRLT
                                        If Sentaku(kNow).CRLT(i).intT = pnum And Mid(Sentaku(kNow).CRLT(i).jFlg, KNGTP, 1) = "○" Then
                                            prnJColorSet(pG, Sentaku(kNow).CRLT(i).intC, Sentaku(kNow).CRLT(i).intR, Sentaku(kNow).CRLT(i).intL, Sentaku(kNow).CRLT(i).intT)
                                            pG.DrawString(fstrMoji(Sentaku(kNow).JName(i), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next i
                                Else
                                    prnJColorSet(pG, JUGYO(kNow).CRLT.intC, JUGYO(kNow).CRLT.intR, JUGYO(kNow).CRLT.intL, JUGYO(kNow).CRLT.intT)
                                    pG.DrawString(fstrMoji(JUGYO(kNow).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            End If
                        Next lineNo

                        ' Keeps the size but drops the per-cell style, so bold or italic set by
                        ' FontBI does not carry into the next cell.
                        PFont = New Font(PFont.FontFamily, PFont.Size, FontStyle.Regular)
                    Next HourMax
                Next DayCount

                ' Marks each cell whose teacher option value is 0 or above 89 with a line from its
                ' top-left to its bottom-right corner.
                If gintPrintNaname = 0 Then
                    For DayCount = 1 To gintPrnDmax
                        For HourMax = 1 To gintPrnHmax
                            DHcntX = ((DayCount - 1) * 8) + HourMax
                            If Teach(pnum).iOPT.iNM(DayCount, HourMax) > 89 Or Teach(pnum).iOPT.iNM(DayCount, HourMax) = 0 Or DHcntX = 0 Then '斜線の印刷
                                Dim X0 As Integer = CInt((gintzahyoX * gintLetters + 2) * DayCount + D1)
                                Dim X1 As Integer = CInt((DayCount + 1) * (gintzahyoX * gintLetters + 2) + D1)
                                Dim Y0 As Integer = CInt(TcntX + gintzahyoY + (HourMax * (gintzahyoY * maxY + 2)))
                                Dim Y1 As Integer = CInt(TcntX + gintzahyoY + ((HourMax + 1) * (gintzahyoY * maxY + 2)))
                                pG.DrawLine(PPen, X0, Y0, X1, Y1)
                            End If
                        Next HourMax
                    Next DayCount
                End If
                ' Called with the same arguments as before the cells were filled, so the grid is
                ' drawn again after the text and diagonal lines.
                senDraw2(PPEV, D1, TcntX + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * maxY + 2)

                ' The current size is saved, the totals use the title size, and the saved size is
                ' restored after the totals.
                gBakFontSize = PFont.Size
                PBrush = Brushes.Black
                PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)
                PrintXY.X = D1 + gintzahyoX
                ' The totals line sits just below the last hour row, at (gintPrnHmax + 1) rows
                ' down plus one header row.
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * maxY + 2) + gintzahyoY + TcntX + 1
                If gintNNoPage = 0 Then
                    pG.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PrintXY.X = D1 + gintzahyoX * 4
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * maxY + 2) + gintzahyoY + TcntX + 1
                ' With no t3 slots only Lt1 is printed. Otherwise the t3 count is appended unless
                ' gintLCNT is 1. When gintNNoPage is nonzero a single blank is drawn instead.
                If t3 = 0 Then
                    If gintNNoPage = 0 Then
                        pG.DrawString(CStr(Lt1) + " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        pG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    If gintNNoPage = 0 Then
                        If gintLCNT = 1 Then
                            pG.DrawString(CStr(Lt1) + " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        Else
                            pG.DrawString(CStr(Lt1) + " 時間　" + "＋他　" + CStr(t3) + " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        pG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                ' In individual printing the comment goes under each teacher's totals. Otherwise
                ' only an end point is stored, one row lower when gintPrintNPP is above 1. The
                ' loop's last stored point places the comment once after all teachers.
                If gintKobetu = 1 And gintCMTFlg = 1 Then
                    PrintXY.X = D1 + gintzahyoX
                    PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * maxY + 2) + gintzahyoY * 2 + TcntX + 1
                    PBrush = Brushes.Black
                    pG.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                ElseIf gintPrintNPP > 1 Then
                    PrEndXY = New PointF(kaishiSNG.Width + gintzahyoX, (gintPrnHmax + 1) * (gintzahyoY * maxY + 2) + gintzahyoY * 3 + TcntX + 1)
                Else
                    PrEndXY = New PointF(kaishiSNG.Width + gintzahyoX, (gintPrnHmax + 1) * (gintzahyoY * maxY + 2) + gintzahyoY * 2 + TcntX + 1)
                End If
                If gintPageSizeFlg2 <= 0 Then
                    pG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    pG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
                ' Lt1 and t3 are cleared so that each teacher's totals count only that teacher's slots.
                Lt1 = 0
                t3 = 0
            Next A
        End If

        ' Uses the PrEndXY left by the loop, with kaishiSNG.Width as the X position.
        If gintKobetu = 0 And gintCMTFlg = 1 Then
            PBrush = Brushes.Black
            pG.DrawString(gstrCMT, PFont, PBrush, PrEndXY.X, PrEndXY.Y)
        End If

        ' Runs after the teacher loop even when no teacher was chosen. A message box reporting
        ' that printing finished follows when gintPrinter is True.
        sEndDOC(PPEV)
        PBrush = Brushes.Black
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub
OKNG:

        ' Retry resumes at the statement that raised the error. Cancel jumps to FIND, which clears
        ' the error. Any other result leaves through Exit Sub.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo FIND
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub
FIND:
        If gintPrinter = True Then
        End If
        Err.Clear()
    End Sub

End Module
