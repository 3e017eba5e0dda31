' Prints a room-by-room weekly timetable from a print-page event, one grid per room chosen in
' WKintPrnOptRoom. For each room, FprnDispPage decides whether drawing goes on, and a title and
' page number are drawn when intView is 0. Then come the grid, the weekday and period labels, up
' to four text lines per cell (lesson, teacher, class and lesson name, taken from Sentaku or
' JUGYO), optional diagonal strokes through cells, and a count of occupied periods. The layout
' depends on module-level state shared with other prin routines: PFont, PBrush, PrintXY, PPen and
' the grid units gintzahyoX and gintzahyoY. With Option Strict Off, boolean-to-number and
' float-to-Integer conversions happen implicitly, and the line counting and positioning below rely
' on that.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing

Partial Module prin

    ''' <summary>
    ''' Draws the whole room timetable for one PrintPageEventArgs, and stops early at the first room
    ''' for which FprnDispPage returns 0. A comment text is placed under each room or once at the
    ''' end, then sEndDOC finishes the page.
    ''' </summary>
    Public Sub prnRomKekaDisp(
                ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs,
                ByRef ViewPage As Integer)
        Dim w1, w2, w3, w4, h3 As Integer
        Dim GP As Graphics
        Dim i, j, w5, w6, w7 As Integer
        Dim nen, iwt As Integer
        Dim intView As Integer
        Dim iix, k, iCJHIX, iKeyIX, iTBLIX, r1, c1, r4, iz5, iz8 As Integer
        Dim strMG As String
        Dim iFontSize As Single

        ' Any runtime error, including a printer failure, jumps to L2, where the user can retry
        ' the failing statement or cancel the print job.
        On Error GoTo L2

        iFontSize = PFont.Size
        gintPrintPage = 1
        nen = 0
        ' Counts how many of the four item flags are set, which gives the number of text lines per
        ' cell. CShort(True) is -1, so subtracting adds one per flag; for example, flags 1, 2, 0,
        ' 3 give nen = 3.
        For j = 1 To 4
            nen -= CShort(gintRPflg(j) > 0)
        Next

        Call SPrnDispSize(PPEV, nen, 2)
        intView = 0
        ' w5 is the vertical cursor and w6 the left edge, both starting at the page margins; w5
        ' moves down past the header before the grid is placed.
        w5 = PPEV.PageSettings.Margins.Top
        w6 = PPEV.PageSettings.Margins.Left
        iwt = 0
        For iix = 1 To WKintPrnOptRoom(0).iNum
            i = WKintPrnOptRoom(iix).iNum
            GP = PPEV.Graphics
            ' A zero result ends the room loop, so later rooms in WKintPrnOptRoom are not drawn by
            ' this call.
            If FprnDispPage(PPEV, nen, iix, intView, w5, w6, iwt, w4, w7) = 0 Then Exit For
            GP = PPEV.Graphics
            PBrush = System.Drawing.Brushes.Black
            If intView = 0 Then
                ' Places the title one sixth of the way across the printable width. With a page
                ' width of 850 and a left margin of 50, X = 800/6 + 50 ≈ 183.
                PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 6 + PPEV.PageSettings.Margins.Left
                PrintXY.Y = w5
                PFont = New Font(PFont.FontFamily,
                    gintIFontSize * PMRacio,
                    PFont.Style)                'フォントサイズ

                ' Shrinks the title font by 20% per pass until size × character count fits in 80%
                ' of the page width. For a 40-character title at size 20 on an 850-wide page: 800
                ' > 680, so the size drops to 16, and 640 fits.
                Do While PFont.Size * Len(gstrTitles) * 1 > PPEV.PageBounds.Width * 0.8
                    PFont = New Font(PFont.FontFamily,
                        PFont.Size * 0.8F,
                        PFont.Style)                'フォントサイズ
                Loop
                ' Keeps the fitted title size; the totals line under the grid is drawn at this
                ' size.
                gHEADFontSize = PFont.Size

                If gintKobetu = 0 Then
                    ' The title prints when the no-page mode (gintNNoPage) is off, or when it is
                    ' on and its title switch gintNNoPageN is set; with gintKobetu = 1 it is drawn
                    ' per room further down instead.
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                        GP.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

                ' The page number uses half the base font and sits four fifths of the way across
                ' the printable width, offset by w6.
                PFont = New Font(PFont.FontFamily,
                                    gintIFontSize * PMRacio * 1 / 2,
                                    PFont.Style)                'フォントサイズ
                PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 5 * 4 + w6
                PrintXY.Y = w5
                If gintPrinter = True Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        GP.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        GP.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                ' Multi-line cells get a full grid unit of header space, single-line cells half a
                ' unit.
                If nen > 1 Then
                    w5 = w5 + gintzahyoY
                Else
                    w5 += gintzahyoY / 2
                End If
                PFont = New Font(PFont.FontFamily,
                                gintIFontSize * PMRacio,
                                PFont.Style)                'フォントサイズ
            End If
            ' Called with the same origin and cell size as the second call after the cell text. A
            ' cell is gintzahyoX × gintLetters + 2 wide and gintzahyoY × nen + 2 high.
            Call senDraw2(PPEV, w6, w5 + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * nen + 2)

            ' In per-room mode the title goes one grid unit above the current cursor, beside this
            ' room's grid.
            If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then
                PrintXY.X = w6 + gintzahyoX
                PrintXY.Y = w5 - gintzahyoY
                GP.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            PrintXY.X = w6 + gintzahyoX
            PrintXY.Y = w5
            Dim intYW As Integer
            ' Adds a vertical offset when a grid unit is roomy compared with the font. For
            ' example, gintzahyoY = 20 and font 10 give 15 > 12, so intYW = 6.6, which is stored
            ' rounded to 7; this only shifts single-line headers and every cell's text.
            If gintzahyoY * 0.75 > gintIFontSize * 1 + 2 Then
                intYW = gintzahyoY * 0.33
            Else
                intYW = 0
            End If
            ' The caption shows only when the grid is wide enough (more than 17 character slots
            ' across) and no-page mode is off. The room label then starts 9.5 units in from w6.
            If gintLetters * gintPrnDmax > 17 And gintNNoPage = 0 Then
                GP.DrawString("<教室の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = w6 + gintzahyoX * 0.5
                PrintXY.Y = w5
                PrintXY.X = PrintXY.X + gintzahyoX * 9
            End If
            ' Full-width blanks are drawn in place of the label when it is suppressed, yet X still
            ' advances four units, so the room name keeps its position.
            If gintLetters * gintPrnDmax > 7 Then
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                    GP.DrawString("教室名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    GP.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PrintXY.X = PrintXY.X + gintzahyoX * 4
            End If
            Call prnRColorSet(GP, i)
            ' gintprnRYAKUM picks the full name or one of two alternative names; any other value
            ' leaves the room name blank.
            Select Case gintprnRYAKUM
                Case 0
                    GP.DrawString(Trim(Room(i).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case 1
                    GP.DrawString(Trim(Room(i).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case 2
                    GP.DrawString(Trim(Room(i).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
            End Select

            ' Resets the brush before the weekday and period labels, which have no colour call of
            ' their own.
            PBrush = System.Drawing.Brushes.Black
            ' Weekday headers sit over columns 1 to gintPrnDmax; column 0, at w6, holds the period
            ' labels.
            For j = 1 To gintPrnDmax
                PrintXY.X = w6 + j * (gintzahyoX * gintLetters + 2) + 1
                If nen > 1 Then
                    PrintXY.Y = gintzahyoY * 2 + 2 + w5
                Else
                    PrintXY.Y = gintzahyoY + 2 + w5 + intYW
                End If
                Call sYoubiDate(GP, j)
            Next
            For j = 1 To gintPrnHmax
                ' Period labels are indented 35% of a cell width inside column 0.
                PrintXY.X = w6 + gintzahyoX * 0.35 * gintLetters
                If nen > 1 Then
                    ' Row j starts j cell heights below the header. For example, with nen = 2,
                    ' gintzahyoY = 20 and w5 = 100, row 1 is at 42 + 100 + 40 + 1 = 183.
                    PrintXY.Y = (gintzahyoY * nen + 2) * j + w5 + gintzahyoY * 2 + 1
                Else
                    PrintXY.Y = (gintzahyoY * nen + 2) * j + w5 + gintzahyoY + 1 + intYW
                End If

                GP.DrawString(Trim(gstrHour(j)), PFont, PBrush, PrintXY.X, PrintXY.Y)
            Next
            For j = 1 To gintPrnDmax
                For k = 1 To gintPrnHmax
                    iCJHIX = (j - 1) * 8 + k
                    ' w4 counts the cells of this room that have at least one entry; it is printed
                    ' as the total and cleared after each room.
                    If InRoom(i).DDHH(j, k).intNum(0) >= 1 Then
                        w4 += 1
                    End If
                    ' A cell option value above 29 marks the cell as a Sentaku entry (r1 = 1);
                    ' otherwise c1 indexes JUGYO.
                    If InRoom2(i).DDHH(j, k).intHOPT(1) > 29 Then
                        r1 = 1
                    Else
                        r1 = 0
                    End If

                    ' c1 is the Sentaku or JUGYO index, and r4 is the character position checked
                    ' in each CRLT jFlg string.
                    c1 = InRoom(i).DDHH(j, k).intNum(1)
                    r4 = InRoom(i).DDHH(j, k).intKnum(1)

                    strMG = fstrKakuStar(InRoom2(i).DDHH(j, k).intHOPT(1))
                    ' Evaluated once per cell, before the line loop, so every text line of the
                    ' cell is drawn after the same FontBI call.
                    Call FontBI(sItteModosiTZN(r1 + 1, c1, 0, j, k))

                    ' Text line iz5 of the cell shows item n when gintRPflg(n) = iz5. A flag of 0
                    ' never matches, because iz5 starts at 1.
                    For iz5 = 1 To nen
                        If gintRPflg(1) = iz5 Then
                            PrintXY.X = j * (gintzahyoX * gintLetters + 2) + w6 + 1 / 2
                            ' Line iz5 of cell (j, k) sits iz5 grid units below the row's top. For
                            ' example, k = 1, nen = 2, gintzahyoY = 20, w5 = 100, intYW = 0 and
                            ' iz5 = 2 give 42 + 40 + 100 + 1 = 183.
                            PrintXY.Y = k * (gintzahyoY * nen + 2) + gintzahyoY * iz5 + w5 + 1 + intYW
                            Call subPrnStar(GP, strMG)
                            ' When gintSenflg is 1, Sentaku cells are handed to subSenPRN with
                            ' mode 2 here, 1 for teachers and 3 for classes, instead of drawing
                            ' one name.
                            If r1 = 1 And gintSenflg = 1 Then
                                Call subSenPRN(PPEV, gintzahyoY + 2, c1, 2, r4, 4, i)
                            Else
                                If r1 = 1 Then
                                    Call prnSColorSet(GP, c1)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            GP.DrawString(fstrMoji(Sentaku(c1).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            GP.DrawString(fstrMoji(Sentaku(c1).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            GP.DrawString(fstrMoji(Sentaku(c1).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                Else
                                    Call prnLColorSet(GP, JUGYO(c1).CRLT.intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            GP.DrawString(fstrMoji(Lesson(JUGYO(c1).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            GP.DrawString(fstrMoji(Lesson(JUGYO(c1).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            GP.DrawString(fstrMoji(Lesson(JUGYO(c1).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If
                        End If
                        If gintRPflg(2) = iz5 Then
                            PrintXY.X = j * (gintzahyoX * gintLetters + 2) + w6 + 1 / 2
                            PrintXY.Y = k * (gintzahyoY * nen + 2) + gintzahyoY * iz5 + w5 + 1 + intYW
                            Call subPrnStar(GP, strMG)
                            If r1 = 1 And gintSenflg = 1 Then
                                Call subSenPRN(PPEV, gintzahyoY + 2, c1, 1, r4, 4, i)
                            Else
                                If r1 = 1 Then
                                    For iz8 = 1 To Sentaku(c1).intCRLTMAX
                                        ' Only the first CRLT entry for this room whose jFlg has
                                        ' "○" at position r4 is printed; if none matches, the line
                                        ' stays empty.
                                        If Sentaku(c1).CRLT(iz8).intR = i And Mid(Sentaku(c1).CRLT(iz8).jFlg, r4, 1) = "○" Then
                                            Call prnTColorSet(GP, Sentaku(c1).CRLT(iz8).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    GP.DrawString(fstrMoji(Teach(Sentaku(c1).CRLT(iz8).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    GP.DrawString(fstrMoji(Teach(Sentaku(c1).CRLT(iz8).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    GP.DrawString(fstrMoji(Teach(Sentaku(c1).CRLT(iz8).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnTColorSet(GP, JUGYO(c1).CRLT.intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            GP.DrawString(fstrMoji(Teach(JUGYO(c1).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            GP.DrawString(fstrMoji(Teach(JUGYO(c1).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            GP.DrawString(fstrMoji(Teach(JUGYO(c1).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If
                        End If
                        If gintRPflg(4) = iz5 Then
                            PrintXY.X = j * (gintzahyoX * gintLetters + 2) + w6 + 1 / 2
                            PrintXY.Y = k * (gintzahyoY * nen + 2) + gintzahyoY * iz5 + w5 + 1 + intYW
                            Call subPrnStar(GP, strMG)
                            If r1 = 1 And gintSenflg = 1 Then
                                Call subSenPRN(PPEV, gintzahyoY + 2, c1, 3, r4, 4, i)
                            Else
                                If r1 = 1 Then
                                    For iz8 = 1 To Sentaku(c1).intCRLTMAX
                                        If Sentaku(c1).CRLT(iz8).intR = i And Mid(Sentaku(c1).CRLT(iz8).jFlg, r4, 1) = "○" Then
                                            Call prnCColorSet(GP, Sentaku(c1).CRLT(iz8).intC)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    GP.DrawString(fstrMoji(Class_Renamed(Sentaku(c1).CRLT(iz8).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    GP.DrawString(fstrMoji(Class_Renamed(Sentaku(c1).CRLT(iz8).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    GP.DrawString(fstrMoji(Class_Renamed(Sentaku(c1).CRLT(iz8).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnCColorSet(GP, JUGYO(c1).CRLT.intC)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            GP.DrawString(fstrMoji(Class_Renamed(JUGYO(c1).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            GP.DrawString(fstrMoji(Class_Renamed(JUGYO(c1).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            GP.DrawString(fstrMoji(Class_Renamed(JUGYO(c1).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If
                        End If
                        ' Resets the brush after the teacher and class colour calls, before the
                        ' lesson-name line is coloured.
                        PBrush = System.Drawing.Brushes.Black
                        ' The lesson-name line has no subSenPRN branch, so Sentaku cells always
                        ' print the matching JName here, whatever gintSenflg is.
                        If gintRPflg(3) = iz5 Then
                            PrintXY.X = j * (gintzahyoX * gintLetters + 2) + w6 + 1 / 2
                            PrintXY.Y = k * (gintzahyoY * nen + 2) + gintzahyoY * iz5 + w5 + 1 + intYW
                            Call subPrnStar(GP, strMG)
                            If r1 = 1 Then
                                For iz8 = 1 To Sentaku(c1).intCRLTMAX
                                    If Sentaku(c1).CRLT(iz8).intR = i And Mid(Sentaku(c1).CRLT(iz8).jFlg, r4, 1) = "○" Then
                                        Call prnJColorSet(GP, Sentaku(c1).CRLT(iz8).intC,
                                                         Sentaku(c1).CRLT(iz8).intR,
                                                         Sentaku(c1).CRLT(iz8).intL,
                                                         Sentaku(c1).CRLT(iz8).intT)
                                        GP.DrawString(fstrMoji(Sentaku(c1).JName(iz8), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Exit For
                                    End If
                                Next
                            Else
                                Call prnJColorSet(GP, JUGYO(c1).CRLT.intC,
                                                             JUGYO(c1).CRLT.intR,
                                                             JUGYO(c1).CRLT.intL,
                                                             JUGYO(c1).CRLT.intT)
                                GP.DrawString(fstrMoji(JUGYO(c1).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        End If
                    Next
                Next
            Next
            ' When gintPrintNaname is 0, cells whose option value is 0 or above 89 are struck
            ' through with a diagonal line.
            If gintPrintNaname = 0 Then
                For j = 1 To gintPrnDmax
                    For k = 1 To gintPrnHmax
                        iCJHIX = (j - 1) * 8 + k
                        iKeyIX = j
                        iTBLIX = k
                        If Room(i).iOPT.iNM(iKeyIX, iTBLIX) > 89 Or Room(i).iOPT.iNM(iKeyIX, iTBLIX) = 0 Or iCJHIX = 0 Then
                            ' The line runs from a cell's top-left to its bottom-right. With a
                            ' 42-wide cell, w6 = 50 and j = 2, it spans x = 134 to 176.
                            w1 = (gintzahyoX * gintLetters + 2) * j + w6
                            w3 = (j + 1) * (gintzahyoX * gintLetters + 2) + w6
                            w2 = w5 + gintzahyoY + k * (gintzahyoY * nen + 2)
                            h3 = w5 + gintzahyoY + (k + 1) * (gintzahyoY * nen + 2)
                            GP.DrawLine(PPen, w1, w2, w3, h3)
                        End If
                    Next
                Next
            End If

            Call senDraw2(PPEV, w6, w5 + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * nen + 2)

            ' The current size is saved, the totals are drawn at the header size gHEADFontSize,
            ' and the saved size is restored at the end of the room.
            gBakFontSize = PFont.Size
            PBrush = System.Drawing.Brushes.Black
            PFont = New Font(PFont.FontFamily,
                        gHEADFontSize,
                        PFont.Style)                'フォントサイズ
            PrintXY.X = w6 + gintzahyoX
            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * nen + 2) + gintzahyoY + w5 + 1
            If gintNNoPage = 0 Then
                GP.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            PrintXY.X = w6 + gintzahyoX * 4
            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * nen + 2) + gintzahyoY + w5 + 1
            ' In no-page mode a single space is drawn instead of the hour total.
            If gintNNoPage = 0 Then
                GP.DrawString(w4 & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                GP.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

            ' In per-room mode the comment goes one unit under the totals of each room; otherwise
            ' only its position is recorded for after the loop.
            If gintKobetu = 1 And gintCMTFlg = 1 Then
                PrintXY.X = w6 + gintzahyoX
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * nen + 2) + gintzahyoY * 2 + w5 + 1
                PBrush = System.Drawing.Brushes.Black
                GP.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
            Else
                ' When gintPrintNPP > 1, the stored comment position drops one extra grid unit.
                If gintPrintNPP > 1 Then
                    PrEndXY = New PointF(kaishiSNG.Width + gintzahyoX, (gintPrnHmax + 1) * (gintzahyoY * nen + 2) + gintzahyoY * 3 + w5 + 1)
                Else
                    PrEndXY = New PointF(kaishiSNG.Width + gintzahyoX, (gintPrnHmax + 1) * (gintzahyoY * nen + 2) + gintzahyoY * 2 + w5 + 1)
                End If
            End If

            PFont = New Font(PFont.FontFamily,
                        gBakFontSize,
                        PFont.Style)                'フォントサイズ
            ' Clears the occupied-cell count so the next room starts from zero.
            w4 = 0
        Next

        ' In combined mode the comment is drawn once, at the position recorded for the last room
        ' drawn.
        If gintKobetu = 0 And gintCMTFlg = 1 Then
            PBrush = System.Drawing.Brushes.Black
            ' GP is only set inside the room loop, so it stays Nothing when no room was processed.
            If Not (GP Is Nothing) Then
                GP.DrawString(gstrCMT, PFont, PBrush, PrEndXY.X, PrEndXY.Y)
            End If
        End If

        sEndDOC(PPEV)
        PBrush = System.Drawing.Brushes.Black

        ' The completion message appears only when gintPrinter is True.
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub
L2:
        ' Retry resumes at the statement that failed; Cancel cancels the print job.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo L3
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub
L3:
        ' Cancels the print job and clears the error before leaving.
        PPEV.Cancel = True
        Err.Clear()

    End Sub

End Module
