' Draws a combined timetable list onto a print or preview page: one block of rows per class, then
' one block per teacher, with the days split into bands that fit across the page. Setup fills the
' class and teacher tables, sizes the font, and works out how many days fit across a page and how
' many blocks fit down it. The main loop walks each day band, prints every class and then every
' teacher, and breaks the page when the slots run out or a new band begins. Page flow relies on
' shared module state (PrintXY, PFont, gintPrintPage, kaishiSNG, the cell metrics
' gintzahyoX/gintzahyoY) and on NewPage, prnInit, SubHutoAll and prnCTKekaRanM being called in
' that order at each break. Normal completion and a page-range stop both finish through
' EndMainSub.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Partial Module prin2
    '-学科集計(クラス別)表
    Public Sub prnCTKekaRanA(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Each block is chk_All rows high. Its cells sit one cell width (gintzahyoX * gintLetters
        ' + 2) apart, and the entity name takes the column before period 1. fn keeps the incoming
        ' font size so it can be restored on an early exit and after a name has been shrunk.
        Dim g As Graphics : g = PPEV.Graphics
        Dim i As Integer
        Dim fn As Single : fn = PFont.Size
        Dim cK_S_N As Integer
        Dim typeS As New tblCRLTStar
        Dim intL As Integer
        Dim strP As String
        Dim strC As String
        Dim intRAI As Integer, i2 As Integer
        Dim strKaku As String
        Dim gyou As Integer
        On Error GoTo printCheck

        ' Both counting calls must run before the tables are read: the loops below take the class
        ' and teacher entries from WKPrnTableC and WKPrnTableT.
        Call sPTEAJCount(WKintPrnOptTeach)

        Call sPCLSJCount(WKintPrnOptClass)

        ' WKPrnTable is grown to hold the class entries followed by the teacher entries.
        ReDim Preserve WKPrnTable(WKPrnTableC.Length + WKPrnTableT.Length - 1)
        '- 共通行処理
        Dim savedEntry As prin.tprnTBL
        ' The copy starts at index C.Length-2, so T(0) lands on that slot. Saving that entry first
        ' and restoring it afterwards keeps the class entry, and T(1) onward follows it. Example:
        ' C length 5, T length 4 gives 8 slots; T fills 3..6, and slot 3 is then restored.
        savedEntry = WKPrnTable(WKPrnTableC.Length - 2).Clones
        WKPrnTableT.CopyTo(WKPrnTable, WKPrnTableC.Length - 2)
        WKPrnTable(WKPrnTableC.Length - 2) = savedEntry.Clones

        ' The page counter starts at 1 for this run and is compared with gintPrintToPage and
        ' gintMAXPage at each page break.
        gintPrintPage = 1

        '----------------------------------
        Dim chk_C As Integer
        Dim chk_T As Integer
        Dim chk_All As Integer
        Dim kkk_1 As Integer
        Dim bangou_C As Integer
        Dim bangou_T As Integer
        chk_C = 0
        chk_T = 0
        For i = 1 To 4
            ' A true comparison converts to -1 here, so subtracting it adds one for each positive
            ' flag. Example: flags 1,2,0,3 give chk_C = 3. chk_All takes the larger of the class
            ' and teacher counts, so both kinds of block share one height.
            chk_C = chk_C - (gintCPflg(i) > 0)
            chk_T = chk_T - (gintTPflg(i) > 0)
        Next
        chk_All = chk_C
        If chk_T > chk_All Then
            chk_All = chk_T
        End If

        ' Index 0 of each table holds the entry count in iNum, and entries 1 to count hold class
        ' or teacher numbers. Here the counts are summed to size the sheet.
        bangou_C = WKPrnTableC(0).iNum
        bangou_T = WKPrnTableT(0).iNum
        ' With paper or width fitting on, prnITIRANSize2 gets the total block count and the rows
        ' per block. Otherwise the list font size comes straight from gintRFontSize.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call prnITIRANSize2((bangou_C + bangou_T), chk_All, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A nonzero result from prnInit ends the page at once, after putting the font back to the
        ' size saved in fn.
        cK_S_N = prnInit(PPEV)
        If cK_S_N Then
            PFont = New Font(PFont.FontFamily, fn, PFont.Style)
            Exit Sub
        Else
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
        End If
        ' Fills Tjikan, which the teacher blocks read for their hour totals in the right-hand
        ' column.
        Call CountTjikan()

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Dividing the margin by 0.254 turns millimetres into the hundredths of an inch that
            ' PageBounds uses. It is taken twice, once per side, and one name column is taken off.
            ' Example: width 827, margin 10, cell 30+2, 6 periods: (827-78.74-30)/32/6 = 3.74,
            ' which gives 3 days.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)  '用紙の印刷可能幅に収まるページごとの曜日数
        Else
            gintPageYobiSu = CInt(Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001))  '用紙の印刷可能幅に収まるページごとの曜日数
        End If
        ' If not even one day fits, one day per band is still printed, so the band loop always
        ' advances.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1                                     '最低１日文は必要

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Height less both margins (millimetres over 0.254, twice), three header rows and 1,
            ' divided by the block height (gintzahyoY * chk_All + 2), less one slot. Example:
            ' height 1169, margin 10, zY 15, chk_All 2: (1169-78.74-46)/32 = 32.6, giving 32-1 =
            ' 31 blocks.
            gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * chk_All + 2)) - 1        '用紙に収まるページごとのクラス数
        Else
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * chk_All + 2)) - 1)        '用紙に収まるページごとのクラス数
        End If
        ' A page always takes at least one block, so the page-break test cannot fire on every
        ' entry.
        If gintPageClsSu = 0 Then gintPageClsSu = 1                                         '最低１クラス分は...

        '「⑮全曜日印刷(1ページ)」または
        '「⑯全曜日印刷(複数ページ)」

        Dim kkkk As Integer
        ' NewPF forces a page break before the next entry once a day band is finished. KakR marks
        ' that the first heading has been drawn, so the first entry prints a heading without
        ' calling NewPage.
        Dim NewPF As Integer
        Dim KakR As Integer
        NewPF = 0
        KakR = 0

        ' Each pass prints one band of days, starting at day kkkk, for all classes and then all
        ' teachers.
        For kkkk = 1 To gintDay Step gintPageYobiSu

            '=====================================================

            '-------------------------------------------
            cK_S_N = 0
            ' cK_S_N is the block slot on the current page. It rises by one per class and
            ' continues through the teachers, so both kinds share a page.
            If WKPrnTableC(0).iNum > 0 Then
                For kkk_1 = 1 To WKPrnTableC(0).iNum
                    bangou_C = WKPrnTableC(kkk_1).iNum
                    cK_S_N = cK_S_N + 1
                    If KakR = 1 Then
                        ' The break happens when the slot passes the page capacity or a new band
                        ' has started.
                        If (gintPageClsSu < cK_S_N) Or (NewPF = 1) Then
                            '--------------------------------------------------------------------------------------------------
                            '- 改頁処理
                            NewP = NewPage(PPEV, g)               '改頁処理
                            ' When NewPage returns true, drawing carries on at once with the new
                            ' page set up below.
                            If NewP Then GoTo NewPrnProcess
                            ' On a printer, an explicit page range stops the job once the counter
                            ' passes gintPrintToPage. In preview, the sub returns, or it finishes
                            ' through EndMainSub when the last page (gintMAXPage) is reached.
                            If gintPrinter = True Then
                                If gintPrintRange = Drawing.Printing.PrintRange.SomePages Then
                                    '印刷ページが指示された場合
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo EndMainSub
                                    End If
                                End If
                            Else
                                If gintPrintPage = gintMAXPage Then
                                    GoTo EndMainSub
                                Else
                                    Exit Sub
                                End If
                            End If
