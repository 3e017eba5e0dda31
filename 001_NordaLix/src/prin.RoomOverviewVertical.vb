' Draws the room schedule printout: one column per selected room and, down the page, day blocks of
' hour cells, each cell holding up to four stacked rows chosen by gintRPflg (lesson or selection
' name, teacher, item name, class). The routine sizes the font, works out how many days and room
' columns fit on a page, then walks day blocks and rooms. Whenever a new page starts it calls
' NewPage, prnInit, subHutoRom and prnRomKekaRanTM. Cell data comes from InRoom/InRoom2 per day
' and hour, resolved through JUGYO for fixed entries or Sentaku for selected ones. PFont, PBrush,
' PrintXY and the gint* settings are module state shared with the other print routines.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin

    '印刷タイプ（選択されたものが順番にならんでいるもの

    '印刷時の文字サイズ
    '印刷時の座標
    'プリントの時１ページに何日分を印刷するか、その時の１ページの列数、プリント中か

    Public Sub prnRomKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim aa As Integer, ii As Integer, PP As Integer, IROOM As Integer, oLEs As Integer, oLTs As Integer, R2 As Integer
        Dim wstr As String, PNum As Integer, oPn As Integer, oLEN As Integer
        Dim KStr As String, JNum As Integer, KNum As Integer
        Dim WShoriTBL As Integer
        Dim graphic As Graphics = PPEV.Graphics

        ' Every runtime error jumps to prnErr, where Retry re-runs the failing statement through
        ' Resume and Cancel clears the error and leaves the routine.
        On Error GoTo prnErr

        Dim DefFont As Single
        ' The starting size is kept so that the early exit after a failed prnInit can rebuild
        ' PFont at its original size rather than the scaled one.
        DefFont = PFont.Size '初期のフォントサイズを添え時

        gintPrintPage = 1 'print
        'プリントのセルの列数を求める

        'まずコマ数の決定
        Dim TYPEX As Integer 'コママ数
        ' TYPEX counts how many of the four print items are switched on, which is the number of
        ' text rows stacked inside each hour cell; for example flags 1,2,0,3 give TYPEX = 3.
        TYPEX = 0
        For aa = 1 To 4
            If gintRPflg(aa) > 0 Then TYPEX = TYPEX + 1  '１：はい、０：いいえ)
        Next
        Dim IRmax As Integer
        ' Element 0 of WKintPrnOptRoom holds the count of rooms to print, and elements 1 to that
        ' count hold the room indexes.
        IRmax = WKintPrnOptRoom(0).iNum
        ' With the page-size or width flag set, prnITIRANSizeT fits the cell size to the room
        ' count and row count; otherwise the configured font size is used unchanged.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then '幅を標準から所定の長さに合わせる（１：セルサイズ変更、）（0：標準、２：標準）
            prnITIRANSizeT(IRmax, TYPEX, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If


        '用紙サイズの決定
        If prnInit(PPEV) <> 0 Then '＝１なら処理中、ー２のときプリンタが利用可能でない、その他の時－３（0：OK、-1：キャンセル、-2：、-3：エラー
            '０以外ならOUT

            PFont = New Font(PFont.FontFamily, DefFont, PFont.Style)

            ' On exit PFont has been restored to DefFont, so a later print call starts from the
            ' unscaled size.
            Exit Sub
        End If

        ' The print font is the chosen cell font size times PMRacio, and every later reset
        ' rebuilds it from these same two values.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        '1ページに印刷する日数
        'その日数をページサイズに合わせる
        gintPageYobiSu = Int((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * TYPEX - gintzahyoY * 2) / (gintzahyoY * TYPEX + 2) / gintHour)
        ' The result is clamped to at least one day and at most gintDay, so the day loop below
        ' always advances and never plans past the last day.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay
        '１ページに印刷すべき列数'各列の間隔は、１セルの幅＊１０＋１
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then '１ページに印刷する数（大きく）
            ' A column is zahyoX * gintLetters + 2 wide, and the final -1 keeps column 0 for the
            ' row header. For example, width 827, no side offset, zahyoX 8 and 4 letters give
            ' Int(802/34) - 1 = 22 room columns.
            gintPageClsSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1
        Else  '1ページに印刷する数（標準）
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1)
        End If
        ' At least one room column per page, otherwise no room would ever be placed before forcing
        ' a new page.
        If gintPageClsSu = 0 Then gintPageClsSu = 1
        '印刷開始
        Dim bk As Integer, g1 As Integer, vn As Integer
        ' g1 becomes 1 after each day block so that the first room of the next block starts a
        ' fresh page; bk marks that the first page header has already been drawn.
        g1 = 0
        bk = 0
        ' Each outer step covers one block of gintPageYobiSu days for all rooms, so rooms beyond
        ' the column limit spill onto extra pages within the same day block.
        For PP = 1 To gintDay Step gintPageYobiSu
            'ヘッダー部分を出力
            oPn = 0
            For IROOM = 1 To WKintPrnOptRoom(0).iNum '設備の印刷（利用者別の時は利用者数）
                PBrush = Brushes.Black
                oLEs = WKintPrnOptRoom(IROOM).iNum
                ' oPn is the column number on the current page, counted from 1 because column 0 is
                ' the header.
                oPn = oPn + 1
                If bk = 1 Then '２ページ目以降の印刷の時
                    ' A new page is needed when the column count is exceeded or when a new day
                    ' block begins; the room that triggered it becomes column 1 on that page.
                    If gintPageClsSu < oPn Or g1 = 1 Then '1列に収まりきらないとき
                        NewP = NewPage(PPEV, graphic)

                        '印刷ボタンまたはメニューの印刷からの時、すべて印刷だったら最初のページに戻る
                        If NewP = False AndAlso gintPrinter = True AndAlso gintPrintRange = PrintRange.SomePages Then
                            ' When only a page range is being printed, drawing stops at the
                            ' comment and end-of-document step once the page counter passes the
                            ' last requested page.
                            If gintPrintPage > gintPrintToPage Then GoTo prnOwari
                        ElseIf NewP = False AndAlso gintPrinter = False Then
                            ' When not printing to a printer, a false NewPage ends the routine: at
                            ' the last page it goes through the closing step, otherwise it returns
                            ' without it.
                            If gintPrintPage = gintMAXPage Then GoTo prnOwari
                            Exit Sub
                        End If
                        ' Page setup is redone and the font rebuilt for the new page; the prnInit
                        ' result is stored but not checked here.
                        WShoriTBL = prnInit(PPEV)
                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

                        PrintXY.X = 0
                        PrintXY.Y = 0

                        g1 = 0
                        oPn = 1
                        ' Each new page redraws the room's extra information and the row header
                        ' for the current day block PP, while the first page uses day 1.
                        Call subHutoRom(IROOM) '附属情報
                        Call prnRomKekaRanTM(PPEV, PP)
                    End If
                Else '1ページ目
                    bk = 1
                    Call subHutoRom(IROOM) '附属情報
                    Call prnRomKekaRanTM(PPEV, 1)
                End If

                ' X of the room column is its index times the column width plus 1, so column oPn =
                ' 2 with width 34 starts at 69 before the kaishiSNG offset.
                PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1
                Call prnRColorSet(graphic, oLEs)

                DefFont = PFont.Size '現在のフォントサイズを記憶

                ' gintprnRYAKUM picks which of the room's three name fields is printed.
                Select Case gintprnRYAKUM
                    Case 0
                        wstr = Trim(Room(oLEs).strName)
                    Case 1
                        wstr = Trim(Room(oLEs).strName1)
                    Case 2
                        wstr = Trim(Room(oLEs).strName2)
                End Select

                ' A name longer than the cell shrinks the font in proportion; for example DefFont
                ' 10, 4 letters and a 6-character name give size 10 * 4 / 6 ≈ 6.67.
                If gintLetters < Len(wstr) Then '表示文字数が表示しようとしている文字より短いとき、
                    '表示できる文字数をサイズを調整したフォントを作る=他のセルより大きくならない
                    PFont = New Font(PFont.FontFamily, DefFont * gintLetters / Len(wstr), PFont.Style)
                End If

                ' The room name goes on header row 3 when more than two items are printed and on
                ' row 2 otherwise.
                If TYPEX > 2 Then
                    PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                End If

                PrintXY = PrintXY + kaishiSNG
                graphic.DrawString(wstr, PFont, PBrush, PrintXY.x, PrintXY.y)
                '※名称
                PFont = New Font(PFont.FontFamily, DefFont, PFont.Style)

                If TYPEX > 1 Then
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1
                    ' With Option Strict Off, True converts to -1, so 3 - (TYPEX > 2) is 4 when
                    ' TYPEX exceeds 2 and 3 otherwise. This puts strZoku3 one row below the room
                    ' name. Just before this line PFont was rebuilt at DefFont, so the size
                    ' correction term is zero.
                    PrintXY.Y = gintzahyoY * (3 - (TYPEX > 2)) + 2 - (PFont.Size - DefFont) * 1 'フォントサイズの増減分を考慮する
                    If gintLetters < Len(Trim(Room(oLEs).strZoku3)) Then '表示文字数が表示しようとしている文字より短いとき、
                        '表示できる文字数をサイズを調整したフォントを作る=他のセルより大きくならない
                        PFont = New Font(PFont.FontFamily, DefFont * gintLetters / Len(Trim(Room(oLEs).strZoku3)), PFont.Style)
                    End If
                    PrintXY = PrintXY + kaishiSNG
                    graphic.DrawString(Trim(Room(oLEs).strZoku3), PFont, PBrush, PrintXY.x, PrintXY.y)

                End If
                PFont = New Font(PFont.FontFamily, DefFont, PFont.Style)

                PBrush = Brushes.Black
                '１設備の印刷（日別）
                ii = 0
                ' ii numbers the days within the current page from 1, and each later Y position is
                ' offset by (ii - 1) whole days of hour blocks.
                For aa = PP To PP + gintPageYobiSu - 1
                    oLEN = aa

                    ' The last day block can be shorter than gintPageYobiSu, so days past gintDay
                    ' are not drawn.
                    If oLEN > gintDay Then ':0のときはOUT
                        Exit For
                    End If

                    ii = ii + 1
                    '1日の表示
                    For PNum = 1 To gintHour '１日の印刷
                        ' An HOPT value above 29 marks the slot as a selected entry looked up in
                        ' Sentaku; otherwise it is a fixed entry looked up in JUGYO.
                        If InRoom2(oLEs).DDHH(oLEN, PNum).intHOPT(1) > 29 Then
                            R2 = 1
                        Else
                            R2 = 0
                        End If
                        JNum = InRoom(oLEs).DDHH(oLEN, PNum).intNum(1)
                        KNum = InRoom(oLEs).DDHH(oLEN, PNum).intKnum(1)

                        '区分表示（行先表示）
                        KStr = fstrKakuStar(InRoom2(oLEs).DDHH(oLEN, PNum).intHOPT(1))

                        '１行目
                        ' Font style is set per cell here and must be restored after the four
                        ' rows.
                        Call prin2.FontBI(sItteModosiTZN(R2 + 1, JNum, 0, oLEN, PNum))
                        ' oLTs is the row position inside the cell. Each item k is drawn when
                        ' gintRPflg(k) equals the row, so a flag value both enables an item and
                        ' chooses its row.
                        For oLTs = 1 To 4
                            '行先の表示
                            If gintRPflg(1) = oLTs Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1
                                ' Cell row Y is the days already drawn, plus PNum hour blocks,
                                ' plus one header row, plus oLTs rows. For example zahyoY 12,
                                ' TYPEX 3, 6 hours, ii 2, PNum 1 and oLTs 2 give 228 + 38 + 12 +
                                ' 24 + 1 = 303.
                                PrintXY.Y = (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY + gintzahyoY * oLTs + 1
                                PrintXY = PrintXY + kaishiSNG
                                Call subPrnStar(graphic, KStr)

                                If R2 = 1 And gintSenflg = 1 Then '選択済み　And セン印刷を選択
                                    ' When selected entries are printed in the sen style,
                                    ' subSenPRN draws the item instead of the plain name; the
                                    ' fourth argument differs per item (2 here, 1 for teacher, 3
                                    ' for class).
                                    Call subSenPRN(PPEV, gintzahyoY + 2, JNum, 2, KNum, 4, oLEs)
                                ElseIf R2 = 1 Then '選択済み
                                    Call prnSColorSet(graphic, JNum)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graphic.DrawString(fstrMoji(Sentaku(JNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 1
                                            graphic.DrawString(fstrMoji(Sentaku(JNum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 2
                                            graphic.DrawString(fstrMoji(Sentaku(JNum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                    End Select
                                Else '固定
                                    Call prnLColorSet(graphic, JUGYO(JNum).CRLT.intL)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            graphic.DrawString(fstrMoji(Lesson(JUGYO(JNum).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 1
                                            graphic.DrawString(fstrMoji(Lesson(JUGYO(JNum).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 2
                                            graphic.DrawString(fstrMoji(Lesson(JUGYO(JNum).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                    End Select
                                End If
                            End If

                            If gintRPflg(2) = oLTs Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1

                                PrintXY.Y = (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY + gintzahyoY * oLTs + 1

                                PrintXY = PrintXY + kaishiSNG
                                Call subPrnStar(graphic, KStr)


                                If R2 = 1 And gintSenflg = 1 Then '選択済み　And セン印刷を選択
                                    Call subSenPRN(PPEV, gintzahyoY + 2, JNum, 1, KNum, 4, oLEs)
                                ElseIf R2 = 1 Then '選択済み

                                    ' For selected entries only the first CRLT row that belongs to
                                    ' this room and has "○" at position KNum of jFlg is printed.
                                    ' If none matches, the row stays empty.
                                    For vn = 1 To Sentaku(JNum).intCRLTMAX
                                        If Sentaku(JNum).CRLT(vn).intR = oLEs And Mid(Sentaku(JNum).CRLT(vn).jFlg, KNum, 1) = "○" Then
                                            Call prnTColorSet(graphic, Sentaku(JNum).CRLT(vn).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    graphic.DrawString(fstrMoji(Teach(Sentaku(JNum).CRLT(vn).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                                Case 1
                                                    graphic.DrawString(fstrMoji(Teach(Sentaku(JNum).CRLT(vn).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                                Case 2
                                                    graphic.DrawString(fstrMoji(Teach(Sentaku(JNum).CRLT(vn).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else '固定
                                    Call prnTColorSet(graphic, JUGYO(JNum).CRLT.intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graphic.DrawString(fstrMoji(Teach(JUGYO(JNum).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 1
                                            graphic.DrawString(fstrMoji(Teach(JUGYO(JNum).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 2
                                            graphic.DrawString(fstrMoji(Teach(JUGYO(JNum).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                    End Select
                                End If
                            End If


                            If gintRPflg(4) = oLTs Then

                                PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1

                                PrintXY.Y = (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY + gintzahyoY * oLTs + 1

                                PrintXY = PrintXY + kaishiSNG
                                Call subPrnStar(graphic, KStr)

                                If R2 = 1 And gintSenflg = 1 Then '選択済み　And セン印刷を選択
                                    Call subSenPRN(PPEV, gintzahyoY + 2, JNum, 3, KNum, 4, oLEs)
                                ElseIf R2 = 1 Then '選択済み
                                    For vn = 1 To Sentaku(JNum).intCRLTMAX
                                        If Sentaku(JNum).CRLT(vn).intR = oLEs And Mid(Sentaku(JNum).CRLT(vn).jFlg, KNum, 1) = "○" Then
                                            Call prnCColorSet(graphic, Sentaku(JNum).CRLT(vn).intC)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    graphic.DrawString(fstrMoji(Class_Renamed(Sentaku(JNum).CRLT(vn).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                                Case 1
                                                    graphic.DrawString(fstrMoji(Class_Renamed(Sentaku(JNum).CRLT(vn).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                                Case 2
                                                    graphic.DrawString(fstrMoji(Class_Renamed(Sentaku(JNum).CRLT(vn).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                            End Select
                                            Exit For
                                        End If
                                    Next

                                Else '固定
                                    Call prnCColorSet(graphic, JUGYO(JNum).CRLT.intC)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            graphic.DrawString(fstrMoji(Class_Renamed(JUGYO(JNum).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 1
                                            graphic.DrawString(fstrMoji(Class_Renamed(JUGYO(JNum).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                        Case 2
                                            graphic.DrawString(fstrMoji(Class_Renamed(JUGYO(JNum).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                    End Select
                                End If
                            End If


                            ' The brush is reset to black before the item-name row so that the
                            ' colour set for the class row does not carry over.
                            PBrush = Brushes.Black

                            If gintRPflg(3) = oLTs Then

                                PrintXY.X = (gintzahyoX * gintLetters + 2) * oPn + 1

                                PrintXY.Y = (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY + gintzahyoY * oLTs + 1

                                PrintXY = PrintXY + kaishiSNG
                                Call subPrnStar(graphic, KStr)

                                ' The item-name row has no sen-style branch: selected slots always
                                ' print the matching JName text.
                                If R2 = 1 Then '選択済み
                                    For vn = 1 To Sentaku(JNum).intCRLTMAX
                                        If Sentaku(JNum).CRLT(vn).intR = oLEs And Mid(Sentaku(JNum).CRLT(vn).jFlg, KNum, 1) = "○" Then
                                            Call prnJColorSet(graphic, Sentaku(JNum).CRLT(vn).intC, Sentaku(JNum).CRLT(vn).intR, Sentaku(JNum).CRLT(vn).intL, Sentaku(JNum).CRLT(vn).intT)
                                            graphic.DrawString(fstrMoji(Sentaku(JNum).JName(vn), gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                            Exit For
                                        End If
                                    Next
                                Else '固定
                                    Call prnJColorSet(graphic, JUGYO(JNum).CRLT.intC, JUGYO(JNum).CRLT.intR, JUGYO(JNum).CRLT.intL, JUGYO(JNum).CRLT.intT)
                                    graphic.DrawString(fstrMoji(JUGYO(JNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.x, PrintXY.y)
                                End If
                            End If
                        Next
                        ' The cell's font is replaced to drop the per-cell style, and the old Font
                        ' is disposed after the new one is built from its family and size.
                        Dim oldCellFont As Font = PFont
                        ' The style is built from the bold and italic settings as FontStyle bits:
                        ' Abs(1 And bold) gives 1 for a true (-1) setting and Abs(2 And italic)
                        ' gives 2, so both on yields 3, Bold Or Italic.
                        PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic), FontStyle))
                        oldCellFont.Dispose()

                        '２重枠の印刷
                        If gintPrintNaname = 0 Then '斜め線を表示するならば
                            ' The diagonal is drawn for a cell whose iNM value is 0 or at least
                            ' 90, and only when gintPrintNaname is 0.
                            If Room(oLEs).iOPT.iNM(oLEN, PNum) = 0 Or Room(oLEs).iOPT.iNM(oLEN, PNum) >= 90 Then
                                ' The line runs from the cell's top-left corner to the next
                                ' column's X at the next hour block, crossing the whole cell.
                                graphic.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * oPn + kaishiSNG.Width, (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (oPn + 1) + kaishiSNG.Width, (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * (PNum + 1) + gintzahyoY * 2 + kaishiSNG.Height)

                            End If
                        End If
                    Next
                Next
            Next
            ' Setting g1 after all rooms of a day block forces the next block's first room onto a
            ' new page.
            g1 = 1
        Next
prnOwari:
        ' The comment text is printed only when the comment flag is on and gintKobetu is 0. After
        ' a normal finish PNum is gintHour + 1, so the Y lands just below the last hour block of
        ' the last day drawn.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            graphic.DrawString("", PFont, Brushes.Black, PrintXY.x, PrintXY.y)
            PrintXY.Y = (ii - 1) * (gintzahyoY * TYPEX + 2) * gintHour + (gintzahyoY * TYPEX + 2) * PNum + gintzahyoY + gintzahyoY + 1 + kaishiSNG.Height
            PrintXY.X = kaishiSNG.Width
            graphic.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.x, PrintXY.y)
        End If

        '２重線の印刷（Printerの時は、印刷終了メッセージ）

        Call sEndDOC(PPEV)
        ' The brush is left black so that later print routines start from the default colour.
        PBrush = Brushes.Black
        ' The finish message appears only when printing to a printer, not for preview.
        If gintPrinter Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub

prnErr:
        ' The retry or cancel choice repeats until the failing statement succeeds or the user
        ' cancels.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo printERRORD
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub
printERRORD:
        ' Cancelling clears Err so that the failure does not reach the caller.
        Err.Clear()
    End Sub 'プリント実行主ルーチン（横表示４０＜）

End Module
