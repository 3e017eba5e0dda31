' Prints class timetables onto a print page, one grid per class index listed in WKintPrnOptClass.
' For each class it draws the page header when Pageflg is 0, then the grid, the day and period
' labels, and the slot contents. Each slot can show lesson, teacher, combined name and room, each
' on the row chosen by gintCPflg. It then draws diagonal strokes over blocked slots, the weekly
' hour total and an optional comment. PFont, PBrush, PrintXY, PPen and marY are module-wide state
' that every drawing step reads and rewrites, so font sizes are saved and restored around the
' total line. SPrnDispSize runs once before the class loop, FprnDispPage runs before each class
' and can stop the loop, and sEndDOC runs after it; any runtime error goes to a retry/cancel
' prompt.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin
    '~~~~~YY2000~20/01/06 プリント時
    '~~~~~YY2000~20/01/06 プリント時


    Public Sub prnClsKekaDisp(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Any failure in the drawing below jumps to L2, where the user can retry the failing
        ' statement or abandon the print.
        On Error GoTo L2

        Dim g As Graphics    '//2015/10/08 がビュアー超高速印刷の問題点一覧@5

        Dim i, j, s As Integer
        Dim WKX, WKX1, WKY1 As Integer
        Dim lineX1, lineX2, lineY1, lineY2 As Integer
        Dim CHstr As String
        Dim WSFont As Single
        WSFont = PFont.Size
        ' The page counter is set to 1 before any class is laid out; that value is what the page
        ' label in the header shows.
        gintPrintPage = 1

        Dim wDisp As Integer
        wDisp = 0
        ' Counts how many of the four slot items are switched on. A comparison gives True, and
        ' CShort(True) is -1, so subtracting adds 1 for each flag above zero. For example, flags
        ' {1,2,0,3} give wDisp = 3, which is the number of text rows inside each cell.
        For i = 1 To 4
            wDisp = wDisp - CShort(gintCPflg(i) > 0)
        Next
        ' The row count is passed on before any class is drawn, so the page layout helper sees the
        ' same wDisp that sizes every cell below.
        SPrnDispSize(PPEV, wDisp, 2)

        Dim Pageflg As Integer
        Pageflg = 0
        Dim marY As Integer
        ' marY is the running top edge of the drawing. It starts at the top page margin and is
        ' pushed down by the header block, so everything later is positioned relative to it.
        marY = PPEV.PageSettings.Margins.Top '2/26
        Dim sNNo, sNNo2 As Integer
        sNNo = 0
        Dim s1 As Integer, k1, k2 As Integer
        Dim h1 As Integer
        Dim sTitle As String
        Dim s2 As Integer, s3 As Integer, s4 As Integer, s5 As Integer, s6 As Integer, s8 As Integer, s9 As Integer, s10 As Integer, s11 As Integer, s12 As Integer

        ' Index 0 of WKintPrnOptClass holds the number of selected classes, and entries 1 to that
        ' count hold the class indices (k2) to print, in order. When the count is zero, no grid is
        ' drawn but the end-of-document step and the finish message still run.
        If WKintPrnOptClass(0).iNum > 0 Then
            For k1 = 1 To WKintPrnOptClass(0).iNum
                k2 = WKintPrnOptClass(k1).iNum

                ' A zero result from FprnDispPage ends the class loop early; the layout values
                ' WKX, WKX1, WKY1, marY, Pageflg and the hour counter s4 are handed to it
                ' alongside the class position k1.
                If FprnDispPage(PPEV, wDisp, k1, Pageflg, marY, WKX, WKX1, s4, WKY1) = 0 Then
                    Exit For
                End If
                g = PPEV.Graphics     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                PBrush = Brushes.Black

                ' The header, made of title and page label, is drawn only while Pageflg is 0.
                If Pageflg = 0 Then '''''''''''''''''''''


                    ' The title starts one sixth of the way across the usable width, and the left
                    ' margin is scaled by 0.254 before it is added and subtracted.
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = marY
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                    ' Shrinks the title font by 20% per pass until the rough width (size times
                    ' character count) fits in 80% of the page. For example, size 20 with a
                    ' 30-character title gives 600 against a page width of 700 (limit 560), so the
                    ' font drops to 16 (480) and the loop stops.
                    Do While PFont.Size * Len(gstrTitles) * 1.0 > PPEV.PageBounds.Width * 0.8
                        PFont = New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style)
                    Loop
                    ' The fitted title size is kept so that the total line at the bottom of each
                    ' class can switch back to it.
                    gHEADFontSize = PFont.Size

                    ' In combined mode (gintKobetu = 0) the title goes once in the page header.
                    ' gintNNoPage = 0 prints everything, and otherwise the per-item switch (here
                    ' gintNNoPageN) decides.
                    If gintKobetu = 0 Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                            g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                        End If
                    End If

                    ' The page label uses half the base size and sits four fifths of the way
                    ' across the usable width.
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio * 0.5F, PFont.Style)
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = marY
                    If gintPrinter = True Then

                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            g.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                        End If
                    Else

                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            g.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                        End If
                    End If

                    ' Leaves a full row under the header when cells hold several rows, and only
                    ' half a row for single-row cells.
                    If wDisp > 1 Then
                        marY = marY + gintzahyoY
                    Else
                        marY = marY + gintzahyoY / 2
                    End If
                    ' The base font is restored so that the grid labels are not drawn at the
                    ' shrunken title size or the half-size page-label size.
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

                End If '''''''''''''''''''''


                ' The grid is drawn with one column per day and one row per period. Each cell is
                ' gintLetters characters wide plus 2 and wDisp rows tall plus 2, and the same cell
                ' sizes drive every coordinate computed below.
                senDraw2(PPEV, WKX + PPen.Width, marY + gintzahyoY, 定義.gintDay, 定義.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * wDisp + 2) '//2015/10/01

                ' In individual mode the title is drawn once per class, one row above the grid.
                If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then
                    PrintXY.X = WKX + gintzahyoX
                    PrintXY.Y = marY - gintzahyoY
                    g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End If

                PrintXY.X = WKX + gintzahyoX
                PrintXY.Y = marY
                ' Adds a third of a row as extra top padding inside cells when three quarters of
                ' the row height still clears the font size plus 2. For example, row height 30
                ' with font size 12 gives 22.5 > 14, so sNNo = 9.9, which is stored as 10 in an
                ' Integer.
                If gintzahyoY * 0.75 > gintIFontSize * 1.0 + 2 Then
                    sNNo = gintzahyoY * 0.33
                Else
                    sNNo = 0
                End If

                ' On wide timetables (more than 17 letters across all days) the caption is drawn,
                ' and the class-name label is then moved 9.5 row-widths to the right so it does
                ' not overlap the caption.
                If gintLetters * 定義.gintDay > 17 And gintNNoPage = 0 Then     '//2015/10/01　をnintLanguage <> 1やめて gintNNoPage<>0
                    g.DrawString("<クラスの時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    PrintXY.X = WKX + gintzahyoX * 0.5
                    PrintXY.X = PrintXY.X + gintzahyoX * 9
                End If

                ' The "class name" label, or blanks of the same width when that label is switched
                ' off, only appears when more than 7 letters fit across the days; it moves X four
                ' units right before the name itself.
                If gintLetters * 定義.gintDay > 7 Then     '//2015/10/01　gintNNoPage=0 追加
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then  'TITLE CLASS
                        g.DrawString("クラス名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    Else
                        g.DrawString("　　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    End If

                    PrintXY.X = PrintXY.X + gintzahyoX * 4
                End If
                ' Sets the colour for this class before its name is drawn; PBrush is put back to
                ' black right after the name.
                prnCColorSet(g, k2)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5

                ' gintprnRYAKUM chooses between strName, strName1 and strName2. Any other value
                ' leaves the name out.
                Select Case gintprnRYAKUM
                    Case 0
                        g.DrawString(Trim(定義.Class_Renamed(k2).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    Case 1
                        g.DrawString(Trim(定義.Class_Renamed(k2).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    Case 2
                        g.DrawString(Trim(定義.Class_Renamed(k2).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End Select
                PBrush = Brushes.Black
                '/////ヨーびdraw
                For s1 = 1 To 定義.gintDay
                    ' Column 0 holds the period labels, so day s1 starts s1 cell-widths right of
                    ' WKX. PrintXY is set first because sYoubiDate is passed only the graphics
                    ' object and the day number.
                    PrintXY.X = WKX + s1 * (gintzahyoX * gintLetters + 2) + 1
                    If wDisp > 1 Then
                        PrintXY.Y = gintzahyoY * 2 + 2 + marY
                    Else
                        PrintXY.Y = gintzahyoY + 2 + marY + sNNo
                    End If

                    sYoubiDate(g, s1)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                Next s1
                '''''''''時限draw
                For h1 = 1 To 定義.gintHour
                    ' Period labels sit in column 0, indented by 0.35 of a cell width, and step
                    ' down one cell height per period below the day header.
                    PrintXY.X = WKX + gintzahyoX * 0.35 * gintLetters
                    If wDisp > 1 Then
                        PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + marY + gintzahyoY * 2 + 1
                    Else
                        PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + marY + gintzahyoY + 1 + sNNo
                    End If
                    g.DrawString(Trim(定義.gstrHour(h1)), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                Next h1

                For s1 = 1 To 定義.gintDay
                    For h1 = 1 To 定義.gintHour

                        ' Slot number with 8 periods per day, e.g. day 2 period 3 gives 11. It is
                        ' computed again in the diagonal-line pass, which tests it.
                        s3 = (s1 - 1) * 8 + h1    ''既述のように７限

                        ' Each slot whose first count is positive adds one hour to s4, the class
                        ' total printed under the grid.
                        If 定義.InClass(k2).DDHH(s1, h1).intNum(0) > 0 Then
                            s4 = s4 + 1
                        End If
                        ' An option code above 29 marks the slot as an elective. With s5 = 1, s6
                        ' indexes the Sentaku table, and otherwise it indexes JUGYO.
                        If 定義.InClass2(k2).DDHH(s1, h1).intHOPT(1) > 29 Then
                            s5 = 1
                        Else
                            s5 = 0
                        End If

                        s6 = 定義.InClass(k2).DDHH(s1, h1).intNum(1) '科目
                        ' s11 is a 1-based character position into each elective entry's jFlg
                        ' string; an entry applies to this slot only when that character is "○".
                        s11 = 定義.InClass(k2).DDHH(s1, h1).intKnum(1) 'No
                        ' The marker string is worked out once per slot and drawn by subPrnStar at
                        ' the start of every enabled row.
                        CHstr = fstrKakuStar(定義.InClass2(k2).DDHH(s1, h1).intHOPT(1))

                        ' s5 + 1 passes 1 for a lesson and 2 for an elective, and the result is
                        ' handed to FontBI before this slot's rows are drawn.
                        FontBI(sItteModosiTZN(s5 + 1, s6, 0, s1, h1))     '''テキストへ飛ぶ 1の追加で漢字確定　　''2018/11/16

                        ' gintCPflg(n) holds the row (1 to wDisp) at which item n is printed, so
                        ' each pass of s8 draws only the items assigned to that row. Items with
                        ' flag 0 never match.
                        For s8 = 1 To wDisp

                            If gintCPflg(1) = s8 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * s1 + WKX + 0.5
                                ' Row position: cell top for period h1, plus s8 rows, plus
                                ' padding. For example, row height 20, wDisp 3, h1 = 2, s8 = 2,
                                ' marY 100 and sNNo 0 give 62*2 + 40 + 100 + 1 = 265.
                                PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + gintzahyoY * s8 + marY + 1 + sNNo
                                subPrnStar(g, CHstr)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                ' Electives with gintSenflg = 1 are drawn by subSenPRN instead.
                                ' Item 1 (lesson name) is passed as code 2, item 2 (teacher) as 1
                                ' and item 4 (room) as 4.
                                If s5 = 1 And gintSenflg = 1 Then    '選択文字
                                    subSenPRN(PPEV, gintzahyoY + 2, s6, 2, s11, 3, k2)
                                Else
                                    If s5 = 1 Then    '選択授業
                                        prnSColorSet(g, s6)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(定義.Sentaku(s6).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 1
                                                g.DrawString(fstrMoji(定義.Sentaku(s6).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 2
                                                g.DrawString(fstrMoji(定義.Sentaku(s6).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        End Select

                                    Else
                                        prnLColorSet(g, 定義.JUGYO(s6).CRLT.intL)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(s6).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 1
                                                g.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(s6).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 2
                                                g.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(s6).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        End Select
                                    End If
                                End If
                            End If

                            ' Item 2 prints the teacher, either from the lesson record or from the
                            ' matching elective entry.
                            If gintCPflg(2) = s8 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * s1 + WKX + 0.5
                                PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + gintzahyoY * s8 + marY + 1 + sNNo
                                subPrnStar(g, CHstr)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                If s5 = 1 And gintSenflg = 1 Then    '選択文字
                                    subSenPRN(PPEV, gintzahyoY + 2, s6, 1, s11, 3, k2)
                                Else
                                    If s5 = 1 Then    '選択授業

                                        ' Scans the elective's entries for the first one that
                                        ' belongs to this class and is marked "○" at position s11.
                                        ' Only that entry is printed, and if none matches, the row
                                        ' shows just the marker.
                                        For j = 1 To 定義.Sentaku(s6).intCRLTMAX
                                            If 定義.Sentaku(s6).CRLT(j).intC = k2 And VB.Mid(定義.Sentaku(s6).CRLT(j).jFlg, s11, 1) = "○" Then
                                                prnTColorSet(g, 定義.Sentaku(s6).CRLT(j).intT)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        g.DrawString(fstrMoji(定義.Teach(定義.Sentaku(s6).CRLT(j).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                    Case 1
                                                        g.DrawString(fstrMoji(定義.Teach(定義.Sentaku(s6).CRLT(j).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                    Case 2
                                                        g.DrawString(fstrMoji(定義.Teach(定義.Sentaku(s6).CRLT(j).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                End Select
                                                Exit For
                                            End If
                                        Next j
                                    Else
                                        prnTColorSet(g, 定義.JUGYO(s6).CRLT.intT)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5

                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(定義.Teach(定義.JUGYO(s6).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 1
                                                g.DrawString(fstrMoji(定義.Teach(定義.JUGYO(s6).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 2
                                                g.DrawString(fstrMoji(定義.Teach(定義.JUGYO(s6).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        End Select
                                    End If
                                End If
                            End If

                            ' Item 4 prints the room, using the same first-match rule for
                            ' electives as the teacher row.
                            If gintCPflg(4) = s8 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * s1 + WKX + 0.5
                                PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + gintzahyoY * s8 + marY + 1 + sNNo
                                subPrnStar(g, CHstr)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                If s5 = 1 And gintSenflg = 1 Then    '選択文字
                                    subSenPRN(PPEV, gintzahyoY + 2, s6, 4, s11, 3, k2)
                                Else
                                    If s5 = 1 Then    '選択授業
                                        For j = 1 To 定義.Sentaku(s6).intCRLTMAX
                                            If 定義.Sentaku(s6).CRLT(j).intC = k2 And VB.Mid(定義.Sentaku(s6).CRLT(j).jFlg, s11, 1) = "○" Then
                                                prnRColorSet(g, 定義.Sentaku(s6).CRLT(j).intR)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        g.DrawString(fstrMoji(定義.Room(定義.Sentaku(s6).CRLT(j).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                    Case 1
                                                        g.DrawString(fstrMoji(定義.Room(定義.Sentaku(s6).CRLT(j).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                    Case 2
                                                        g.DrawString(fstrMoji(定義.Room(定義.Sentaku(s6).CRLT(j).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                                End Select
                                                Exit For
                                            End If
                                        Next j
                                    Else
                                        prnRColorSet(g, 定義.JUGYO(s6).CRLT.intR)       '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(定義.Room(定義.JUGYO(s6).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 1
                                                g.DrawString(fstrMoji(定義.Room(定義.JUGYO(s6).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Case 2
                                                g.DrawString(fstrMoji(定義.Room(定義.JUGYO(s6).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                        End Select
                                    End If
                                End If
                            End If
                            ' The brush is set back to black before item 3 so that a colour from
                            ' the room row cannot carry over to it.
                            PBrush = Brushes.Black
                            ' Item 3 prints the combined name. For electives this happens even
                            ' when gintSenflg is 1, using JName of the first matching entry.
                            If gintCPflg(3) = s8 Then

                                PrintXY.X = (gintzahyoX * gintLetters + 2) * s1 + WKX + 0.5
                                PrintXY.Y = (gintzahyoY * wDisp + 2) * h1 + gintzahyoY * s8 + marY + 1 + sNNo
                                subPrnStar(g, CHstr)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                If s5 = 1 Then    '選択文字

                                    For j = 1 To 定義.Sentaku(s6).intCRLTMAX
                                        If 定義.Sentaku(s6).CRLT(j).intC = k2 And VB.Mid(定義.Sentaku(s6).CRLT(j).jFlg, s11, 1) = "○" Then
                                            prnJColorSet(g, 定義.Sentaku(s6).CRLT(j).intC, 定義.Sentaku(s6).CRLT(j).intR, 定義.Sentaku(s6).CRLT(j).intL, 定義.Sentaku(s6).CRLT(j).intT)    '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            g.DrawString(fstrMoji(定義.Sentaku(s6).JName(j), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                            Exit For
                                        End If
                                    Next j

                                Else
                                    ' The combined-name colour is chosen from class, room, lesson
                                    ' and teacher together.
                                    prnJColorSet(g, 定義.JUGYO(s6).CRLT.intC, 定義.JUGYO(s6).CRLT.intR, 定義.JUGYO(s6).CRLT.intL, 定義.JUGYO(s6).CRLT.intT)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5

                                    g.DrawString(fstrMoji(定義.JUGYO(s6).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                                End If

                            End If

                        Next s8
                    Next h1
                Next s1


                ' Diagonal strokes are drawn unless gintPrintNaname is non-zero. The loop covers
                ' gintPrnDmax days by gintPrnHmax periods, not gintDay by gintHour.
                If gintPrintNaname = 0 Then
                    For s1 = 1 To gintPrnDmax
                        For h1 = 1 To gintPrnHmax

                            s3 = (s1 - 1) * 8 + h1    ''既述のように７限
                            s = s1
                            j = h1

                            ' A slot is struck through when its class setting is 0 or above 89.
                            If (定義.Class_Renamed(k2).iOPT.iNM(s, j)) > 89 Or (定義.Class_Renamed(k2).iOPT.iNM(s, j)) = 0 Or s3 = 0 Then

                                ' Line ends run from the top-left to the bottom-right corner of
                                ' the cell for day s1, period h1, using the same cell width and
                                ' height as the grid.
                                lineX1 = (gintzahyoX * gintLetters + 2) * s1 + WKX
                                lineX2 = ((s1 + 1) * (gintzahyoX * gintLetters + 2)) + WKX
                                lineY1 = marY + gintzahyoY + (h1 * (gintzahyoY * wDisp + 2))
                                lineY2 = marY + gintzahyoY + ((h1 + 1) * (gintzahyoY * wDisp + 2))

                                g.DrawLine(PPen, lineX1, lineY1, lineX2, lineY2)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                            End If

                        Next h1
                    Next s1
                End If

                ' The total line uses the header size, so the current size is kept and restored
                ' after the comment.
                gBakFontSize = PFont.Size      '現在の文字ポイント保存
                PBrush = Brushes.Black
                PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)
                PrintXY.X = WKX + gintzahyoX
                ' The total line sits one row below the last printed period (gintPrnHmax), so it
                ' depends on that count rather than gintHour.
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * wDisp + 2) + gintzahyoY + marY + 1

                If gintNNoPage = 0 Then
                    g.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End If
                PrintXY.X = WKX + gintzahyoX * 4
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * wDisp + 2) + gintzahyoY + marY + 1

                ' When gintNNoPage is set, a blank string replaces the hour count.
                If gintNNoPage = 0 Then
                    g.DrawString(s4 & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                Else
                    g.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End If

                ' Individual mode prints gstrCMT under every class. Combined mode prints it only
                ' after the last class, or, when gintPageSizeFlg is 1, after every gintPrintNPP-th
                ' class (e.g. NPP 4 gives k1 = 4, 8, …).
                If (gintKobetu = 1 And gintCMTFlg = 1) OrElse ((gintKobetu = 0 And gintCMTFlg = 1) AndAlso (k1 = WKintPrnOptClass(0).iNum OrElse (gintPageSizeFlg = 1 AndAlso k1 Mod gintPrintNPP = 0))) Then

                    PrintXY.X = WKX + gintzahyoX
                    PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * wDisp + 2) + gintzahyoY * 2 + marY + 1
                    If gintKobetu = 0 And gintCMTFlg = 1 Then
                        ' In combined mode the comment is placed from kaishiSNG.Width and goes one
                        ' row lower when more than one class shares a page.
                        PrintXY.X = kaishiSNG.Width + gintzahyoX
                        If gintPrintNPP > 1 Then    '//2017/08/08　HTML適用
                            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * wDisp + 2) + gintzahyoY * 3 + marY + 1
                        Else    '//2017/08/08　HTML適用
                            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * wDisp + 2) + gintzahyoY * 2 + marY + 1
                        End If
                    End If

                    PBrush = Brushes.Black
                    g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End If
                If gintPageSizeFlg2 > 0 Then
                Else
                    g.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                    g.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)     '//2015/10/08 がビュアー超高速印刷の問題点一覧@5
                End If
                ' The grid font size is restored, and s4 is cleared so the next class starts its
                ' hour total from zero.
                PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
                s4 = 0
            Next k1
        End If
        ' Runs once after all classes, whether the loop finished or FprnDispPage stopped it.
        sEndDOC(PPEV)

        PBrush = Brushes.Black
        ' The completion message appears only when printing to the printer (gintPrinter True).
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", vbOKOnly, "印刷終了")
        End If
        Exit Sub
L2:
        ' Retry runs Resume, which executes the failing statement again; Cancel jumps to L3, which
        ' clears the error and leaves without the completion message.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo L3
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub
L3:
        If gintPrinter = True Then
        Else
        End If
        Err.Clear()
    End Sub
End Module
