' Draws a timetable grid for each selected room onto the page held by a PrintPageEventArgs. The
' work runs in order: count the enabled item rows per cell (w), pick a font size, then loop over
' the room codes in WKintPrnOptRoom. For each room FprnDispPage is called first, and a zero return
' stops the loop. Then the header, grid lines, day and hour labels, cell entries, optional
' diagonals and a total-hours footer are drawn. All steps share prin's font, brush and PrintXY
' fields and the kaishiSNG origin, and several steps move that origin or replace the font for the
' steps after them.
Partial Module prin2
    ''' <summary>
    ''' Every coordinate is computed from PPEV's page bounds and margins plus the module-level grid
    ''' unit sizes gintzahyoX and gintzahyoY; drawing goes to PPEV.Graphics.
    ''' </summary>
    Public Sub prnRomKekaDispC(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs,
                                ByRef ViewPage As Integer)


        Dim G As Graphics
        Dim m As Integer
        Dim J As Integer
        Dim X As Integer, y As Integer
        Dim ii As String
        Dim C As Integer
        Dim D As Integer, E As Integer
        Dim flg As Integer, HOU As Integer
        Dim s As Integer, B As Integer
        Dim I As Integer, pr As Single
        Dim KAI As Integer, Kaisen As Integer
        Dim yy As Integer, SetuMei As Integer
        Dim H As Integer, K As Integer, L As Integer
        Dim ff As Integer, KarJug As Integer
        Dim J1 As Integer
        Dim J2 As Integer
        Dim J3 As Integer
        Dim J4 As Integer
        Dim JUG As Integer
        Dim kk As Integer
        Dim R As Integer
        Dim TotalNum As Integer
        Dim TotalNum1 As Integer
        Dim TotalNum2 As Integer
        Dim w As Integer
        '2004/02/03　追加
        Dim MaxLENG As Integer
        Dim uu As Integer
        Dim xx As Integer
        Dim jj As Integer
        Dim jjFlg As Boolean
        Dim kFlg As Integer
        Dim kJug As Integer
        Dim KKList() As Integer
        Dim SJkameihi As Integer
        Dim bbb As Byte
        Dim ntNum2 As Integer
        Dim ntNum As Integer
        Dim QQ As Integer
        '
        Dim S1 As String
        Dim ZZ As Integer '2010/4月較正教授
        Dim Z1 As Integer
        Dim sJick As Integer
        Dim EZ As Integer
        Dim TotalJ As Integer
        Dim tFlg1 As Integer
        Dim tFlg2 As Integer
        Dim 教師名幅 As Integer
        Dim CPP11 As Integer
        Dim CPP As Integer
        Dim 講師 As Boolean
        Dim cnt As Integer
        Dim tErr As Integer
        Dim totalNum4 As Integer
        Dim F3 As Integer
        Dim [WEND] As Integer
        Dim fW As Integer
        Dim SSINN As Single
        Dim SBak As Single
        Dim GS As Single
        Dim INhour As Integer
        Dim Rect As System.Drawing.Rectangle
        Dim JIKANSAI As Integer
        Dim KyouFlg As Integer
        '
        Dim intHOU As Integer
        Dim H1 As Integer
        Dim H2 As Integer
        Dim H3 As Integer
        Dim Kyouin1 As Integer
        Dim tUraKyokum As Integer
        G = PPEV.Graphics
        ' Any runtime error below jumps to Err_prnAtoBiPrin, where the user picks Retry (re-run
        ' the failing statement) or Cancel (clear the error and leave).
        On Error GoTo Err_prnAtoBiPrin
        '------------------------------------------------------------------
        'FONTサイズの設定  Start  2002/03/24
        '------------------------------------------------------------------
        GS = prin.PFont.Size  '返すサイズは常に現在のサイズ（ＳＢＡＫ）
        ' The page label drawn in the header starts at 1; this method does not advance it.
        gintPrintPage = 1     '初期ページ
        ' w becomes the number of text rows each cell holds, and the cell height used everywhere
        ' below is gintzahyoY * w + 2.
        w = 0    '行数を得る
        For X = 1 To 4     '印刷行数の取り込み（行数をカウント・０，１，４）
            ' In VB a True comparison converts to -1, so subtracting it adds one for each
            ' gintRPflg(1..4) above zero; for example flags {1,0,0,2} give w = 2.
            w = w - (gintRPflg(X) > 0) '行数のカウント初期値０から増やす
        Next
        '行数を元に用紙にあうフォントサイズを得る
        If prin.gintPageSizeFlg = 1 Then prnJIKANSize(w, PPEV) : GoTo L1000
        '上記ルーチンでの計算を行わない場合(固定サイズ)
        prin.gintIFontSize = prin.gintRFontSize
