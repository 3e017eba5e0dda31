' Prints, inside a single print-page handler, one timetable grid per entry of
' prin.WKintPrnOptClass, filling only the day and period cells that fintCMPInHnDDHH flags. Each
' grid gets a header, a class name, day and period labels, cell text for up to four content kinds,
' optional diagonal strokes, an hour total and an optional comment. Layout and fonts come from
' shared state in prin (cell units gintzahyoX/gintzahyoY, PrintXY, PFont, PBrush). The code sets
' PrintXY before each draw and replaces PFont several times per page, so helper calls see whatever
' position and font were set last. Printer errors go to a Retry/Cancel prompt.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Drawing

Partial Module prin2
    ''' <summary>
    ''' Draws every selected class's grid from the single PPEV passed in. Each cell is gintzahyoX *
    ''' gintLetters + 2 wide and gintzahyoY * intWorkC + 2 high, so a cell stacks intWorkC text
    ''' sub-rows. ViewPage is not read here.
    ''' </summary>
    Public Sub prnClsKekaDispC(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim G As Graphics = PPEV.Graphics
        On Error GoTo prnErr
        Dim j, o, s, x, y, xy, xz, cb As Integer
        Dim x1, x2, y1, y2 As Integer
        Dim flg As Integer
        ' BakFontSize is captured but not read later; the size that is restored per grid is kept
        ' in prin.gBakFontSize.
        Dim BakFontSize As Single = prin.PFont.Size
        Dim intPelFLP, intPelP As Integer
        Dim strStar As String
        Dim intPage As Integer
        Dim oldPFont As Font

        ' The page label drawn in the header reads this value.
        gintPrintPage = 1
        Dim intWorkC As Integer = 0
        Dim gintPrnCC As Integer
        Dim i As Integer
        ' gintCPflg(1..4) hold the sub-row slot of each content kind (1 lesson or selection, 2
        ' teacher, 3 name, 4 room), and 0 means the kind is hidden.
        For i = 1 To 4
            ' A True comparison converts to -1, so subtracting it adds one. Flags 1, 2, 0, 3 give
            ' intWorkC = 3 stacked sub-rows per cell.
            intWorkC -= prin.gintCPflg(i) > 0
        Next
        ' Only page-size mode 1 lets prnJIKANSize size the layout from the sub-row count.
        ' Otherwise the font size is copied unchanged from gintRFontSize.
        If prin.gintPageSizeFlg = 1 Then
            prin.prnJIKANSize(intWorkC, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        SPrnDispSize(PPEV, intWorkC, 2)
        Dim intPos As Integer = 0
        Dim gintPrnXP As Integer = 0
        ' Drawing starts at the page's top margin.
        Dim gintPrnYP As Integer = PPEV.PageSettings.Margins.Top
        Dim gintPrnMX As Integer
        Dim gintPrnMY As Integer
        Dim gintPrnMZ As Integer
        Dim yy As Integer = 0
        gintPrnMY = 0
        ' Element 0 of WKintPrnOptClass holds the count of entries, and elements 1 and up hold the
        ' class indices to print.
        For intPage = 1 To prin.WKintPrnOptClass(0).iNum
            gintPrnCC = prin.WKintPrnOptClass(intPage).iNum
            ' A zero result from FprnDispPage stops printing any further classes. The position
            ' variables are handed over on every pass.
            If FprnDispPage(PPEV, intWorkC, intPage, intPos, gintPrnYP, gintPrnXP, yy, gintPrnMX, gintPrnMZ) = 0 Then Exit For
            ' G is read again from PPEV after FprnDispPage, so later draws use the current
            ' Graphics object.
            G = PPEV.Graphics
            ' intPos = 0 is the only case that draws the title, the page label and the header
            ' spacing.
            If intPos = 0 Then
                ' The title starts one sixth of the way across the width that remains after
                ' removing twice the gintRPriterYokoyo / 0.254 offset, and that offset is then
                ' added back.
                prin.PrintXY.X = (PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2) / 6 + prin.gintRPriterYokoyo / 0.254 * 2
                prin.PrintXY.Y = gintPrnYP
                prin.PFont = New Font(prin.PFont.FontFamily, (prin.gintIFontSize * prin.PMRacio), prin.PFont.Style)
                ' Width is estimated as font size times character count. The font shrinks by 20%
                ' until the estimate fits 80% of the page. Size 20 with 40 characters gives 800
                ' against a limit of 661.6 on an 827-wide page, so the font drops to 16 and 640
                ' fits.
                Do While prin.PFont.Size * Len(prin.gstrTitles) * 1 > PPEV.PageBounds.Width * 0.8
                    ' Each replaced font is disposed only after its successor is built from its
                    ' family and style.
                    oldPFont = prin.PFont
                    prin.PFont = New Font(oldPFont.FontFamily, (oldPFont.Size * 0.8F), oldPFont.Style)
                    oldPFont.Dispose()
                Loop
                ' The fitted title size is kept so the totals and comment lines can reuse it
                ' later.
                prin.gHEADFontSize = prin.PFont.Size
                ' Class mode draws one title at the page head, while per-student mode (gintKobetu
                ' = 1) draws a title above each grid further down. When gintNNoPage is set,
                ' gintNNoPageN decides whether the title appears.
                If prin.gintKobetu = 0 Then
                    If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0) Then
                        G.DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                End If
                oldPFont = prin.PFont
                ' The page label uses half the base font size.
                prin.PFont = New Font(oldPFont.FontFamily, ((prin.gintIFontSize * prin.PMRacio) * 0.5F), oldPFont.Style)
                oldPFont.Dispose()

                ' The page label sits four fifths of the way across the same reduced width.
                prin.PrintXY.X = (PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + prin.gintRPriterYokoyo / 0.254 * 2
                prin.PrintXY.Y = gintPrnYP
                If prin.gintPrinter Then
                    If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0) Then
                        G.DrawString(gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                Else
                    If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0) Then
                        G.DrawString(gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                End If
                ' Grids with several sub-rows drop a full unit below the header, and
                ' single-sub-row grids drop half a unit.
                If intWorkC > 1 Then
                    gintPrnYP = gintPrnYP + prin.gintzahyoY
                Else
                    gintPrnYP = gintPrnYP + prin.gintzahyoY / 2
                End If
                oldPFont = prin.PFont
                ' The base size is restored for the grid text.
                prin.PFont = New Font(oldPFont.FontFamily, (prin.gintIFontSize * prin.PMRacio), oldPFont.Style)
                oldPFont.Dispose()
            End If

            ' Called with the day and period counts and the cell size, starting one unit below
            ' gintPrnYP, which leaves room for the day-label row.
            prin.senDraw2(PPEV, gintPrnXP, gintPrnYP + prin.gintzahyoY, gintDay, gintHour, _
                      prin.gintzahyoX * prin.gintLetters + 2, prin.gintzahyoY * intWorkC + 2)
            ' In per-student mode the title goes one unit above the grid's top line.
            If prin.gintKobetu = 1 And (prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0)) Then
                prin.PrintXY.X = gintPrnXP + prin.gintzahyoX
                prin.PrintXY.Y = gintPrnYP - prin.gintzahyoY
                G.DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
            prin.PrintXY.X = gintPrnXP + prin.gintzahyoX
            prin.PrintXY.Y = gintPrnYP
            ' Extra vertical padding of one third of a unit is used only when the unit comfortably
            ' exceeds the font size. For example, a unit of 30 with font 12 gives 22.5 > 14, so
            ' the padding is 9.
            If prin.gintzahyoY * 0.75 > prin.gintIFontSize * 1 + 2 Then
                gintPrnMY = prin.gintzahyoY * 0.33
            Else
                gintPrnMY = 0
            End If

            ' The section heading needs more than 17 letter-widths across all days. When it is
            ' drawn, the next label is pushed nine units to the right.
            If prin.gintLetters * gintDay > 17 And prin.gintNNoPage = 0 Then
                G.DrawString("<クラスの時間割>", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                prin.PrintXY.X = gintPrnXP + prin.gintzahyoX * 0.5F
                prin.PrintXY.Y = gintPrnYP
                prin.PrintXY.X = prin.PrintXY.X + prin.gintzahyoX * 9
            End If
            ' With gintNNoPage set and gintNNoPageT zero, full-width spaces replace the label, so
            ' later positions do not shift.
            If prin.gintLetters * gintDay > 7 Then
                If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageT <> 0) Then
                    G.DrawString("クラス名  ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Else
                    G.DrawString("　　　　  ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
            End If
            ' The class name always starts four units after the label position, whether or not the
            ' label was drawn.
            prin.PrintXY.X = prin.PrintXY.X + prin.gintzahyoX * 4

            prin.prnCColorSet(G, gintPrnCC)

            ' gintprnRYAKUM picks the full or one of two alternate name fields. Any other value
            ' draws no class name.
            Select Case prin.gintprnRYAKUM
                Case 0
                    G.DrawString((Trim(Class_Renamed(gintPrnCC).strName)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Case 1
                    G.DrawString((Trim(Class_Renamed(gintPrnCC).strName1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Case 2
                    G.DrawString((Trim(Class_Renamed(gintPrnCC).strName2)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End Select
            ' sYoubiDate gets only G and the day number, so its position is passed through
            ' prin.PrintXY, which is set just before the call.
            For x = 1 To gintDay
                prin.PrintXY.X = gintPrnXP + x * (prin.gintzahyoX * prin.gintLetters + 2) + 1
                If intWorkC > 1 Then
                    prin.PrintXY.Y = prin.gintzahyoY * 2 + 2 + gintPrnYP
                Else
                    prin.PrintXY.Y = prin.gintzahyoY + 2 + gintPrnYP + gintPrnMY
                End If
                sYoubiDate(G, x)
            Next x

            For y = 1 To gintHour
                ' Period labels sit in the left column, indented by 0.35 of a cell width.
                prin.PrintXY.X = gintPrnXP + prin.gintzahyoX * 0.35 * prin.gintLetters
                If intWorkC > 1 Then
                    prin.PrintXY.Y = (prin.gintzahyoY * intWorkC + 2) * y + gintPrnYP + prin.gintzahyoY * 2 + 1
                Else
                    prin.PrintXY.Y = (prin.gintzahyoY * intWorkC + 2) * y + gintPrnYP + prin.gintzahyoY + 1 + gintPrnMY
                End If
                G.DrawString(Trim(gstrHour(y)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            Next y
            For x = 1 To gintDay
                For y = 1 To gintHour
                    ' xy is computed but not read.
                    xy = (x - 1) * 8 + y
                    ' Every cell with a positive intNum(0) adds one to the hour total printed
                    ' under the grid. The total is counted before the cell filter, so hidden cells
                    ' still add to it.
                    If InClass(gintPrnCC).DDHH(x, y).intNum(0) >= 1 Then
                        gintPrnMX = gintPrnMX + 1
                    End If

                    ' xz picks the data source for the cell. An intHOPT(1) of 30 or more means
                    ' intPelFLP indexes Sentaku, and anything lower means it indexes JUGYO.
                    If InClass2(gintPrnCC).DDHH(x, y).intHOPT(1) >= 30 Then
                        xz = 1
                    Else
                        xz = 0
                    End If

                    intPelFLP = InClass(gintPrnCC).DDHH(x, y).intNum(1)
                    intPelP = InClass(gintPrnCC).DDHH(x, y).intKnum(1)

                    ' Only cells for which fintCMPInHnDDHH returns nonzero get any text. Every
                    ' other cell stays blank.
                    flg = fintCMPInHnDDHH(InClass(gintPrnCC), HnClass(gintPrnCC), InClass2(gintPrnCC), HnClass2(gintPrnCC), x, y)
                    If flg Then
                        ' The star prefix depends on intHOPT(1) and is drawn by subPrnStar ahead
                        ' of the text in every visible sub-row.
                        strStar = fstrKakuStar(InClass2(gintPrnCC).DDHH(x, y).intHOPT(1))
                        ' The font is adjusted by FontBI from sItteModosiTZN's value for this cell
                        ' before any text of the cell is drawn.
                        FontBI(ItteModosi.sItteModosiTZN(xz + 1, intPelFLP, 0, x, y))
                        ' A cell that passes the filter but has no entry gets a cross in its first
                        ' sub-row.
                        If InClass(gintPrnCC).DDHH(x, y).intNum(0) <= 0 Then
                            prin.PrintXY.X = x * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP + 1
                            prin.PrintXY.Y = y * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY + gintPrnYP + 1
                            G.DrawString("×", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                        ' A sub-row is drawn for a content kind only when that kind's slot equals
                        ' cb. The four kinds are tested in the order lesson, teacher, room, name
                        ' within each sub-row.
                        For cb = 1 To intWorkC
                            If prin.gintCPflg(1) = cb Then
                                prin.PrintXY.X = x * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP + 0.5F
                                ' Sub-row cb sits cb units below the cell's top edge, offset by
                                ' the header unit and gintPrnMY.
                                prin.PrintXY.Y = y * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * cb + gintPrnYP + 1 + gintPrnMY
                                prin.subPrnStar(G, strStar)
                                Select Case xz
                                    Case 1
                                        ' With gintSenflg = 1, selection entries are delegated to
                                        ' subSenPRN. The kind code passed is 2 here, 1 for
                                        ' teachers and 4 for rooms.
                                        If prin.gintSenflg = 1 Then
                                            prin.subSenPRN(PPEV, prin.gintzahyoY + 2, intPelFLP, 2, intPelP, 3, gintPrnCC)
                                        Else
                                            prin.prnSColorSet(G, intPelFLP)
                                            Select Case prin.gintprnRYAKU
                                                Case 0
                                                    G.DrawString((prin.fstrMoji(Sentaku(intPelFLP).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 1
                                                    G.DrawString((prin.fstrMoji(Sentaku(intPelFLP).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 2
                                                    G.DrawString((prin.fstrMoji(Sentaku(intPelFLP).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            End Select
                                        End If
                                    Case Else
                                        ' JUGYO entries reach their lesson through CRLT.intL. Both
                                        ' the colour and the name come from that lesson.
                                        prin.prnLColorSet(G, JUGYO(intPelFLP).CRLT.intL)
                                        Select Case prin.gintprnRYAKU
                                            Case 0
                                                G.DrawString((prin.fstrMoji(Lesson(JUGYO(intPelFLP).CRLT.intL).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 1
                                                G.DrawString((prin.fstrMoji(Lesson(JUGYO(intPelFLP).CRLT.intL).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 2
                                                G.DrawString((prin.fstrMoji(Lesson(JUGYO(intPelFLP).CRLT.intL).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                End Select

                            End If
                            If prin.gintCPflg(2) = cb Then
                                prin.PrintXY.X = x * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP + 0.5F
                                prin.PrintXY.Y = y * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * cb + gintPrnYP + 1 + gintPrnMY
                                prin.subPrnStar(G, strStar)
                                Select Case xz
                                    Case 1
                                        If prin.gintSenflg = 1 Then
                                            prin.subSenPRN(PPEV, prin.gintzahyoY + 2, intPelFLP, 1, intPelP, 3, gintPrnCC)
                                        Else
                                            ' The first CRLT entry of this class whose jFlg has
                                            ' "○" at position intPelP decides the teacher. If no
                                            ' entry matches, the sub-row stays empty.
                                            For i = 1 To Sentaku(intPelFLP).intCRLTMAX
                                                If Sentaku(intPelFLP).CRLT(i).intC = gintPrnCC And Mid(Sentaku(intPelFLP).CRLT(i).jFlg, intPelP, 1) = "○" Then
                                                    prin.prnTColorSet(G, Sentaku(intPelFLP).CRLT(i).intT)
                                                    Select Case prin.gintprnRYAKU
                                                        Case 0
                                                            G.DrawString((prin.fstrMoji(Teach(Sentaku(intPelFLP).CRLT(i).intT).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                        Case 1
                                                            G.DrawString((prin.fstrMoji(Teach(Sentaku(intPelFLP).CRLT(i).intT).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                        Case 2
                                                            G.DrawString((prin.fstrMoji(Teach(Sentaku(intPelFLP).CRLT(i).intT).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Case Else
                                        ' A JUGYO entry has a single CRLT, so no search is needed.
                                        prin.prnTColorSet(G, JUGYO(intPelFLP).CRLT.intT)
                                        Select Case prin.gintprnRYAKU
                                            Case 0
                                                G.DrawString((prin.fstrMoji(Teach(JUGYO(intPelFLP).CRLT.intT).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 1
                                                G.DrawString((prin.fstrMoji(Teach(JUGYO(intPelFLP).CRLT.intT).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 2
                                                G.DrawString((prin.fstrMoji(Teach(JUGYO(intPelFLP).CRLT.intT).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                End Select
                            End If
                            If prin.gintCPflg(4) = cb Then
                                prin.PrintXY.X = x * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP + 0.5F
                                prin.PrintXY.Y = y * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * cb + gintPrnYP + 1 + gintPrnMY
                                prin.subPrnStar(G, strStar)
                                Select Case xz
                                    Case 1
                                        If prin.gintSenflg = 1 Then
                                            prin.subSenPRN(PPEV, prin.gintzahyoY + 2, intPelFLP, 4, intPelP, 3, gintPrnCC)
                                        Else
                                            ' The room lookup uses the same first-match rule as
                                            ' the teacher lookup above.
                                            For i = 1 To Sentaku(intPelFLP).intCRLTMAX
                                                If Sentaku(intPelFLP).CRLT(i).intC = gintPrnCC And Mid(Sentaku(intPelFLP).CRLT(i).jFlg, intPelP, 1) = "○" Then
                                                    prin.prnRColorSet(G, Sentaku(intPelFLP).CRLT(i).intR)
                                                    Select Case prin.gintprnRYAKU
                                                        Case 0
                                                            G.DrawString((prin.fstrMoji(Room(Sentaku(intPelFLP).CRLT(i).intR).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                        Case 1
                                                            G.DrawString((prin.fstrMoji(Room(Sentaku(intPelFLP).CRLT(i).intR).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                        Case 2
                                                            G.DrawString((prin.fstrMoji(Room(Sentaku(intPelFLP).CRLT(i).intR).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Case Else
                                        prin.prnRColorSet(G, JUGYO(intPelFLP).CRLT.intR)
                                        Select Case prin.gintprnRYAKU
                                            Case 0
                                                G.DrawString((prin.fstrMoji(Room(JUGYO(intPelFLP).CRLT.intR).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 1
                                                G.DrawString((prin.fstrMoji(Room(JUGYO(intPelFLP).CRLT.intR).strName1, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 2
                                                G.DrawString((prin.fstrMoji(Room(JUGYO(intPelFLP).CRLT.intR).strName2, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                End Select
                            End If
                            If prin.gintCPflg(3) = cb Then
                                prin.PrintXY.X = x * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP + 0.5F
                                prin.PrintXY.Y = y * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * cb + gintPrnYP + 1 + gintPrnMY
                                prin.subPrnStar(G, strStar)
                                ' The name slot has no subSenPRN branch. Selection entries print
                                ' the JName that belongs to the matched CRLT index.
                                If xz = 1 Then
                                    For i = 1 To Sentaku(intPelFLP).intCRLTMAX
                                        If Sentaku(intPelFLP).CRLT(i).intC = gintPrnCC And Mid(Sentaku(intPelFLP).CRLT(i).jFlg, intPelP, 1) = "○" Then
                                            prin.prnJColorSet(G, Sentaku(intPelFLP).CRLT(i).intC, Sentaku(intPelFLP).CRLT(i).intR, Sentaku(intPelFLP).CRLT(i).intL, Sentaku(intPelFLP).CRLT(i).intT)
                                            G.DrawString((prin.fstrMoji(Sentaku(intPelFLP).JName(i), prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' JUGYO names are coloured from all four CRLT fields together.
                                    prin.prnJColorSet(G, JUGYO(intPelFLP).CRLT.intC, JUGYO(intPelFLP).CRLT.intR, JUGYO(intPelFLP).CRLT.intL, JUGYO(intPelFLP).CRLT.intT)
                                    G.DrawString((prin.fstrMoji(JUGYO(intPelFLP).strName, prin.gintLetters, 1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End If
                            End If
                        Next
                    End If
                Next
            Next

            ' Diagonal strokes are drawn only when gintPrintNaname is 0. They cover gintPrnDmax by
            ' gintPrnHmax cells, which can differ from gintDay by gintHour.
            If prin.gintPrintNaname = 0 Then
                For x = 1 To prin.gintPrnDmax
                    For y = 1 To prin.gintPrnHmax
                        s = (x - 1) * 8 + y
                        o = x
                        j = y
                        ' Cells whose iNM is 0 or above 89 get a stroke.
                        If Class_Renamed(gintPrnCC).iOPT.iNM(o, j) > 89 Or Class_Renamed(gintPrnCC).iOPT.iNM(o, j) = 0 Or s = 0 Then
                            ' The stroke runs from a cell's top-left corner to its bottom-right
                            ' corner. With a 50-wide cell, x = 2 and gintPrnXP = 0, it runs from
                            ' 100 to 150.
                            x1 = (prin.gintzahyoX * prin.gintLetters + 2) * x + gintPrnXP
                            x2 = (x + 1) * (prin.gintzahyoX * prin.gintLetters + 2) + gintPrnXP
                            y1 = gintPrnYP + prin.gintzahyoY + y * (prin.gintzahyoY * intWorkC + 2)
                            y2 = gintPrnYP + prin.gintzahyoY + (y + 1) * (prin.gintzahyoY * intWorkC + 2)
                            G.DrawLine(prin.PPen, x1, y1, x2, y2)
                        End If
                    Next
                Next
            End If
            ' Called a second time for the gintPrnDmax by gintPrnHmax area with the same cell
            ' size.
            prin.senDraw2(PPEV, gintPrnXP, gintPrnYP + prin.gintzahyoY, prin.gintPrnDmax, prin.gintPrnHmax, prin.gintzahyoX * prin.gintLetters + 2, prin.gintzahyoY * intWorkC + 2)
            ' The grid font size is saved so the header-sized totals and comment lines can be
            ' undone at the end of the pass.
            prin.gBakFontSize = prin.PFont.Size
            prin.PBrush = Brushes.Black
            prin.PFont = New Font(prin.PFont.FontFamily, prin.gHEADFontSize, prin.PFont.Style)
            prin.PrintXY.X = gintPrnXP + prin.gintzahyoX
            ' The totals row sits one cell height below the last period row.
            prin.PrintXY.Y = (prin.gintPrnHmax + 1) * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY + gintPrnYP + 1

            If prin.gintNNoPage = 0 Then
                G.DrawString("合計", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
            prin.PrintXY.X = gintPrnXP + prin.gintzahyoX * 4
            prin.PrintXY.Y = (prin.gintPrnHmax + 1) * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY + gintPrnYP + 1

            If prin.gintNNoPage = 0 Then
                ' gintPrnMX holds the count built in the cell loop.
                G.DrawString((gintPrnMX & " 時間"), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            Else
                G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
            '**************************************************************************
            '
            '               ここからは「生徒別」なら各生徒のコメント
            '               「クラス別」なら１ページに１個の全体コメント
            '               「データ2」を追加して対応
            '               処理順序はまず、生徒別から
            '
            '**************************************************************************
            If (prin.gintKobetu = 1 And prin.gintCMTFlg = 1) OrElse _
                (prin.gintKobetu = 0 And prin.gintCMTFlg = 1 AndAlso _
                (((intPage <> prin.WKintPrnOptClass(0).iNum) AndAlso (prin.gintPageSizeFlg = 1 AndAlso intPage Mod prin.gintPrintNPP = 0)) OrElse _
                (intPage = prin.WKintPrnOptClass(0).iNum))) Then
                ' This block runs on every grid in per-student mode with comments on. In class
                ' mode it runs on the last class, or, when page-size mode is 1, on every
                ' gintPrintNPP-th class.
                prin.PrintXY.X = gintPrnXP + prin.gintzahyoX
                prin.PrintXY.Y = (prin.gintPrnHmax + 1) * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * 2 + gintPrnYP + 1
                If prin.gintKobetu = 0 And prin.gintCMTFlg = 1 Then
                    ' In class mode the comment is aligned from kaishiSNG's width. It moves one
                    ' unit lower when more than one grid shares a page.
                    prin.PrintXY.X = prin.kaishiSNG.Width + prin.gintzahyoX
                    If prin.gintPrintNPP > 1 Then
                        prin.PrintXY.Y = (prin.gintPrnHmax + 1) * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * 3 + gintPrnYP + 1
                    Else
                        prin.PrintXY.Y = (prin.gintPrnHmax + 1) * (prin.gintzahyoY * intWorkC + 2) + prin.gintzahyoY * 2 + gintPrnYP + 1
                    End If
                End If
                prin.PBrush = Brushes.Black
                G.DrawString(prin.gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
            End If
            ' 2019
            ' 備考欄について

            If prin.gintPageSizeFlg2 <= 0 Then
                G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If

            ' The grid font size is restored and the hour total cleared, so the next class starts
            ' its count from zero.
            prin.PFont = New Font(prin.PFont.FontFamily, (prin.gBakFontSize), prin.PFont.Style)
            gintPrnMX = 0

        Next intPage
        ' sEndDOC runs once, after the class loop.
        prin.sEndDOC(PPEV)
        If prin.gintPrinter Then
            MsgBox("印刷が終了しました", , "印刷終了")
        End If
        Exit Sub

' Any runtime error jumps here. The shared printErr text is shown with Retry and Cancel buttons.
prnErr:
prnErr2:
        Select Case MsgBox(prin.printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo prnErr3
            Case MsgBoxResult.Retry
                ' Resume re-executes the statement that failed. If the cause persists, the same
                ' prompt appears again.
                Resume
        End Select
        Exit Sub
prnErr3:
        If prin.gintPrinter Then
        End If
        ' Cancel ends the handler with the error cleared, leaving the remaining classes unprinted.
        Err.Clear()
    End Sub


End Module
