' Lays out blocks of a day-by-hour grid on each printed page and draws day headings. SPrnDispSize
' or sprnDispSize2 choose how many blocks go on a sheet and in what grid. They also set the shared
' scale units gintzahyoX/gintzahyoY, gintIFontSize and gintPageSizeFlg2. FprnDispPage or
' fprnDispPage2 then place each block by updating the ByRef kaishiX/kaishiY and calling NewPage
' when a sheet is full, so sizing must run before placement. sYoubiDate and sYoubiDateM draw day
' labels at PrintXY, while sPCLSJCount and sPLSNJCount build the WKPrnTable work lists that say
' how many rows each entry needs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math

Partial Module prin2

    Dim NewP As Boolean
    'ﾌﾟﾘﾝﾄ ｻｲｽﾞのセット
    Public Sub SPrnDispSize(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef iLIneCNT As Integer, Optional ByVal SplitNum As Integer = 2)
        ' Fixed mode (gintPageSizeFlg 1 with a cells-per-sheet count) picks the grid first and
        ' then fits the font to the cell; the Else branch instead fits as many cells as the
        ' configured font allows.
        If gintPageSizeFlg = 1 AndAlso gintPrintNPP >= 1 Then
            If gintPageSizeFlg = 1 AndAlso gintPrintNPP = 1 Then
                gintPrintCols = 1
                gintPrintRows = 1
            Else
                ' Portrait sheets split into SplitNum columns, landscape sheets into SplitNum
                ' rows. Example: 6 per sheet with SplitNum 2 gives 2 columns by 3 rows in portrait
                ' and 3 columns by 2 rows in landscape.
                If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                    gintPrintCols = SplitNum
                    gintPrintRows = gintPrintNPP / gintPrintCols
                Else
                    gintPrintRows = SplitNum
                    gintPrintCols = gintPrintNPP / gintPrintRows
                End If
            End If
            'ﾌｫﾝﾄ ｻｲｽﾞの設定(ﾘﾆｱﾗｲｽﾞ)

            gintzahyoX = (((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / gintPrintCols - gintRPriterYokoyo / 0.254 - 2) / (gintLetters * (gintDay + 2) + PPen.Width + AddWidth))
            ' The height is reduced by one vertical margin per row plus two outer margins, split
            ' over the rows, then divided by the lines a cell needs: iLIneCNT lines for each of
            ' gintHour+2 bands, plus 3, plus the cell count, plus the pen allowance. The width
            ' unit just above works the same way with gintLetters characters for each of gintDay+2
            ' columns. Dividing margins by 0.254 turns millimetres into the hundredths of an inch
            ' used by PageBounds.
            gintzahyoY = (((PPEV.PageBounds.Height - gintPrintRows * (gintRPriterTateyo / 0.254) - (gintRPriterTateyo / 0.254) * 2)) / gintPrintRows) / ((iLIneCNT * (gintHour + 2) + 3 + gintPrintNPP) + PPen.Width + AddWidth)


            ' The font follows the smaller unit so text fits both ways; example: units 12 and 16
            ' give 12 / 1.333, about 9.
            If gintzahyoX > gintzahyoY Then
                gintIFontSize = gintzahyoY / 1.333
            Else
                gintIFontSize = gintzahyoX / 1.333
            End If
            'ﾌｫﾝﾄ ｻｲｽﾞの設定(ﾘﾆｱﾗｲｽﾞ)
            prnInit(PPEV)

        Else

            ' Auto mode runs prnInit first, then counts how many cells of the fixed font size
            ' gintRFontSize fit across the page with one margin between them, truncated by Int and
            ' never below 1.
            prnInit(PPEV)
            gintPrintCols = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / ((gintLetters * gintRFontSize * 1.333 + PPen.Width + AddWidth) * (gintDay + 2) + gintRPriterYokoyo / 0.254))
            If gintPrintCols <= 0 Then
                gintPrintCols = 1
            End If
            ' Rows are fitted the same way from the height, each cell taking one and a half
            ' margins plus its lines and pen allowance; the floor of 1 keeps a zero row count from
            ' leaving this branch.
            gintPrintRows = Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254) * 2 - (gintRFontSize * 1.333) * 2) / ((gintRPriterTateyo / 0.254) * 1.5 + (gintRFontSize * 1.333) * ((iLIneCNT * (gintHour + 2) + 3) + 1) + ((PPen.Width + AddWidth) * (gintHour + 2))))
            If gintPrintRows <= 0 Then
                gintPrintRows = 1
            End If
            ' The fitted cell count goes into gintPageSizeFlg2 and gintPrintNPP; gintPageSizeFlg2
            ' keeps this product even when the check below collapses the grid to one cell.
            gintPageSizeFlg2 = gintPrintCols * gintPrintRows
            gintPageSizeFlg2 = gintPrintCols * gintPrintRows
            gintPrintNPP = gintPageSizeFlg2
            'ﾌｫﾝﾄ ｻｲｽﾞの設定(ﾘﾆｱﾗｲｽﾞ)
            If gintPrintNPP <= 2 Then
                ' Two or fewer fitted cells fall back to a single cell per sheet.
                gintPrintCols = 1
                gintPrintRows = 1
                gintPrintNPP = 1
            End If
            ' In auto mode the font stays at the configured size, and gintzahyoX/gintzahyoY are
            ' not recomputed here.
            gintIFontSize = gintRFontSize
        End If


        ' In fixed mode gintPageSizeFlg2 becomes 1, or the cell count itself when that is 4, 6 or
        ' 8; other counts such as 2 leave it at 1.
        If gintPageSizeFlg = 1 Then
            gintPageSizeFlg2 = 1
        Else
        End If
        If gintPageSizeFlg = 1 And gintPrintNPP = 4 Then
            gintPageSizeFlg2 = 4
        End If
        If gintPageSizeFlg = 1 And gintPrintNPP = 6 Then
            gintPageSizeFlg2 = 6
        End If
        If gintPageSizeFlg = 1 And gintPrintNPP = 8 Then
            gintPageSizeFlg2 = 8
        End If


    End Sub
    'ﾌﾟﾘﾝﾄ ｻｲｽﾞのセット2
    Public Sub sprnDispSize2(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef iLIneCNT As Integer)
        ' In fixed mode prnJIKANSize or prnJIKANSizeY, chosen by orientation, set the font;
        ' otherwise the configured size is used.
        If gintPageSizeFlg = 1 Then
            If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                prnJIKANSize(iLIneCNT, PPEV) 'ﾌｫﾝﾄｻｲｽﾞ再設定（時間数増で）
            Else
                prnJIKANSizeY(iLIneCNT, PPEV)
            End If
        Else
            gintIFontSize = gintRFontSize
        End If
        'ﾌｫﾝﾄ ｻｲｽﾞの設定(ﾘﾆｱﾗｲｽﾞ)
        If prnInit(PPEV) Then Exit Sub
        ' If prnInit returned True the method has already left, so gintPageSizeFlg2 is untouched.
        ' In fixed mode, when 1.8 times the font is still below the room each line gets,
        ' gintzahyoY is stretched by that room over the font size times 0.7. The room is the
        ' height less the top margin and gintHour*iLIneCNT, spread over gintHour+2 bands and
        ' iLIneCNT lines. Single-line cells get a further 5% cut.
        If gintPageSizeFlg = 1 And gintPrintNPP >= 1 And gintIFontSize * 1.8 < ((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top - gintHour * iLIneCNT) / (gintHour + 2) - 2) / iLIneCNT - 1 Then '上下余白制御
            gintzahyoY = gintzahyoY * (((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top - (gintHour + 1) * iLIneCNT) / (gintHour + 2) - 2) / iLIneCNT - 1) / gintIFontSize * 0.7
            If iLIneCNT = 1 Then
                gintzahyoY = gintzahyoY * 0.95
            End If
        End If
        ' gintPageSizeFlg2 resets to 1 in fixed mode and 0 otherwise before the 4/6/8 cases raise
        ' it.
        If gintPageSizeFlg = 1 Then
            gintPageSizeFlg2 = 1
        Else : gintPageSizeFlg2 = 0
        End If
        ' Multi-cell sheets shrink the vertical unit by a divisor that grows with gintLetters;
        ' example: 4 per sheet and 9 letters divide by 2.1 + 0.5 = 2.6.
        If gintPageSizeFlg = 1 And gintPrintNPP = 4 Then
            gintzahyoY = gintzahyoY / (2.1 + gintLetters / 18)
            gintPageSizeFlg2 = 4
        End If
        ' 6 per sheet uses a steeper divisor in portrait, where fprnDispPage2 stacks cells in
        ' thirds of the height, than in landscape.
        If gintPageSizeFlg = 1 And gintPrintNPP = 6 Then
            If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                gintzahyoY = gintzahyoY / (3.2 + gintLetters / 12)
            Else
                gintzahyoY = gintzahyoY / (2.1 + gintLetters / 18)

            End If
            gintPageSizeFlg2 = 6
        End If
        ' 8 per sheet divides by 4.4 + letters/12 in portrait, matching the quarter-height rows
        ' used in fprnDispPage2, and by 2.2 + letters/18 in landscape.
        If gintPageSizeFlg = 1 And gintPrintNPP = 8 Then
            If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                gintzahyoY = gintzahyoY / (4.4 + gintLetters / 12)
            Else
                gintzahyoY = gintzahyoY / (2.2 + gintLetters / 18)
            End If
            gintPageSizeFlg2 = 8
        End If
    End Sub
    'ﾌﾟﾘﾝﾄ ﾌﾟﾚﾋﾞｭｰｻｲｽﾞのセット
    Public Function FprnDispPage(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs _
                              , ByRef iLIneCNT As Integer _
                              , ByRef cntTTT As Integer, _
                              ByRef pageFlg As Integer, _
                              ByRef kaishiY As Integer, _
                              ByRef kaishiX As Integer, _
                              ByRef startFlg As Integer, _
                              ByRef totalJikan As Integer, _
                              ByRef tajikan As Integer) As Integer


        ' Returns 1 once kaishiX/kaishiY hold the block's start, or 0 when NewPage returns False.
        FprnDispPage = 0
        Dim PrnOBJ As Graphics = PPEV.Graphics
        ' The 1-based cell number cntTTT is folded into one sheet, stopping at gintPrintNPP + 1;
        ' example: 4 per sheet and cntTTT 9 reduce to 5.
        Dim cntT As Integer = cntTTT
        Dim cntTL As Integer = 0 '列
        Dim cntTH As Integer = 0
        While cntT > gintPrintNPP + 1
            cntT = cntT - gintPrintNPP
        End While
        Dim newPageS As Boolean = False
        ' A folded value one past a multiple of the sheet size, other than the very first cell,
        ' starts a new sheet; with 4 per sheet, cells 5, 9 and 13 qualify.
        If (cntT - 1) Mod gintPrintNPP = 0 Then


            If cntT <> 1 Then

                newPageS = True


            End If
        End If

        ' The folded index splits into row cntTH and zero-based column cntTL; example: 2 columns
        ' and cntT 3 give row 1, column 0.
        While cntT > gintPrintCols
            cntTH = cntTH + 1
            cntT = cntT - gintPrintCols
        End While
        cntTL = cntT - 1

        ' The first call only sets the margins and raises startFlg; later calls either place the
        ' block in its grid cell or start a new sheet.
        If startFlg = 1 Then
            If newPageS = False Then
                pageFlg = 1
                totalJikan = 0
                tajikan = 0

                ' For the cell origin, the width after one horizontal margin is split into equal
                ' columns and the margin is added back. Rows work the same on the height, keeping
                ' one gintzahyoY band above and below the grid.
                kaishiX = cntTL * ((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254) / gintPrintCols) + _
                                gintRPriterYokoyo / 0.254
                kaishiY = cntTH * ((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254) * 2 - gintzahyoY * 2) / gintPrintRows) + _
                        (gintRPriterTateyo / 0.254) + gintzahyoY
            Else

                ' On a new sheet the block restarts at the page margins, and PrintXY returns to
                ' 0,0 only after NewPage succeeds.
                kaishiY = PPEV.PageSettings.Margins.Top
                kaishiX = PPEV.PageSettings.Margins.Left
                If NewPage(PPEV, PrnOBJ) = False Then
                    FprnDispPage = 0
                    Exit Function
                Else
                    pageFlg = 0

                    PrintXY.X = 0
                    PrintXY.Y = 0
                End If
            End If
        Else
            kaishiX = PPEV.PageSettings.Margins.Left
            kaishiY = PPEV.PageSettings.Margins.Top

            startFlg = 1
        End If

        FprnDispPage = 1
    End Function
    Public Function fprnDispPage2(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs _
                                 , ByRef iLIneCNT As Integer _
                                 , ByRef cntTTT As Integer _
                                 , ByRef pageFlg As Integer _
                                 , ByRef kaishiY As Integer _
                                 , ByRef kaishiX As Integer _
                                 , ByRef startFlg As Integer _
                                 , ByRef totalJikan As Integer _
                                 , ByRef tajikan As Integer) As Integer

        fprnDispPage2 = 0
        Dim PrnOBJ As Graphics = PPEV.Graphics
        ' NewP4 is 0 for no hint, 1 when a landscape multi-cell sheet starts a new row of cells,
        ' and 2 when cntTTT is the first cell of a sheet. Example: with 4 per sheet in landscape,
        ' cell 3 gives 1 and cell 5 gives 2.
        Dim NewP4 = 0 '新ページヒント

        If PPEV.PageBounds.Height < PPEV.PageBounds.Width Then
            If gintPageSizeFlg = 1 And gintPrintNPP = 4 And cntTTT Mod 2 = 1 And cntTTT Mod 4 <> 1 Then
                NewP4 = 1 '新ページヒント
            ElseIf gintPageSizeFlg = 1 And gintPrintNPP = 6 And cntTTT Mod 3 = 1 And cntTTT Mod 6 <> 1 Then
                NewP4 = 1 '新ページヒント
            ElseIf gintPageSizeFlg = 1 And gintPrintNPP = 8 And cntTTT Mod 4 = 1 And cntTTT Mod 8 <> 1 Then
                NewP4 = 1 '新ページヒント
            End If
        End If
        If gintPageSizeFlg = 1 And gintPrintNPP = 4 And cntTTT Mod 4 = 1 Then
            NewP4 = 2 '新ページヒント
        ElseIf gintPageSizeFlg = 1 And gintPrintNPP = 6 And cntTTT Mod 6 = 1 Then
            NewP4 = 2 '新ページヒント
        ElseIf gintPageSizeFlg = 1 And gintPrintNPP = 8 And cntTTT Mod 8 = 1 Then
            NewP4 = 2 '新ページヒント
        End If
        If startFlg = 1 Then
            ' And binds tighter than Or, so this means: a hint of 2, or no hint together with
            ' either too little height below PrintXY.Y for gintPrnHmax+1 lines, or gintPageSizeFlg
            ' 0 with a single cell. A hint of 1 always takes the Else branch. Each comparison
            ' multiplied by 2, 3 or 4 counts as -1 when True, so 6 per sheet with one line
            ' reserves 6 - 1 - 3 = 2 extra bands.
            If NewP4 = 2 Or NewP4 = 0 And (PPEV.PageBounds.Height - PrintXY.Y + PPEV.PageSettings.Margins.Top * 2 - gintzahyoY < (gintPrnHmax + 1) * (((gintzahyoY) * iLIneCNT) + 2) + gintzahyoY * (6 - iLIneCNT + (gintPageSizeFlg2 = 4) * 2 + (gintPageSizeFlg2 = 6) * 3 + (gintPageSizeFlg2 = 8) * 4) + 1 Or gintPageSizeFlg = 0 And gintPageSizeFlg2 = 1) Then   '1ページ内収集位置判定  最大時間数で判定に変更 16/5/5 1行追加 1行こうじょ

                pageFlg = 1
                totalJikan = 0
                tajikan = 0

                ' With no hint, the block moves right if two more columns of gintPrnDmax+2
                ' character groups still fit after kaishiX; a hint of 2 always goes to NewPage.
                If NewP4 = 0 And PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left > (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2) * 2 + kaishiX Then
                    ' Portrait multi-cell sheets jump to the half-width column. Landscape ones
                    ' pick the next half, third or quarter of the width from the current kaishiX,
                    ' and single-cell sheets advance by one column width.
                    If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                        If gintPageSizeFlg2 = 4 Or gintPageSizeFlg2 = 6 Or gintPageSizeFlg2 = 8 Then
                            kaishiX = PPEV.PageBounds.Width / 2
                        Else
                            kaishiX = kaishiX + (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2)
                        End If
                    Else
                        If gintPageSizeFlg2 = 4 Then
                            kaishiX = PPEV.PageBounds.Width / 2
                        ElseIf gintPageSizeFlg2 = 6 Then
                            ' A kaishiX of 0 or less picks the first third of the width; anything
                            ' larger picks the second.
                            If kaishiX > 0 Then
                                kaishiX = PPEV.PageBounds.Width / 3 * 2
                            Else
                                kaishiX = PPEV.PageBounds.Width / 3
                            End If

                        ElseIf gintPageSizeFlg2 = 8 Then
                            ' Example: a width of 1100 with 8 per sheet gives starts 275, 550 and
                            ' 825. kaishiX beyond 275 jumps to 825.
                            If kaishiX > PPEV.PageBounds.Width / 4 Then
                                kaishiX = PPEV.PageBounds.Width / 4 * 3
                            ElseIf kaishiX > 0 Then
                                kaishiX = PPEV.PageBounds.Width / 4 * 2
                            Else
                                kaishiX = PPEV.PageBounds.Width / 4
                            End If
                        Else
                            kaishiX = kaishiX + (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2)
                        End If
                    End If

                Else
                    kaishiY = PPEV.PageSettings.Margins.Top
                    kaishiX = PPEV.PageSettings.Margins.Left
                    If NewPage(PPEV, PrnOBJ) = False Then
                        fprnDispPage2 = 0
                        Exit Function
                    Else
                        pageFlg = 0

                        PrintXY.X = 0
                        PrintXY.Y = 0
                    End If
                End If
            Else
                ' Enough height remains, or the hint is 1, so the block stays on this sheet and
                ' moves either down a row or right a column.
                pageFlg = 1
                totalJikan = 0
                tajikan = 0
                If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then
                    ' Portrait moves down when two more columns no longer fit or, on a 4, 6 or 8
                    ' sheet, whenever cntTTT is odd.
                    If PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left < (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2) * 2 + kaishiX Or (gintPageSizeFlg2 >= 4 And cntTTT Mod 2 = 1) Then
                        If gintPageSizeFlg2 = 4 Then
                            ' 4 per sheet goes to the lower half plus one gintzahyoY band; 6 picks
                            ' the second or third band by PrintXY.Y; other sheets drop one band
                            ' below PrintXY.Y.
                            kaishiY = PPEV.PageBounds.Height / 2 + gintzahyoY
                        ElseIf gintPageSizeFlg2 = 6 Then
                            If PrintXY.Y > PPEV.PageBounds.Height / 2 Then
                                kaishiY = PPEV.PageBounds.Height / 3 * 2
                            Else
                                kaishiY = PPEV.PageBounds.Height / 3
                            End If

                        ElseIf gintPageSizeFlg2 = 8 Then
                            ' Example: height 1100 with 8 per sheet. PrintXY.Y - gintzahyoY of 600
                            ' is at least 550, so kaishiY becomes 825; 300 gives 550, and anything
                            ' under 275 gives 275.
                            If PrintXY.Y - gintzahyoY >= PPEV.PageBounds.Height / 2 Then
                                kaishiY = PPEV.PageBounds.Height / 4 * 3
                            ElseIf PrintXY.Y - gintzahyoY >= PPEV.PageBounds.Height / 4 Then
                                kaishiY = PPEV.PageBounds.Height / 4 * 2
                            Else
                                kaishiY = PPEV.PageBounds.Height / 4
                            End If
                        Else
                            kaishiY = PrintXY.Y + gintzahyoY
                        End If
                        kaishiX = PPEV.PageSettings.Margins.Left
                    Else
                        If gintPageSizeFlg2 = 4 Or gintPageSizeFlg2 = 6 Or gintPageSizeFlg2 = 8 Then
                            kaishiX = PPEV.PageBounds.Width / 2
                        Else
                            kaishiX = kaishiX + (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2)
                        End If
                    End If
                Else
                    ' Landscape moves down when two more columns no longer fit, or when cntTTT is
                    ' odd for 4 per sheet, or leaves remainder 1 by 3 for 6 or by 4 for 8.
                    ' Multi-cell sheets then start at half height.
                    If PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left < (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2) * 2 + kaishiX Or gintPageSizeFlg2 = 4 And cntTTT Mod 2 = 1 Or gintPageSizeFlg2 = 6 And cntTTT Mod 3 = 1 Or gintPageSizeFlg2 = 8 And cntTTT Mod 4 = 1 Then   '1ページ内収集位置判定 16/5/5 1行追加 1行こうじょ
                        If gintPageSizeFlg2 = 4 Or gintPageSizeFlg2 = 6 Or gintPageSizeFlg2 = 8 Then
                            kaishiY = PPEV.PageBounds.Height / 2 + gintzahyoY
                        Else
                            kaishiY = PrintXY.Y + gintzahyoY
                        End If
                        kaishiX = PPEV.PageSettings.Margins.Left
                    Else
                        ' Otherwise the column choice is the same as in the no-new-sheet path
                        ' above: half, thirds or quarters of the width by the current kaishiX.
                        If gintPageSizeFlg2 = 4 Then
                            kaishiX = PPEV.PageBounds.Width / 2
                        ElseIf gintPageSizeFlg2 = 6 Then
                            If kaishiX > 0 Then
                                kaishiX = PPEV.PageBounds.Width / 3 * 2
                            Else
                                kaishiX = PPEV.PageBounds.Width / 3
                            End If

                        ElseIf gintPageSizeFlg2 = 8 Then
                            If kaishiX > PPEV.PageBounds.Width / 4 Then
                                kaishiX = PPEV.PageBounds.Width / 4 * 3
                            ElseIf kaishiX > 0 Then
                                kaishiX = PPEV.PageBounds.Width / 4 * 2
                            Else
                                kaishiX = PPEV.PageBounds.Width / 4
                            End If
                        Else
                            kaishiX = kaishiX + (gintPrnDmax + 2) * (((gintzahyoX) * gintLetters) + 2)
                        End If
                    End If
                End If
            End If
        Else
            ' The first call starts at the margins and raises startFlg so later calls run the
            ' placement logic.
            kaishiX = PPEV.PageSettings.Margins.Left
            kaishiY = PPEV.PageSettings.Margins.Top

            startFlg = 1
        End If
        fprnDispPage2 = 1
    End Function

    '=========================================================================
    '機能      : 曜日表示（漢字^=missing) 20161017 セット量隣から設定する（
    '          : 間に数字が入っている名称がある為）
    '=========================================================================
    Public Sub sYoubiDate(ByRef prnOBJ As Graphics, ByRef yobi As Integer)

        Dim tmpStr As String
        Dim strCnt As String
        ' With gintPrintDATE 1 the gstrPrintDATE text is drawn, and the font shrinks for long text
        ' in narrow cells; example: 4 letters and text longer than 5 scale a 10-point font to 8.
        If gintPrintDATE = 1 Then
            tmpStr = gstrPrintDATE(yobi)
            Dim tmpInt As Object
            Dim orgFont As Font = PFont
            tmpInt = PFont.Size
            If Len(tmpStr) > 5 And gintLetters < 5 Then
                PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / 5, PFont.Style)
            ElseIf Len(tmpStr) > 2 And gintLetters < 3 Then
                PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / 3, PFont.Style)
            End If
            prnOBJ.DrawString(tmpStr, PFont, PBrush, PrintXY.X, PrintXY.Y)
            ' Only a font created just above is disposed, and PFont is put back so the shared font
            ' keeps its original size for later drawing.
            If PFont IsNot orgFont Then
                PFont.Dispose()
                PFont = orgFont
            End If
        Else
            ' Otherwise the trimmed gstrDay name is centred with leading full-width spaces, half
            ' the spare letters. Example: 5 letters and a 2-character name give 1.5, which Left's
            ' Integer length rounds to 2.
            If gintLetters - 1 > Len(Trim(gstrDay(yobi))) Then
                strCnt = Left("　　　　　　　　　　", (gintLetters - Len(Trim(gstrDay(yobi)))) / 2)
            Else
                strCnt = ""
            End If
            tmpStr = Trim(gstrDay(yobi))
            ' Cells one or two letters wide keep only that many characters of the name before
            ' fstrMoji is applied.
            If gintLetters < 3 And gintLetters > 0 Then
                tmpStr = Left(tmpStr, gintLetters)
            End If
            prnOBJ.DrawString(strCnt & fstrMoji(tmpStr, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
    End Sub
    '======曜日表示========
    Public Sub sYoubiDateM(ByRef prnOBJ As Graphics, ByRef yobi As Integer)
        Dim tmpStr As String
        Dim strCnt As String
        If gintPrintDATE = 1 Then
            ' Padding is taken from a run of alternating half- and full-width spaces, half of
            ' gintLetters - 1 minus the text length.
            If gintLetters - 1 > Len(Trim(gstrPrintDATE(yobi))) Then
                strCnt = Left(" 　 　 　 　 　 ", (gintLetters - 1 - Len(Trim(gstrPrintDATE(yobi)))) / 2)
                prnOBJ.DrawString(strCnt & Trim(gstrPrintDATE(yobi)), PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                prnOBJ.DrawString(Trim(gstrPrintDATE(yobi)), PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            ' Without gintPrintDATE the day name is drawn in parentheses, but the padding is still
            ' sized from the gstrPrintDATE text.
            If gintLetters - 1 > Len(Trim(gstrPrintDATE(yobi))) Then
                strCnt = Left(" 　 　 　 　 　 ", (gintLetters - 1 - Len(Trim(gstrPrintDATE(yobi)))) / 2)
                prnOBJ.DrawString(strCnt & "(" & gstrDay(yobi) & ")", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                prnOBJ.DrawString("(" & gstrDay(yobi) & ")", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

        End If

    End Sub
    'PLS.SJ用必要分カウント
    Public Sub sPCLSJCount(ByRef wkPTable() As tprnTBL)
        ' Rebuilds WKPrnTable and WKPrnTableC as 1-based lists with the row count in element 0;
        ' both receive identical rows.
        ReDim WKPrnTable(1)
        ReDim WKPrnTableC(1)
        WKPrnTable(0).iNum = 0
        WKPrnTableC(0).iNum = 0
        Dim i As Integer
        Dim j As Integer
        Dim jNum As Integer
        Dim Num As Integer
        Dim CNT As Integer
        Dim cntH As Integer
        Dim cntD As Integer
        Dim cntJD As Integer
        Dim hnt As Integer
        Dim intWork As Integer
        Dim tmpMaxCNT As Integer
        Dim WKPrnTableCNT As Integer
        WKPrnTableCNT = 0
        ' Empty input leaves a count of 0 in WKPrnTable and WKPrnTableC.
        If wkPTable(0).iNum <= 0 Then Exit Sub
        ' For each wkPTable entry (count in element 0), tmpMaxCNT becomes the largest number of
        ' items found in any single day/hour slot for that entry.
        For CNT = 1 To wkPTable(0).iNum
            jNum = wkPTable(CNT).iNum
            intWork = 0
            tmpMaxCNT = 0
            For cntD = 1 To gintDay
                For cntH = 1 To gintHour
                    ' Each JUGYO slot at this day and hour whose CRLT.intC equals the entry adds
                    ' one, once per matching slot index.
                    For j = 1 To gintJyugyo
                        If JUGYO(j).CRLT.intC = jNum Then
                            Num = JUGYO(j).JYU.numMAX
                            For i = 1 To Num
                                If cntD = JUGYO(j).JYU.intDnum(i) And cntH = JUGYO(j).JYU.intHnum(i) Then intWork = intWork + 1
                            Next
                        End If
                    Next
                    ' For each Sentaku group, hnt is the first slot index at this day and hour
                    ' where a CRLT matching intC has "○" at that position of jFlg; the two Exit
                    ' For statements stop both loops at the first hit.
                    For j = 1 To gintSJyugyo
                        hnt = 0
                        For cntJD = 1 To Sentaku(j).intCRLTMAX
                            If Sentaku(j).CRLT(cntJD).intC = jNum Then
                                Num = Sentaku(j).JYU.numMAX
                                For i = 1 To Num
                                    If cntD = Sentaku(j).JYU.intDnum(i) And cntH = Sentaku(j).JYU.intHnum(i) And Mid(CStr(Sentaku(j).CRLT(cntJD).jFlg), i, 1) = CStr("○") Then
                                        hnt = i
                                        Exit For
                                    End If
                                Next
                            End If
                            If hnt > 0 Then Exit For
                        Next
                        ' Then every CRLT of that group with "○" at position hnt is counted,
                        ' whether or not its own intC matches.
                        If hnt > 0 Then
                            For cntJD = 1 To Sentaku(j).intCRLTMAX
                                If Mid(CStr(Sentaku(j).CRLT(cntJD).jFlg), hnt, 1) = CStr("○") Then intWork = intWork + 1
                            Next
                        End If
                    Next
                    ' Only the busiest slot counts; intWork restarts at zero for the next slot.
                    If intWork > tmpMaxCNT Then tmpMaxCNT = intWork
                    intWork = 0
                Next
            Next

            ' The entry gets tmpMaxCNT rows with iCNT numbered from 1; example: a maximum of 3
            ' appends rows with iCNT 1, 2 and 3. Both arrays grow first to the new total plus one
            ' spare element.
            If tmpMaxCNT > 0 Then

                ReDim Preserve WKPrnTable(WKPrnTableCNT + tmpMaxCNT + 1)
                ReDim Preserve WKPrnTableC(WKPrnTableCNT + tmpMaxCNT + 1)
                For i = 1 To tmpMaxCNT
                    WKPrnTableCNT = WKPrnTableCNT + 1
                    WKPrnTable(WKPrnTableCNT).iNum = jNum
                    WKPrnTableC(WKPrnTableCNT).iNum = jNum
                    WKPrnTable(WKPrnTableCNT).iCNT = i
                    WKPrnTableC(WKPrnTableCNT).iCNT = i
                Next

            Else
                ' An entry with no matching slot still gets one row with iCNT 1.
                WKPrnTableCNT = WKPrnTableCNT + 1
                ReDim Preserve WKPrnTable(WKPrnTableCNT + 1)
                ReDim Preserve WKPrnTableC(WKPrnTableCNT + 1)
                WKPrnTable(WKPrnTableCNT).iNum = jNum
                WKPrnTableC(WKPrnTableCNT).iNum = jNum
                WKPrnTable(WKPrnTableCNT).iCNT = 1
                WKPrnTableC(WKPrnTableCNT).iCNT = 1

            End If
            tmpMaxCNT = 0
        Next
        ' Element 0 of both lists receives the final row count.
        WKPrnTable(0).iNum = WKPrnTableCNT
        WKPrnTableC(0).iNum = WKPrnTableCNT
    End Sub
    'PLS.SJ用必要分カウント
    Public Sub sPLSNJCount(ByRef wkPTable() As tprnTBL)
        ' Counts the same way as sPCLSJCount but matches on intL instead of intC and fills only
        ' WKPrnTable; empty input leaves its count at 0.
        ReDim WKPrnTable(1)
        WKPrnTable(0).iNum = 0
        Dim i As Integer
        Dim j As Integer
        Dim jNum As Integer
        Dim Num As Integer
        Dim CNT As Integer
        Dim cntH As Integer
        Dim cntD As Integer
        Dim cntJD As Integer
        Dim hnt As Integer
        Dim intWork As Integer
        Dim tmpMaxCNT As Integer
        Dim WKPrnTableCNT As Integer
        WKPrnTableCNT = 0
        If wkPTable(0).iNum <= 0 Then Exit Sub
        For CNT = 1 To wkPTable(0).iNum
            jNum = wkPTable(CNT).iNum
            intWork = 0
            tmpMaxCNT = 0
            For cntD = 1 To gintDay
                For cntH = 1 To gintHour
                    For j = 1 To gintJyugyo
                        If JUGYO(j).CRLT.intL = jNum Then
                            Num = JUGYO(j).JYU.numMAX
                            For i = 1 To Num
                                If cntD = JUGYO(j).JYU.intDnum(i) And cntH = JUGYO(j).JYU.intHnum(i) Then intWork = intWork + 1
                            Next
                        End If
                    Next
                    For j = 1 To gintSJyugyo
                        hnt = 0
                        For cntJD = 1 To Sentaku(j).intCRLTMAX
                            If Sentaku(j).CRLT(cntJD).intL = jNum Then
                                Num = Sentaku(j).JYU.numMAX
                                For i = 1 To Num
                                    If cntD = Sentaku(j).JYU.intDnum(i) And cntH = Sentaku(j).JYU.intHnum(i) And Mid(CStr(Sentaku(j).CRLT(cntJD).jFlg), i, 1) = CStr("○") Then
                                        hnt = i
                                        Exit For
                                    End If
                                Next
                            End If
                            If hnt > 0 Then Exit For
                        Next
                        If hnt > 0 Then
                            For cntJD = 1 To Sentaku(j).intCRLTMAX
                                If Mid(CStr(Sentaku(j).CRLT(cntJD).jFlg), hnt, 1) = CStr("○") Then intWork = intWork + 1
                            Next
                        End If
                    Next
                    If intWork > tmpMaxCNT Then tmpMaxCNT = intWork
                    intWork = 0
                Next
            Next

            If tmpMaxCNT > 0 Then
                For i = 1 To tmpMaxCNT
                    WKPrnTableCNT = WKPrnTableCNT + 1
                    ' Here the array grows one element per row, keeping one spare slot past the
                    ' last row.
                    ReDim Preserve WKPrnTable(WKPrnTableCNT + 1)
                    WKPrnTable(WKPrnTableCNT).iNum = jNum
                    WKPrnTable(WKPrnTableCNT).iCNT = i

                Next

            Else
                WKPrnTableCNT = WKPrnTableCNT + 1
                ReDim Preserve WKPrnTable(WKPrnTableCNT + 1)
                WKPrnTable(WKPrnTableCNT).iNum = jNum
                WKPrnTable(WKPrnTableCNT).iCNT = 1

            End If
            tmpMaxCNT = 0
        Next
        WKPrnTable(0).iNum = WKPrnTableCNT

    End Sub


End Module