NewPrnProcess:
                            ' After a break, the font and position are reset and this entry takes
                            ' slot 1. The heading is drawn for the current band kkkk.
                            i = prnInit(PPEV)
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PrintXY.X = 0 : PrintXY.Y = 0
                            NewPF = 0
                            cK_S_N = 1
                            Call SubHutoAll(kkk_1) '2018-02-07
                            Call prnCTKekaRanM(PPEV, kkkk, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)                         '- タイトルと見出し
                        End If
                    Else
                        '2013/3/14 再作成
                        KakR = 1
                        Call SubHutoAll(kkk_1) '2018-02-07
                        Call prnCTKekaRanM(PPEV, 1, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)

                    End If

                    '-------------------------------------------------------------------
                    '- ③クラスごとのスケジュールの印刷

                    If cK_S_N = 1 Or WKPrnTable(kkk_1).iCNT = 1 Then
                        PrintXY.X = 1
                        Call prnCColorSet(g, bangou_C)                                '学級の色をセット
                        fn = PFont.Size
                        Select Case gintprnRYAKUM
                            Case 0
                                strC = Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strName)
                            Case 1
                                strC = Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strName1)
                            Case 2
                                strC = Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strName2)
                        End Select
                        ' A name longer than gintLetters shrinks the font in proportion. Example:
                        ' 10pt, 4 letters, a 5-character name gives 8pt.
                        If gintLetters < Len(strC) Then
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strC), PFont.Style)
                        End If
                        ' The name sits on the block's first item row (slot * block height + 2
                        ' rows + 1). Subtracting (new size - fn) moves a shrunk name down by the
                        ' amount it shrank, e.g. 2 units for 10pt to 8pt.
                        PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + 1 - (PFont.Size - fn) * 1
                        PrintXY += kaishiSNG
                        g.DrawString(strC, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PFont = New Font(PFont.FontFamily, fn, PFont.Style)

                        ' Blocks of two or more rows also show strZoku3 one row lower, shrunk the
                        ' same way from the base size fn.
                        If chk_All > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 3 + 1 - (PFont.Size - fn) * 1
                            PrintXY += kaishiSNG
                            If gintLetters < Len(Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strZoku3)) Then
                                PFont = New Font(PFont.FontFamily, fn * gintLetters / Len(Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strZoku3)), PFont.Style)
                            End If
                            g.DrawString(Microsoft.VisualBasic.Trim(Class_Renamed(bangou_C).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, fn, PFont.Style)
                    End If


                    i2 = 0

                    ' i2 counts the day columns within this page from 1. The loop stops early on
                    ' the last band when it runs past gintDay.
                    For i = kkkk To kkkk + gintPageYobiSu - 1                                       '1ページ分の曜日数回すデータ

                        intRAI = i
                        If intRAI > gintDay Then Exit For
                        i2 = i2 + 1

                        For intL = 1 To gintHour

                            ' sPCLSJCRLT fills typeS with this class's entry for the day and
                            ' period. Its KakuFLG is passed to subPrnStar for each row drawn.
                            Call sPCLSJCRLT(intRAI, intL, WKPrnTableC(kkk_1), typeS)

                            strKaku = typeS.KakuFLG
                            Call FontBI(CShort(sItteModosiTZN(kkkk, ViewPage, 0, intRAI, intL)))


                            ' A flag's value is the row it prints on, so the flag values set the
                            ' row order. Flag 1 prints the lesson, 2 the teacher, 4 the room and 3
                            ' typeS.sName. A flag of 0 or one above chk_C never matches and is
                            ' skipped.
                            For gyou = 1 To chk_C
                                If gintCPflg(1) = gyou Then
                                    ' Day columns are gintPrnHmax cells wide, and period intL sits
                                    ' intL cells in, with the name column at 0.
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    ' Row gyou sits at slot * block height + gintzahyoY * (1 +
                                    ' gyou) + 1, so row 1 lines up with the name. Example: zY 15,
                                    ' chk_All 2, slot 3 gives Y 127, and row 2 gives Y 142.
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnLColorSet(g, typeS.intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintCPflg(2) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnTColorSet(g, typeS.intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Teach(typeS.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Teach(typeS.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Teach(typeS.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintCPflg(4) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnRColorSet(g, typeS.intR)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select

                                End If
                                If gintCPflg(3) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnJColorSet(g, typeS.intC, typeS.intR, typeS.intL, typeS.intT)
                                    g.DrawString(fstrMoji(typeS.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Next

                            ' Rebuilds PFont at its current size with only the configured bold and
                            ' italic bits, so the next cell starts from the base style.
                            ' gstrRFontBold And Bold yields Bold when the setting is True (-1) and
                            ' nothing when it is False.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(FontStyle.Regular Or (gstrRFontBold And FontStyle.Bold) Or (gstrRFontItalic And FontStyle.Italic), FontStyle))

                            If gintPrintNaname = 0 Then
                                ' When diagonal marking is enabled (gintPrintNaname = 0), a cell
                                ' whose iNM value is 0 or above 89 gets a line from its top-left
                                ' corner to the matching corner one block lower, offset by
                                ' kaishiSNG.
                                If (Class_Renamed(bangou_C).iOPT.iNM(intRAI, intL) = 0) Or (Class_Renamed(bangou_C).iOPT.iNM(intRAI, intL) > 89) Then
                                    g.DrawLine(PPen, (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL + kaishiSNG.Width, cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + kaishiSNG.Height, (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (intL + 1) + kaishiSNG.Width, (cK_S_N + 1) * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next  'intL
                    Next    'i
                Next     'kkk_1
            End If

            '=============================================
            '教師の一覧表
            cK_S_N = cK_S_N
            ' Teacher blocks reuse the same page-break and layout logic as classes. Their slots
            ' continue after the last class slot.
            If WKPrnTableT(0).iNum > 0 Then
                For kkk_1 = 1 To WKPrnTableT(0).iNum
                    bangou_T = WKPrnTableT(kkk_1).iNum
                    cK_S_N = cK_S_N + 1
                    If KakR = 1 Then
                        If (gintPageClsSu < cK_S_N) Or (NewPF = 1) Then
                            '--------------------------------------------------------------------------------------------------
                            '- 改頁処理
                            NewP = NewPage(PPEV, g)               '改頁処理
                            If NewP Then GoTo NewPrnProcess2
                            If gintPrinter = True Then
                                If gintPrintRange = Drawing.Printing.PrintRange.SomePages Then
                                    '印刷ページが指示された場合
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo EndMainSub
                                    End If
                                End If
                            Else
                                If gintPrintPage = gintMAXPage Then
                                    GoTo EndMainSub
                                Else
                                    Exit Sub
                                End If
                            End If
NewPrnProcess2:
                            ' Here a nonzero prnInit result ends the sub before anything is drawn
                            ' on the new page.
                            If prnInit(PPEV) Then Exit Sub
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PrintXY.X = 0 : PrintXY.Y = 0
                            NewPF = 0
                            cK_S_N = 1
                            Call SubHutoAll(kkk_1) '2018-02-07
                            Call prnCTKekaRanM(PPEV, kkkk, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                        End If
                    Else
                        '2013/3/14更新、再作成
                        KakR = 1
                        Call SubHutoAll(kkk_1) '2018-02-07

                        Call prnCTKekaRanM(PPEV, kkkk, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                    End If

                    '-------------------------------------------------------------------

                    If cK_S_N = 1 Or WKPrnTableT(kkk_1).iCNT = 1 Then

                        ' The teacher label follows the same rules as the class label. On this
                        ' path, kaishiSNG is added to the strZoku3 position after the shrink test
                        ' rather than before.
                        PrintXY.X = 1
                        Call prnTColorSet(g, bangou_T)
                        fn = PFont.Size
                        Select Case gintprnRYAKUM
                            Case 0
                                strP = Microsoft.VisualBasic.Trim(Teach(bangou_T).strName)
                            Case 1
                                strP = Microsoft.VisualBasic.Trim(Teach(bangou_T).strName1)
                            Case 2
                                strP = Microsoft.VisualBasic.Trim(Teach(bangou_T).strName2)
                        End Select
                        If gintLetters < Len(strP) Then
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strP), PFont.Style)
                        End If
                        PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + 1 - (PFont.Size - fn) * 1
                        PrintXY += kaishiSNG
                        g.DrawString(strP, PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PFont = New Font(PFont.FontFamily, fn, PFont.Style)

                        If chk_All > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 3 + 1 - (PFont.Size - fn) * 1
                            If gintLetters < Len(Microsoft.VisualBasic.Trim(Teach(bangou_T).strZoku3)) Then
                                PFont = New Font(PFont.FontFamily, fn * gintLetters / Len(Microsoft.VisualBasic.Trim(Teach(bangou_T).strZoku3)), PFont.Style)
                            End If
                            PrintXY += kaishiSNG
                            g.DrawString(Microsoft.VisualBasic.Trim(Teach(bangou_T).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, fn, PFont.Style)

                        If chk_All > 1 Then
                            ' The hour total goes in the column after the last day of the band,
                            ' using gintHour rather than gintPrnHmax. Example: 3 days, cell width
                            ' 32, 6 periods, zX 10, 3 letters gives X = 1+576+32+10 = 619.
                            PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2

                            PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + 1
                            PrintXY += kaishiSNG
                            ' In two-row blocks, the first row shows Tjikan(t,1), and the second
                            ' row shows Tjikan(t,2) prefixed with "+" only when it is positive.
                            g.DrawString(fstrMoji(Str(Tjikan(bangou_T, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            If Tjikan(bangou_T, 2) > 0 Then
                                PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2

                                PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 3 + 1
                                PrintXY += kaishiSNG
                                g.DrawString("+" & fstrMoji(Str(Tjikan(bangou_T, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        Else
                            PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2

                            PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + 1
                            PrintXY += kaishiSNG
                            ' Single-row blocks show Tjikan(t,0) instead. Str puts a leading space
                            ' before non-negative numbers, so fstrMoji gets that space as well.
                            g.DrawString(fstrMoji(Str(Tjikan(bangou_T, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If

                    '================================================================================

                    i2 = 0

                    For i = kkkk To kkkk + gintPageYobiSu - 1                                       '1ページ分の曜日数回すデータ

                        intRAI = i
                        If intRAI > gintDay Then Exit For
                        i2 = i2 + 1

                        For intL = 1 To gintHour

                            ' sPTEAJCRLT fills typeS for this teacher. Teacher rows use gintTPflg,
                            ' where flag 2 prints the class in place of the teacher.
                            Call sPTEAJCRLT(intRAI, intL, WKPrnTableT(kkk_1), typeS)
                            strKaku = typeS.KakuFLG

                            Call FontBI(CShort(sItteModosiTZN(kkkk, ViewPage, 0, intRAI, intL)))


                            For gyou = 1 To chk_T
                                If gintTPflg(1) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnLColorSet(g, typeS.intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Lesson(typeS.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If

                                If gintTPflg(2) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnCColorSet(g, typeS.intC)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Class_Renamed(typeS.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Class_Renamed(typeS.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Class_Renamed(typeS.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintTPflg(4) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnRColorSet(g, typeS.intR)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Room(typeS.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintTPflg(3) = gyou Then
                                    PrintXY.X = (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL
                                    PrintXY.Y = cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY + gintzahyoY * gyou + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(g, strKaku)
                                    Call prnJColorSet(g, typeS.intC, typeS.intR, typeS.intL, typeS.intT)

                                    g.DrawString(fstrMoji(typeS.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                End If

                            Next

                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(FontStyle.Regular Or (gstrRFontBold And FontStyle.Bold) Or (gstrRFontItalic And FontStyle.Italic), FontStyle))
                            If gintPrintNaname = 0 Then
                                If (Teach(bangou_T).iOPT.iNM(intRAI, intL) = 0) Or (Teach(bangou_T).iOPT.iNM(intRAI, intL) > 89) Then
                                    g.DrawLine(PPen, (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intL + kaishiSNG.Width, cK_S_N * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + kaishiSNG.Height, (i2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (intL + 1) + kaishiSNG.Width, (cK_S_N + 1) * (gintzahyoY * chk_All + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next

                    Next
                Next
            End If
            ' Once a band is finished, NewPF makes the first entry of the next band open a new
            ' page.
            NewPF = 1
        Next
        ' After the last band, drawing continues at EndMainSub, past the error handlers.
        GoTo EndMainSub

printCheck:
        ' Any run-time error in the sub lands here. Retry runs the failing statement again, and
        ' Cancel clears the error and leaves without ending the document.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo printCancel
        End Select
        Exit Sub

printCancel:
        Err.Clear()
        Exit Sub

EndMainSub:

        ' A closing comment is printed one row below the last drawn position, at the left margin,
        ' only when gintCMTFlg is 1 and gintKobetu is 0.
        If gintCMTFlg = 1 Then
            If gintKobetu = 0 Then
                PrintXY.Y = PrintXY.Y + gintzahyoY + 1
                PrintXY.X = kaishiSNG.Width
                g.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
            End If
        End If

        ' Reached on normal completion and on the page-range stops, so sEndDOC runs on those paths
        ' but not on the early Exit Sub returns.
        Call sEndDOC(PPEV)

        ' The completion message appears only for printer output, not for preview.
        If gintPrinter Then
            MsgBox("印刷が終了しました", , "印刷終了")
        End If


    End Sub
End Module