L1000:
        ' SPrnDispSize is called with the row count and mode 2 before any layout values are read.
        Call SPrnDispSize(PPEV, w, 2)
        ' Kaisen and L start at zero and are passed into FprnDispPage for each room; the title and
        ' page-number header below is drawn only while Kaisen is 0.
        Kaisen = 0
        L = 0
        Dim totalNUM5 As Integer
        '---------------------------------------------------------------------
        '印刷メインループ  !!------------開始------------!!
        '---------------------------------------------------------------------
        If WKintPrnOptRoom(0).iNum > 0 Then '印刷教室存在する場合(最大数）
            J1 = WKintPrnOptRoom(0).iNum
            For Z1 = 1 To J1      '教室カウンタループ1 To J1
                X = WKintPrnOptRoom(Z1).iNum    '印刷教室ＣＤ設定
                '２行プリント
                flg = FprnDispPage(PPEV, w, Z1, Kaisen, _
                                      kaishiSNG.Height, _
                                       kaishiSNG.Width, _
                                       L, _
                                       C, _
                                       H)

                If flg = 0 Then Exit For
                G = PPEV.Graphics
                If Kaisen = 0 Then
                    ' The title starts one sixth of the way across the printable width, plus the
                    ' left margin; for example a width of 850 and a margin of 100 give (750 / 6) +
                    ' 100 = 225.
                    prin.PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 6 + PPEV.PageSettings.Margins.Left       '1行目
                    prin.PrintXY.Y = kaishiSNG.Height   '1行目
                    prin.PFont = New Drawing.Font(prin.PFont.FontFamily, (gintIFontSize * prin.PMRacio), prin.PFont.Style)
                    ' Each character is taken to be about one font size wide, and the font shrinks
                    ' by 20% until the title fits in 80% of the page width; for example 40
                    ' characters at size 20 need 800, which exceeds 680 on an 850-wide page, so
                    ' the size drops to 16 (640).
                    Do While prin.PFont.Size * Len(gstrTitles) * 1 > PPEV.PageBounds.Width * 0.8  '２頁１行目の場合
                        prin.PFont = New Drawing.Font(prin.PFont.FontFamily, CSng(prin.PFont.Size * 0.8), prin.PFont.Style)
                    Loop
                    ' The fitted title size is kept in gHEADFontSize and used again for the footer
                    ' text.
                    gHEADFontSize = prin.PFont.Size
                    If gintKobetu = 0 Then
                        ' When gintNNoPage is nonzero, the title is drawn only if gintNNoPageN is
                        ' also nonzero; with gintKobetu = 1 the title is drawn per room further
                        ' down instead.
                        If gintNNoPage = 0 Or ( _
                         gintNNoPage <> 0 And gintNNoPageN <> 0 _
                                               ) Then
                            G.DrawString(gstrTitles, prin.PFont, prin.pbrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                    End If
                    ' The page label uses half the body font size and sits four fifths of the way
                    ' across, at the top of the current origin.
                    prin.PFont = New Drawing.Font(prin.PFont.FontFamily, CSng(gintIFontSize * prin.PMRacio * 0.5), prin.PFont.Style)
                    prin.PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 5 * 4 + PPEV.PageSettings.Margins.Left     '2行目
                    prin.PrintXY.Y = 0         '2行目
                    ' Adding kaishiSNG (a size) to the point shifts the position by the current
                    ' origin offset.
                    prin.PrintXY = prin.PrintXY + kaishiSNG
                    If gintPrinter Then
                        If gintNNoPage = 0 Or ( _
                        gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            G.DrawString(gintPrintPage & "ページ", prin.PFont, prin.pbrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                    Else
                        If gintNNoPage = 0 Or ( _
                        gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            G.DrawString(gintPrintPage & "ページ", prin.PFont, prin.pbrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                    End If
                    ' The origin moves down one row height for multi-row cells or half a row for
                    ' single-row cells, so the grid starts below the header; the shift stays in
                    ' kaishiSNG for later steps.
                    If w > 1 Then
                        kaishiSNG.Height = kaishiSNG.Height + gintzahyoY
                    Else
                        kaishiSNG.Height = kaishiSNG.Height + (gintzahyoY / 2)
                    End If
                    ' The body font is restored at full size after the smaller page-label font.
                    prin.PFont = New Drawing.Font(prin.PFont.FontFamily, prin.gintIFontSize * prin.PMRacio, prin.PFont.Style)
                End If
                ' senDraw2 draws the grid one row below the origin: gintPrnDmax day columns by
                ' gintPrnHmax hour rows, with column width gintzahyoX * gintLetters + 2 and row
                ' height gintzahyoY * w + 2; the frame is drawn again after the cell text.
                senDraw2(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, (gintzahyoY * w) + 2)  '罫線
                ' In per-room mode (gintKobetu = 1) the title is drawn one row above the origin
                ' for each room, under the same gintNNoPage/gintNNoPageN rule as the shared title.
                If gintKobetu = 1 And (gintNNoPage = 0 Or ( _
                      gintNNoPage <> 0 And gintNNoPageN <> 0 _
                                                           )) Then
                    prin.PrintXY.X = gintzahyoX
                    prin.PrintXY.Y = -gintzahyoY
                    prin.PrintXY = prin.PrintXY + kaishiSNG
                    G.DrawString(gstrTitles, prin.PFont, prin.pbrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                prin.PrintXY.X = gintzahyoX
                prin.PrintXY.Y = 0
                prin.PrintXY = prin.PrintXY + kaishiSNG
                '--------------------
                If gintzahyoY * 0.75 > gintIFontSize + 2 Then
                    JIKANSAI = gintzahyoY * 0.33
                Else
                    JIKANSAI = 0
                End If
                ' The heading label and its wider offset are used only when the grid is more than
                ' 17 letter-widths wide and gintNNoPage is 0; the X position then moves to half a
                ' unit plus nine units from the origin.
                If gintLetters * gintPrnDmax > 17 And gintNNoPage = 0 Then
                    G.DrawString("<教室の時間割>", prin.PFont, prin.pbrush, prin.PrintXY.X, prin.PrintXY.Y)
                    prin.PrintXY.X = gintzahyoX * 0.5
                    prin.PrintXY.Y = 0
                    prin.PrintXY = prin.PrintXY + kaishiSNG
                    prin.PrintXY.X = prin.PrintXY.X + gintzahyoX * 9
                End If
                ' The "教室名" label is used only when the grid is more than 7 letter-widths wide,
                ' and the X position advances four units whether or not the label is drawn.
                If gintLetters * gintPrnDmax > 7 Then
                    If gintNNoPage = 0 Or ( _
                      gintNNoPage <> 0 And gintNNoPageT <> 0 _
                                                           ) Then
                        G.DrawString("教室名  ", prin.PFont, System.Drawing.Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
                    Else
                    End If
                    prin.PrintXY.X = prin.PrintXY.X + gintzahyoX * 4
                End If
                ' prnRColorSet sets the drawing colour for room X before its name is drawn.
                Call prnRColorSet(G, X)
                ' gintprnRYAKUM picks the full name or abbreviation 1 or 2; any other value draws
                ' no room name.
                Select Case gintprnRYAKUM
                    Case 0   '略称なしの場合（指定ＯＦＦ）
                        G.DrawString(Trim(定義.Room(X).strName), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                        G.DrawString(Trim(定義.Room(X).strName1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                        G.DrawString(Trim(定義.Room(X).strName2), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End Select
                For I = 1 To gintPrnDmax
                    prin.PrintXY.X = kaishiSNG.Width + I * (gintzahyoX * gintLetters + 2) + 1
                    If w > 1 Then
                        prin.PrintXY.Y = gintzahyoY * 2 + 2 + kaishiSNG.Height '2004
                    Else
                        prin.PrintXY.Y = gintzahyoY + 2 + kaishiSNG.Height + JIKANSAI '2004
                    End If
                    '曜日の挿入
                    Call sYoubiDate(G, I)
                Next
                ' Hour labels are placed in column 0, one per hour row, and are shifted down by
                ' two rows for multi-row cells or by one row plus JIKANSAI for single-row cells.
                For I = 1 To gintPrnHmax
                    '時間帯の印刷
                    prin.PrintXY.X = kaishiSNG.Width + gintzahyoX * 0.35 * gintLetters
                    If w > 1 Then '講師の場合縦１行をワク一杯にする
                        prin.PrintXY.Y = (gintzahyoY * w + 2) * I + kaishiSNG.Height + gintzahyoY * 2 + 1 '2004
                    Else
                        prin.PrintXY.Y = (gintzahyoY * w + 2) * I + kaishiSNG.Height + gintzahyoY + 1 + JIKANSAI   '2004
                    End If
                    G.DrawString(Trim(定義.gstrHour(I)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Next
                ' Each cell is addressed by day D and hour E, and its top-left corner is (D *
                ' column width + origin X, E * row height + gintzahyoY + origin Y).
                For D = 1 To gintPrnDmax
                    For E = 1 To gintPrnHmax
                        ' yy numbers the cells as eight hours per day; for example D = 2 and E = 3
                        ' give 11.
                        yy = (D - 1) * 8 + E
                        ' C counts the cells whose intNum(0) is at least 1; it becomes the room's
                        ' total printed in the footer and is reset after each room.
                        If InRoom(X).DDHH(D, E).intNum(0) >= 1 Then C = C + 1

                        ' An intHOPT(1) value above 29 marks the cell as a Sentaku entry (KyouFlg
                        ' = 1), and names are then looked up in 定義.Sentaku; otherwise they come
                        ' from 定義.JUGYO.
                        If InRoom2(X).DDHH(D, E).intHOPT(1) > 29 Then KyouFlg = 1 Else KyouFlg = 0
                        ' KAI indexes Sentaku or JUGYO, and KarJug is the character position
                        ' checked in each CRLT jFlg string below.
                        KAI = InRoom(X).DDHH(D, E).intNum(1)
                        KarJug = InRoom(X).DDHH(D, E).intKnum(1)
                        ' A cell is drawn only when fintCMPInHnDDHH returns nonzero for the room's
                        ' InRoom/HnRoom data at this day and hour; cells returning 0 stay blank.
                        HOU = fintCMPInHnDDHH(InRoom(X), HnRoom(X), InRoom2(X), HnRoom2(X), D, E)
                        If HOU <> 0 Then
                            ' ii is the mark string that subPrnStar draws at the start of each
                            ' text row in the cell.
                            ii = fstrKakuStar(InRoom2(X).DDHH(D, E).intHOPT(1))
                            ' FontBI sets the font style from sItteModosiTZN, indexed by KyouFlg +
                            ' 1, KAI, day and hour, before any cell text is drawn.
                            Call FontBI(sItteModosiTZN(KyouFlg + 1, KAI, 0, D, E))
                            ' A cell whose intNum(0) is zero or less gets a "×" at its first text
                            ' row, without the JIKANSAI gap.
                            If InRoom(X).DDHH(D, E).intNum(0) <= 0 Then
                                prin.PrintXY.X = D * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width + 1
                                prin.PrintXY.Y = E * (gintzahyoY * w + 2) + gintzahyoY + kaishiSNG.Height + 1 '2004
                                G.DrawString("×", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                            End If
                            ' Each of gintRPflg(1..4) holds the row number of its item, so an item
                            ' is drawn only on the row s that matches its flag; for example flags
                            ' (1)=1 and (4)=2 put the lesson on row 1 and the class on row 2.
                            For s = 1 To w
                                '                3/8
                                If gintRPflg(1) = s Then
                                    prin.PrintXY.X = D * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width + 0.5
                                    ' Row s is placed s text heights below the top of cell E, plus
                                    ' the JIKANSAI gap.
                                    prin.PrintXY.Y = E * (gintzahyoY * w + 2) + gintzahyoY * s + kaishiSNG.Height + 1 + JIKANSAI  '2004
                                    subPrnStar(G, ii)  '*印字  '2004
                                    ' The gintRPflg(1) row uses subSenPRN (mode 2) for Sentaku
                                    ' cells when gintSenflg = 1, the Sentaku name for other
                                    ' Sentaku cells, and the Lesson name reached through
                                    ' JUGYO(KAI).CRLT.intL for plain cells.
                                    If KyouFlg = 1 And gintSenflg = 1 Then       '授業選択表教講師表示
                                        subSenPRN(PPEV, gintzahyoY + 2, KAI, 2, KarJug, 4, X)
                                    ElseIf KyouFlg = 1 Then
                                        Call prnSColorSet(G, KAI)
                                        Select Case gintprnRYAKU
                                            Case 0   '略称なしの場合（指定ＯＦＦ）
                                                G.DrawString(fstrMoji(定義.Sentaku(KAI).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                            Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Sentaku(KAI).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名１
                                            Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Sentaku(KAI).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名２
                                        End Select
                                    Else
                                        Call prnLColorSet(G, 定義.JUGYO(KAI).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                G.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(KAI).CRLT.intL).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                            Case 1
                                                G.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(KAI).CRLT.intL).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                            Case 2
                                                G.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(KAI).CRLT.intL).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                        End Select
                                    End If
                                End If
                                '1/8
                                If gintRPflg(2) = s Then
                                    prin.PrintXY.X = D * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width + 0.5
                                    prin.PrintXY.Y = E * (gintzahyoY * w + 2) + gintzahyoY * s + kaishiSNG.Height + 1 + JIKANSAI   '2004
                                    subPrnStar(G, ii)  '*印字  '2004
                                    ' The gintRPflg(2) row shows the teacher; subSenPRN runs in
                                    ' mode 1 here when gintSenflg = 1.
                                    If KyouFlg = 1 And gintSenflg = 1 Then       '授業選択表教講師表示
                                        subSenPRN(PPEV, gintzahyoY + 2, KAI, 1, KarJug, 4, X)
                                    ElseIf KyouFlg = 1 Then
                                        ' The first CRLT entry whose room equals X and whose jFlg
                                        ' has "○" at position KarJug supplies the teacher, and
                                        ' Exit For stops at that match; if no entry matches,
                                        ' nothing is drawn on this row.
                                        For JJ = 1 To 定義.Sentaku(KAI).intCRLTMAX
                                            If 定義.Sentaku(KAI).CRLT(JJ).intR = X And Mid(Sentaku(KAI).CRLT(JJ).jFlg, KarJug, 1) = "○" Then
                                                Call prnTColorSet(G, 定義.Sentaku(KAI).CRLT(JJ).intT)
                                                Select Case gintprnRYAKU
                                                    Case 0   '略称なしの場合（指定ＯＦＦ）
                                                        G.DrawString(fstrMoji(定義.Teach(定義.Sentaku(KAI).CRLT(JJ).intT).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                                    Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                                                        G.DrawString(fstrMoji(定義.Teach(定義.Sentaku(KAI).CRLT(JJ).intT).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名１
                                                    Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                                                        G.DrawString(fstrMoji(定義.Teach(定義.Sentaku(KAI).CRLT(JJ).intT).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名２
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnTColorSet(G, 定義.JUGYO(KAI).CRLT.intT)
                                        Select Case gintprnRYAKU
                                            Case 0   '略称なしの場合（指定ＯＦＦ）
                                                G.DrawString(fstrMoji(定義.Teach(定義.JUGYO(KAI).CRLT.intT).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Teach(定義.JUGYO(KAI).CRLT.intT).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)   '授業名１
                                            Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Teach(定義.JUGYO(KAI).CRLT.intT).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)   '授業名２
                                        End Select
                                    End If
                                End If
                                '2/8
                                If gintRPflg(4) = s Then
                                    prin.PrintXY.X = D * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width + 0.5
                                    prin.PrintXY.Y = E * (gintzahyoY * w + 2) + gintzahyoY * s + kaishiSNG.Height + 1 + JIKANSAI                 '2004
                                    subPrnStar(G, ii)  '*印字  '2004
                                    ' The gintRPflg(4) row shows the class; subSenPRN runs in mode
                                    ' 3, and otherwise the same first-match CRLT search used for
                                    ' the teacher picks the Class_Renamed entry.
                                    If KyouFlg = 1 And gintSenflg = 1 Then       '授業選択表教講師表示
                                        subSenPRN(PPEV, gintzahyoY + 2, KAI, 3, KarJug, 4, X)
                                    ElseIf KyouFlg = 1 Then
                                        For JJ = 1 To 定義.Sentaku(KAI).intCRLTMAX
                                            If 定義.Sentaku(KAI).CRLT(JJ).intR = X And Mid(Sentaku(KAI).CRLT(JJ).jFlg, KarJug, 1) = "○" Then

                                                Call prnCColorSet(G, 定義.Sentaku(KAI).CRLT(JJ).intC)
                                                Select Case gintprnRYAKU
                                                    Case 0   '略称なしの場合（指定ＯＦＦ）
                                                        G.DrawString(fstrMoji(定義.Class_Renamed(定義.Sentaku(KAI).CRLT(JJ).intC).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                                    Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                                                        G.DrawString(fstrMoji(定義.Class_Renamed(定義.Sentaku(KAI).CRLT(JJ).intC).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名１
                                                    Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                                                        G.DrawString(fstrMoji(定義.Class_Renamed(定義.Sentaku(KAI).CRLT(JJ).intC).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名２
                                                End Select
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        Call prnCColorSet(G, 定義.JUGYO(KAI).CRLT.intC)
                                        Select Case gintprnRYAKU
                                            Case 0   '略称なしの場合（指定ＯＦＦ）
                                                G.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(KAI).CRLT.intC).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                            Case 1   '略称Ｎｏ．１の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(KAI).CRLT.intC).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名１
                                            Case 2   '略称Ｎｏ．２の場合（指定ＯＮ）
                                                G.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(KAI).CRLT.intC).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名２
                                        End Select
                                    End If
                                End If
                                '8/8
                                If gintRPflg(3) = s Then
                                    prin.PrintXY.X = D * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width + 0.5
                                    prin.PrintXY.Y = E * (gintzahyoY * w + 2) + gintzahyoY * s + kaishiSNG.Height + 1 + JIKANSAI  '2004
                                    subPrnStar(G, ii)  '*印字  '2004
                                    ' The gintRPflg(3) row has no subSenPRN path; Sentaku cells
                                    ' draw JName of the first matching CRLT entry, and plain cells
                                    ' draw the JUGYO name.
                                    If KyouFlg = 1 Then
                                        For JJ = 1 To 定義.Sentaku(KAI).intCRLTMAX
                                            If 定義.Sentaku(KAI).CRLT(JJ).intR = X And Mid(Sentaku(KAI).CRLT(JJ).jFlg, KarJug, 1) = "○" Then

                                                G.DrawString(fstrMoji(定義.Sentaku(KAI).JName(JJ), gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        G.DrawString(fstrMoji(定義.JUGYO(KAI).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)    '授業名
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next


                '-----------------------------------------------------------
                If gintPrintNaname = 0 Then  '斜線 1:=OFF 0: = ON
                    '各時間帯に罫線を引く
                    For D = 1 To gintPrnDmax
                        For E = 1 To gintPrnHmax
                            yy = (D - 1) * 8 + E
                            J2 = D
                            J3 = E
                            ' A diagonal is drawn when the room option for this cell is above 89
                            ' or equal to 0; J2 and J3 hold D and E only for this test and are
                            ' then reused as coordinates.
                            If Room(X).iOPT.iNM(J2, J3) > 89 Or Room(X).iOPT.iNM(J2, J3) = 0 Or yy = 0 Then   '印刷座標設定オプション
                                ' J1/J3 give the cell's top-left corner and J2/J4 its bottom-right
                                ' corner, one column and one row further on.
                                J1 = (gintzahyoX * gintLetters + 2) * D + kaishiSNG.Width
                                J2 = (D + 1) * (gintzahyoX * gintLetters + 2) + kaishiSNG.Width
                                J3 = kaishiSNG.Height + gintzahyoY + (E * (gintzahyoY * w + 2))            '2004
                                J4 = kaishiSNG.Height + gintzahyoY + ((E + 1) * (gintzahyoY * w + 2))   '2004
                                ' The line uses prin.PPen and runs from the top-left to the
                                ' bottom-right of the cell.
                                G.DrawLine(prin.PPen, J1, J3, J2, J4)         '罫線
                            End If
                        Next
                    Next
                End If

                '-----------------------------------------------------------
                '枠罫線印字
                Call senDraw2(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, (gintzahyoY * w) + 2)
                ' The body font size is saved so it can be restored after the footer, which uses
                ' the title size gHEADFontSize.
                gBakFontSize = prin.PFont.Size
                prin.PBrush = System.Drawing.Brushes.Black
                prin.PFont = New Drawing.Font(prin.PFont.FontFamily, gHEADFontSize, prin.PFont.Style)
                prin.PrintXY.X = kaishiSNG.Width + gintzahyoX
                ' The footer row sits one row height below the last hour row; for example
                ' gintPrnHmax 6, gintzahyoY 20 and w 2 give 7 * 42 + 20 + 1 = 315 below the
                ' origin.
                prin.PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * w + 2) + gintzahyoY + kaishiSNG.Height + 1 ' ＋もう１回
                If gintNNoPage = 0 Then
                    G.DrawString("合計", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                prin.PrintXY.X = kaishiSNG.Width + gintzahyoX * 4
                prin.PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * w + 2) + gintzahyoY + kaishiSNG.Height + 1 ' ＋もう１回
                If gintNNoPage = 0 Then
                    ' The footer shows the C count followed by "時間", or a single space when
                    ' gintNNoPage is set.
                    G.DrawString(C & " 時間", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Else
                    G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If        '時間合計
                ' In per-room mode the comment gstrCMT is drawn under each room; otherwise only
                ' PrEndXY is set, one more row down when gintPrintNPP > 1, and the comment is
                ' drawn there once after the loop.
                If gintKobetu = 1 And gintCMTFlg = 1 Then
                    prin.pbrush = System.Drawing.Brushes.Black
                    prin.PrintXY.X = kaishiSNG.Width + gintzahyoX
                    prin.PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * w + 2) + gintzahyoY * 2 + kaishiSNG.Height + 1 ' ＋もう１回
                    G.DrawString(gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
                ElseIf gintPrintNPP > 1 Then
                    PrEndXY = New System.Drawing.PointF(PPEV.PageSettings.Margins.Left + gintzahyoX, ((gintPrnHmax + 1) * (gintzahyoY * w + 2) + gintzahyoY * 3 + kaishiSNG.Height + 1)) ' ＋もう１回
                Else
                    PrEndXY = New System.Drawing.PointF(PPEV.PageSettings.Margins.Left + gintzahyoX, ((gintPrnHmax + 1) * (gintzahyoY * w + 2) + gintzahyoY * 2 + kaishiSNG.Height + 1)) ' ＋もう１回
                End If
                If gintPageSizeFlg2 <= 0 Then
                    G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                ' The saved body font size is restored so the next room's cells use the same size
                ' as this room's cells.
                prin.PFont = New Drawing.Font(prin.PFont.FontFamily, gBakFontSize, prin.PFont.Style)
                ' C is reset so each room's total counts only its own cells.
                C = 0
            Next
        End If
        '-----------------------
        '     最後かいてね
        '-----------------------
        If gintKobetu = 0 And gintCMTFlg = 1 Then
            prin.pbrush = System.Drawing.Brushes.Black
            G.DrawString(gstrCMT, prin.PFont, prin.PBrush, prin.PrEndXY.X, prin.PrEndXY.Y)
        End If
        '
        '
        Call sEndDOC(PPEV)
        ' A completion message appears only when output goes to the printer (gintPrinter True).
        If gintPrinter = True Then
            Call MsgBox("印刷が終了しました", vbOKOnly, "印刷終了")
        End If
        Exit Sub
Err_prnAtoBiPrin:
        ' Retry runs Resume, which executes the failing statement again; Cancel jumps to label
        ' 0010.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo 0010
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub
0010:
        If gintPrinter = True Then
        End If
        ' The error state is cleared before the method returns after a cancelled error.
        Call Err.Clear()

    End Sub

End Module
