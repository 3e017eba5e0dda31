' Prints a room-by-room timetable from inside a PrintPageEventArgs handler. Each room is a row
' block of Jsu text lines, and each column group is one day split into gintHour cells. The routine
' first works out how many days fit across a page and how many rooms fit down it. It then walks
' day groups and rooms, starting a new page through NewPage, prnInit and prnRomKekaRanM whenever
' the room rows fill up or a new day group begins. Per cell it prints up to four items chosen by
' gintRPflg, then an optional comment line and sEndDOC; font, brush and position are module-wide
' fields shared with those helpers.
Imports System.Drawing.Printing


Partial Module prin
    '***************************
    '   斜線関連
    '   印刷範囲関連
    '   略称、連番　関連
    '   字数　関連
    '   エラー号室

    '   結果格納室

    '   個別印刷用結果格納
    '   字数関連
    '   座標関連　タイル関連
    '   枠数関連
    '   予備
    '   縦枠数
    '   1P当たり印刷項目
    '   レイシオ関連
    '   開始座標
    '   印刷フォント

    Public Sub prnRomKekaRan(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        '   印刷パータン
        '   勤務個人＝１　　、　勤務クラス＝２　、　クラス授業＝３
        ' ## 印刷クラス
        Dim i, ii, s, vx, v, b, yy As Integer
        ' syo becomes 1 after a whole day group has been printed, so the first room of the next
        ' group forces a page break even if rows remain.
        Dim G, syo, gg As Integer
        Dim xopt As String
        Dim act As Integer
        ' renban stays 0 only for the very first room, which draws its header on the page the
        ' handler was entered with instead of going through NewPage.
        Dim H3, renban As Integer
        Dim byou, Jsu As Integer
        Dim jNo, kNo As Integer

        Dim PDEV As Graphics
        PDEV = PPEV.Graphics
        Dim intDefZ As Single
        Dim strName As String       ' kobetu 20180107     個別印刷用拡張

        ' エラートラップ
        On Error GoTo PrnErr

        ' Keeps the font size on entry so it can be put back if prnInit fails.
        intDefZ = PFont.Size

        ' The page counter restarts at 1 on every call; NewPage and the page-range checks below
        ' compare against it.
        gintPrintPage = 1

        ' Counts how many of the four print items are enabled. A VB comparison yields -1 for True,
        ' so subtracting it adds one: flags 1, 0, 2, 3 give Jsu = 3 lines per room block.
        Jsu = 0 '   総行数取得
        For H3 = 1 To 4
            Jsu = Jsu - (gintRPflg(H3) > 0)
        Next '

        ' i holds the room count here only to size the layout; it is reused as the row slot inside
        ' the loops.
        i = WKintPrnOptRoom(0).iNum
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call PrnItiranSize(i, Jsu, PPEV)
        Else
            gintIFontSize = gintRFontSize   'デフォルトフォントサイズセット
        End If
        ' A nonzero prnInit result abandons the page after restoring the entry font size.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, intDefZ, PFont.Style)
            Exit Sub
        End If

        ' The working font is the item font size scaled by PMRacio; all later size restores go
        ' back to this scaled value via intDefZ.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            With PPEV.PageBounds  'プリント矩形
                ' As on the other branch, Int truncates: a quotient of 2.6 gives 2 day columns.
                gintPageYobiSu = Int((.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour)

            End With
        Else
            With PPEV.PageBounds    'プリント
                ' Days per page = usable width less the room-name column, divided by one cell
                ' width plus 2, divided by the hours per day. Example: width 800, margin 20,
                ' zahyoX 10, 4 letters, 6 hours gives (800-40-40)/42/6 = 2.86, so 2 days.
                gintPageYobiSu = Int((.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour)
            End With
        End If
        ' Only an exact 0 is raised to 1, so a page too narrow for a whole day still prints one
        ' day per column group.
        If gintPageYobiSu = 0 Then

            gintPageYobiSu = 1
        End If

        '   枠数=用紙サイズ/枠サイズを取得
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            With PPEV.PageBounds  'プリント矩形
                ' Int floors to whole rows. The final -1 allows for room rows starting at
                ' index 1, which leaves one row height above the first room.
                gintPageClsSu = Int((.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Jsu + 2)) - 1
            End With
        Else
            With PPEV.PageBounds 'プリント矩形
                ' Example: height 1100, top margin 20, zahyoY 10, Jsu 3 gives
                ' Int((1100-40-30-1)/32) - 1 = 32 - 1 = 31 rooms per page.
                gintPageClsSu = Int((.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Jsu + 2)) - 1
            End With
        End If

        ' As with days, only 0 is lifted to 1 so at least one room row is placed per page.
        If gintPageClsSu = 0 Then
            gintPageClsSu = 1
        End If

        '   枠数定義
        syo = 0
        renban = 0
        ' G is the first day of each column group, so every group of gintPageYobiSu days gets its
        ' own run of pages listing all rooms again.
        For G = 1 To gintDay Step gintPageYobiSu
            PBrush = Brushes.Black
            i = 0
            ' Entry 0 of WKintPrnOptRoom holds the count; entries 1..count hold the room indexes
            ' in print order.
            For ii = 1 To WKintPrnOptRoom(0).iNum
                s = WKintPrnOptRoom(ii).iNum
                i = i + 1
                '   クラスが始まっていれば改行処理へ
                If renban = 1 Then
                    '   枠数が一杯なら改行処理へ
                    If gintPageClsSu < i Or syo = 1 Then
                        '   ページ変わりのたびに改行処理
                        NewP = NewPage(PPEV, PDEV)
                        ' When NewPage returns False, a printer job limited to a page range jumps
                        ' to the ending once the page counter passes gintPrintToPage.
                        If Not NewP AndAlso gintPrinter AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                            '   プリントページ指定
                            If gintPrintPage > gintPrintToPage Then GoTo TINord
                        ElseIf Not NewP AndAlso Not gintPrinter Then
                            ' In preview, a False from NewPage ends this call, jumping to the
                            ' ending only when the counter has reached gintMAXPage.
                            If gintPrintPage = gintMAXPage Then GoTo TINord 'MARK 20170830   
                            Exit Sub
                        End If
                        Dim y As Integer
                        ' The page is re-initialised and the scaled font rebuilt because the
                        ' previous room may have left a shrunken font behind.
                        y = prnInit(PPEV)
                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

                        PrintXY.X = 0
                        PrintXY.Y = 0   'cm単位→ポイント（１インチ）

                        syo = 0
                        ' The current room becomes row slot 1 on the fresh page.
                        i = 1
                        Call subHutoRom(ii)
                        ' The header gets G, the first day of the current group, so its day
                        ' columns match the cells printed below; the first-page call passes 1,
                        ' which equals G then.
                        Call prnRomKekaRanM(PPEV, G, WKintPrnOptRoom(0).iNum)
                    End If
                Else

                    renban = 1
                    Call subHutoRom(ii) 'RYAK

                    Call prnRomKekaRanM(PPEV, 1, WKintPrnOptRoom(0).iNum)
                End If
                ' X = 1 puts the room name in the leftmost column, left of the first hour cell at
                ' b = 1.
                PrintXY.X = 1   'cm単位→ポイント（１インチ）
                '   クラスカラー設定
                Call prnRColorSet(PDEV, s)
                ' intDefZ now records the page font size so the name shrink below can be measured
                ' against it and undone.
                intDefZ = PFont.Size
                ' strName keeps its earlier value if gintprnRYAKUM is outside 0 to 2.
                Select Case gintprnRYAKUM '略称　名称　略称＋名称の選択


                    Case 0
                        strName = Trim(Room(s).strName)
                    Case 1
                        strName = Trim(Room(s).strName1)
                    Case 2
                        strName = Trim(Room(s).strName2)
                End Select
                ' Names longer than gintLetters shrink the font proportionally: size 9, 4 letters,
                ' a 6-character name gives 9*4/6 = 6.
                If gintLetters < Len(strName) Then
                    PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strName), PFont.Style)

                End If

                ' The name sits on the block's first text line; subtracting the size change pushes
                ' a shrunken name down, so 9 to 6 moves it 3 units lower.
                PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY * 2 + 1 - (PFont.Size - intDefZ) * 1
                PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                PDEV.DrawString(strName, PFont, PBrush, PrintXY.X, PrintXY.Y)

                ' The second line under the room name only exists when the block has at least two
                ' lines.
                If Jsu > 1 Then
                    ' Restoring the font first makes the size correction on the next Y term zero.
                    PFont = New Font(PFont.FontFamily, intDefZ, PFont.Style)
                    PrintXY.X = 1
                    '枠内三行目Y座標
                    PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY * 3 + 1 - (PFont.Size - intDefZ) * 1
                    PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                    ' The attribute text is shrunk the same way as the name if it exceeds
                    ' gintLetters characters.
                    If gintLetters < Len(Trim(Room(s).strZoku3)) Then
                        PFont = New Font(PFont.FontFamily, intDefZ * gintLetters / Len(Trim(Room(s).strZoku3)), PFont.Style)
                    End If
                    PDEV.DrawString(Trim(Room(s).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                ' Font and brush are reset so the cell loop starts from the page font and black.
                PFont = New Font(PFont.FontFamily, intDefZ, PFont.Style)
                PBrush = Brushes.Black

                vx = 0

                ' vx counts day columns on this page from 1; the loop stops early at gintDay, so
                ' the last group may hold fewer days than gintPageYobiSu.
                For v = G To G + gintPageYobiSu - 1
                    gg = v

                    If gg > gintDay Then

                        Exit For

                    End If

                    vx = vx + 1

                    For b = 1 To gintHour
                        yy = (gg - 1) * 8 + b
                        ' An option code above 29 marks the cell as coming from the selection
                        ' table Sentaku; otherwise jNo indexes JUGYO.
                        If InRoom2(s).DDHH(gg, b).intHOPT(1) > 29 Then
                            '   セッティングＯＰＴの時
                            act = 1
                        Else
                            act = 0
                        End If

                        ' jNo picks the selection or lesson entry and kNo the character position
                        ' checked in each CRLT jFlg.
                        jNo = InRoom(s).DDHH(gg, b).intNum(1)
                        kNo = InRoom(s).DDHH(gg, b).intKnum(1)
                        xopt = fstrKakuStar(InRoom2(s).DDHH(gg, b).intHOPT(1))


                        '   ２０１９．４．３斜線なしパターン
                        prin2.FontBI(ItteModosi.sItteModosiTZN(act + 1, jNo, 0, gg, b))       '    基本フォントの変更（太字・斜体)
                        ' Each enabled item prints on the line H3 whose number equals its
                        ' gintRPflg value, so the flag values decide line order within the block.
                        For H3 = 1 To Jsu
                            '   全ての行において印刷パターン
                            If gintRPflg(1) = H3 Then
                                '    勤務の印刷　フラグ
                                PrintXY.X = (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * b
                                ' Line H3 = 1 lands at i*(block) + 2*zahyoY + 1, the same Y as the
                                ' room name, keeping items aligned with the name column.
                                PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY + gintzahyoY * (H3) + 1
                                PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                                Call subPrnStar(PDEV, xopt)    'ADDV3.0
                                ' With gintSenflg set, selection cells are drawn by subSenPRN
                                ' instead; the fourth argument chooses the item (2 subject, 1
                                ' teacher, 3 class).
                                If act = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, jNo, 2, kNo, 4, s)        'ADD 2015.10.2
                                Else
                                    '   結果内容が授業の時
                                    If act = 1 Then
                                        Call prnSColorSet(PDEV, jNo)
                                        Select Case gintprnRYAKU
                                            '  Jugyou
                                            Case 0
                                                PDEV.DrawString(fstrMoji(Sentaku(jNo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                PDEV.DrawString(fstrMoji(Sentaku(jNo).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                PDEV.DrawString(fstrMoji(Sentaku(jNo).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)   'ADD 2015.3.6
                                        End Select
                                    Else
                                        Call prnLColorSet(PDEV, JUGYO(jNo).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            '  Jugyou
                                            Case 0
                                                PDEV.DrawString(fstrMoji(Lesson(JUGYO(jNo).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                PDEV.DrawString(fstrMoji(Lesson(JUGYO(jNo).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                PDEV.DrawString(fstrMoji(Lesson(JUGYO(jNo).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)   'ADD 2015.3.6
                                        End Select
                                    End If
                                End If
                            End If
                            ' The teacher line is computed at the same cell position, shifted only
                            ' by its own H3 line.
                            If gintRPflg(2) = H3 Then

                                PrintXY.X = (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * b
                                PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY + gintzahyoY * (H3) + 1
                                PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                                Call subPrnStar(PDEV, xopt)    'ADDV3.0
                                If act = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, jNo, 1, kNo, 4, s)        'ADD 2015.10.2
                                Else

                                    '   結果内容が授業の時
                                    If act = 1 Then
                                        ' For selection cells, only the first CRLT entry whose
                                        ' room is this room and whose jFlg has "○" at position kNo
                                        ' is printed; if none matches, the line stays empty.
                                        For byou = 1 To Sentaku(jNo).intCRLTMAX
                                            If Sentaku(jNo).CRLT(byou).intR = s And Mid(Sentaku(jNo).CRLT(byou).jFlg, kNo, 1) = "○" Then
                                                Call prnTColorSet(PDEV, Sentaku(jNo).CRLT(byou).intT)
                                                Select Case gintprnRYAKU
                                                    '   teacher
                                                    Case 0
                                                        PDEV.DrawString(fstrMoji(Teach(Sentaku(jNo).CRLT(byou).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        PDEV.DrawString(fstrMoji(Teach(Sentaku(jNo).CRLT(byou).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        PDEV.DrawString(fstrMoji(Teach(Sentaku(jNo).CRLT(byou).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        Call prnTColorSet(PDEV, JUGYO(jNo).CRLT.intT)
                                        Select Case gintprnRYAKU
                                            '   teacher
                                            Case 0
                                                PDEV.DrawString(fstrMoji(Teach(JUGYO(jNo).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                PDEV.DrawString(fstrMoji(Teach(JUGYO(jNo).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                PDEV.DrawString(fstrMoji(Teach(JUGYO(jNo).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If

                                End If

                            End If

                            ' The class line follows the same selection-or-lesson split and
                            ' first-match rule as the teacher line.
                            If gintRPflg(4) = H3 Then

                                PrintXY.X = (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * b
                                PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY + gintzahyoY * (H3) + 1
                                PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                                Call subPrnStar(PDEV, xopt)    'ADDV3.0
                                If act = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, jNo, 3, kNo, 4, s)        'ADD 2015.10.2
                                Else
                                    If act = 1 Then
                                        For byou = 1 To Sentaku(jNo).intCRLTMAX
                                            If Sentaku(jNo).CRLT(byou).intR = s And Mid(Sentaku(jNo).CRLT(byou).jFlg, kNo, 1) = "○" Then
                                                Call prnCColorSet(PDEV, Sentaku(jNo).CRLT(byou).intC)
                                                Select Case gintprnRYAKU
                                                    '  name0
                                                    Case 0

                                                        PDEV.DrawString(fstrMoji(Class_Renamed(Sentaku(jNo).CRLT(byou).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        PDEV.DrawString(fstrMoji(Class_Renamed(Sentaku(jNo).CRLT(byou).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        PDEV.DrawString(fstrMoji(Class_Renamed(Sentaku(jNo).CRLT(byou).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnCColorSet(PDEV, JUGYO(jNo).CRLT.intC)
                                        Select Case gintprnRYAKU
                                            '  name0
                                            Case 0

                                                PDEV.DrawString(fstrMoji(Class_Renamed(JUGYO(jNo).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                PDEV.DrawString(fstrMoji(Class_Renamed(JUGYO(jNo).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                PDEV.DrawString(fstrMoji(Class_Renamed(JUGYO(jNo).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If

                            PBrush = Brushes.Black
                            ' The name line has no subSenPRN branch, so it always prints text,
                            ' coloured by prnJColorSet from the entry's class, room, lesson and
                            ' teacher.
                            If gintRPflg(3) = H3 Then
                                '    名称の印刷　　フラグ
                                PrintXY.X = (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * b
                                PrintXY.Y = (i * (gintzahyoY * Jsu + 2)) + gintzahyoY + gintzahyoY * (H3) + 1

                                PrintXY = PrintXY + kaishiSNG   'スタート座標加算
                                Call subPrnStar(PDEV, xopt)    'ADDV3.0
                                If act = 1 Then
                                    For byou = 1 To Sentaku(jNo).intCRLTMAX
                                        If Sentaku(jNo).CRLT(byou).intR = s And Mid(Sentaku(jNo).CRLT(byou).jFlg, kNo, 1) = "○" Then
                                            Call prnJColorSet(PDEV, Sentaku(jNo).CRLT(byou).intC, Sentaku(jNo).CRLT(byou).intR, Sentaku(jNo).CRLT(byou).intL, Sentaku(jNo).CRLT(byou).intT)
                                            PDEV.DrawString(fstrMoji(Sentaku(jNo).JName(byou), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else

                                    Call prnJColorSet(PDEV, JUGYO(jNo).CRLT.intC, JUGYO(jNo).CRLT.intR, JUGYO(jNo).CRLT.intL, JUGYO(jNo).CRLT.intT)
                                    PDEV.DrawString(fstrMoji(JUGYO(jNo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)   'ADD 2015.3.6

                                End If
                            End If

                        Next
                        ' Keeps the font FontBI changed so it can be disposed after the
                        ' replacement is built.
                        Dim oldFont As Font = PFont
                        ' Rebuilds the font at the same size with the configured style: bit 1 from
                        ' gstrRFontBold gives Bold and bit 2 from gstrRFontItalic gives Italic,
                        ' undoing the per-cell change made by FontBI.
                        PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic), FontStyle))   '   ADD 2016.8.9
                        oldFont.Dispose()


                        ' A nonzero gintPrintNaname suppresses the cell line entirely.
                        If Not gintPrintNaname = 0 Then
                            'MKI   '20120301    新年度新罫線
                        ElseIf Room(s).iOPT.iNM(gg, b) = 0 Or Room(s).iOPT.iNM(gg, b) > 89 Then    '換算不可クラス＃89
                            ' Draws a diagonal from the cell's top-left, at the block's first text
                            ' row, to the next cell's same point one room block lower, for cells
                            ' whose iNM code is 0 or above 89.
                            PDEV.DrawLine(PPen, (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * b + kaishiSNG.Width, (i * (gintzahyoY * Jsu + 2)) + gintzahyoY * 2 + kaishiSNG.Height, (vx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (b + 1) + kaishiSNG.Width, ((i + 1) * (gintzahyoY * Jsu + 2)) + gintzahyoY * 2 + kaishiSNG.Height)   '参加自由横線
                        End If
                    Next
                Next
            Next

            ' Marks the day group as done so the next group's first room triggers a new page.
            syo = 1



        Next
' Reached after the last day group, or directly when the page range or preview page limit is
' exhausted.
TINord:
        '   コメント件名の印字

        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            '    改ページ処理
            PDEV.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)   '111
            ' ソフト情報
            PrintXY.X = 0
            ' The comment line goes one row below the last drawn Y; the start offset is added
            ' again on top of that position.
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY = PrintXY + kaishiSNG   'スタート座標加算
            PDEV.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If


        '   ページ終了ルーチンを入れる

        Call sEndDOC(PPEV)
        ' The shared brush is left black for later print routines.
        PBrush = Brushes.Black
        ' Only real printer jobs show the completion message; preview runs end silently.
        If gintPrinter Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub
PrnErr:
        ' Any runtime error in the routine lands here. Retry resumes at the failing statement;
        ' Cancel clears the error and leaves.
        Select Case MsgBox(printErr, vbRetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case vbCancel
                GoTo PrnCancel
        End Select
        Exit Sub
PrnCancel:
        If gintPrinter Then
        End If
        ' Clears the error so it does not reach the caller once the handler returns.
        Err.Clear()

    End Sub

End Module
