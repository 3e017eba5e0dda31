' Prints the per-class timetable overview: one row per class and, for each day, a block of hour
' cells, split into pages both by blocks of days across the page and by classes down it. The
' single routine here sizes the grid from the page bounds and module-level layout values. It then
' walks day blocks, classes, days and hours, drawing each class label and up to four stacked items
' in every cell, with their row order set by gintCPflg. Page breaks go through NewPage and
' prnInit. In preview it returns at a break, and the next page is printed on a later timer-driven
' call. PFont, PBrush, PrintXY and the page counters are shared module state carried between these
' steps.
Partial Module prin

    ''' <summary>
    ''' Draws onto the page in PPEV, and ViewPage is not read in the body. Any error jumps to
    ''' Errtrap, where the user may retry the statement that failed.
    ''' </summary>
    Public Sub prnClsKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, _
                        ByRef ViewPage As Integer)

        Dim G As Graphics
        Dim i, j As Integer 'ローカルカウント変数

        Dim temp As Single

        G = PPEV.Graphics
        On Error GoTo Errtrap


        ' The base font size is saved so that an early exit after a failed prnInit can rebuild
        ' PFont at its original size.
        temp = PFont.Size '標準フォントサイズを待避
        ' Page counting restarts at 1 on every call.
        gintPrintPage = 1          '頁カウントアット
        Dim intMax As Integer 'クラス行の表示数（改行分も含む）

        Dim n3 As Integer
        Dim MaxY As Integer = 0

        ' MaxY counts the enabled item rows per class. A True comparison is -1 in VB, so
        ' subtracting it adds one. With gintCPflg = 1, 2, 0, 3 this gives 3, and each class row is
        ' then gintzahyoY * MaxY + 2 high.
        For i = 1 To 4 'コース行制御
            MaxY = MaxY - (gintCPflg(i) > 0)
        Next

        ' Index 0 of WKintPrnOptClass holds the class count, and entries 1 to that count hold the
        ' class indexes used with Class_Renamed, InClass and InClass2.
        intMax = WKintPrnOptClass(0).iNum
        ' For a fitted page or width, PrnItiranSize adjusts the layout for the class count and
        ' item rows. Otherwise the regular font size is used unchanged.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call PrnItiranSize(intMax, MaxY, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A non-zero result from prnInit abandons the page after restoring PFont to the saved
        ' size.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, temp, PFont.Style) '標準フォントサイズを待避
            Exit Sub
        End If

        ' The font size is gintIFontSize scaled by PMRacio, and it is rebuilt the same way after
        ' every page break.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style) '文字の縮小に対応

        Dim myJ, myC As Integer 'ローカルカウント変数(kljは日付集計)
        Dim j15 As Single  'Wｊカウント
        Dim t As Integer

        Dim myKamokuNaname As Integer

        Dim GAKUNEN As String

        Dim NNN As Integer

        Dim kljFlg As Integer

        Dim jNum As Integer
        Dim n As Integer
        Dim n2 As Integer
        Dim kaisiDay As Integer         ' 開始日

        Dim a, b As Integer

        Dim Th As String
        Dim Month As Integer
        Dim sHantei As Integer      '日付判定用

        '１ページあたり表示日数を求める
        '１ｐあたりの表示日数を求める
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Like the other branch, Int() truncates to whole days. For example, (1100 - 100 - 40)
            ' / 42 / 6 = 3.81 gives 3 days.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F) - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour)
        Else
            ' This is the same formula as the fitted branch. It takes the page width minus the
            ' margin term and the class label column, divides by one cell width (gintzahyoX *
            ' gintLetters + 2), then divides by gintHour cells per day.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F) - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour)
        End If
        ' At least one day per page is kept, because gintPageYobiSu is the Step of the day-block
        ' loop below and a Step of 0 would never advance.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        ' Classes per page is the page height minus the margin term, four header rows of
        ' gintzahyoY and 1, divided by one class row height, less one. With height 1100, margin
        ' term 100, gintzahyoY 20 and MaxY 2, this is (1100 - 100 - 80 - 1) / 42 = 21.88,
        ' truncated to 21, minus 1 gives 20.
        gintPageClsSu = Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.127F) - gintzahyoY * 4 - 1) / (gintzahyoY * MaxY + 2)) - 1
        ' Only a zero result is raised to 1.
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        ' n3 marks that a day block has just finished, and sHantei marks that the first header has
        ' been printed. Both start clear.
        n3 = 0
        sHantei = 0

        ' Each pass prints one block of gintPageYobiSu days for every class. With 10 days and 3
        ' per page, the blocks start at days 1, 4, 7 and 10.
        For kaisiDay = 1 To gintDay Step gintPageYobiSu

            PBrush = Brushes.Black

            ' intGen is the row position of a class on the current page, counted from 1. Every Y
            ' coordinate below is a multiple of the row height times intGen.
            Dim intGen As Integer
            '表示行と印刷座標の整合性を取るので初期化
            intGen = 0
            '各コマを印字（クラス）
            For myC = 1 To WKintPrnOptClass(0).iNum        ' クラスラインループスタート
                ' myKamokuNaname is the class index used for every lookup in this row.
                myKamokuNaname = WKintPrnOptClass(myC).iNum
                intGen = intGen + 1 '行カウント

                ' The first class ever drawn only prints the day-1 header. Every later class first
                ' checks whether it must start a new page.
                If sHantei = 1 Then
                    ' A break happens when the row count passes the per-page limit, or when n3
                    ' shows a new day block has begun, so each block starts on a fresh page.
                    If gintPageClsSu < intGen Or n3 = 1 Then
                        NewP = NewPage(PPEV, G)      '改頁処理
                        ' On a printer, a False result from NewPage ends printing only when a page
                        ' range is set and the counter has passed its last page. Otherwise drawing
                        ' continues.
                        If gintPrinter = True Then
                            If NewP Then
                            ElseIf gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then GoTo PrnEnd
                            End If
                        Else
                            ' In preview, a True result continues on the new page. Otherwise the
                            ' routine stops at the last page or returns.
                            If NewP Then
                            ElseIf gintPrintPage = gintMAXPage Then
                                GoTo PrnEnd '最終頁の場合は印字終了
                            Else
                                Exit Sub '改頁時新しい頁の印字はタイマーで実行します
                            End If
                        End If

                        myJ = prnInit(PPEV)

                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style) '文字の縮小に対応

                        PrintXY.X = 0
                        PrintXY.Y = 0
                        ' After the break the row counter restarts at 1, so this class becomes the
                        ' first row. The header is reprinted with days starting at kaisiDay.
                        n3 = 0
                        intGen = 1 '行数カウント初期クリア
                        Call subHutoCls(myC)
                        Call prnClsKekaRanM(PPEV, kaisiDay, WKintPrnOptClass(0).iNum) ' 月、日
                    End If
                Else
                    sHantei = 1         '2回目からはTrue
                    Call subHutoCls(myC)
                    ' The first header is for day 1, which equals kaisiDay on the first pass.
                    Call prnClsKekaRanM(PPEV, 1, WKintPrnOptClass(0).iNum) ' 月、日
                End If

                PrintXY.X = 1
                Call prnCColorSet(G, myKamokuNaname)
                ' j15 holds the working font size so that each shrink below can be undone.
                j15 = PFont.Size '標準フォントサイズを待避

                ' gintprnRYAKUM picks the full name or one of two alternates for the label. Any
                ' other value leaves Th from the previous class.
                Select Case gintprnRYAKUM
                    Case 0
                        Th = Trim(Class_Renamed(myKamokuNaname).strName)
                    Case 1
                        Th = Trim(Class_Renamed(myKamokuNaname).strName1)
                    Case 2
                        Th = Trim(Class_Renamed(myKamokuNaname).strName2)
                End Select

                ' A label longer than gintLetters characters gets a proportionally smaller font.
                ' Size 10 with 4 letters and a 5-character name gives 10 * 4 / 5 = 8.
                If gintLetters < Len(Trim(Th)) Then
                    PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(Th), PFont.Style)
                End If

                ' The label sits two text rows below the top of its class row. Subtracting the
                ' negative size change moves a shrunk label down by the size it lost.
                PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + (gintzahyoY * 2) + 1 - ((PFont.Size - j15) * 1)
                ' kaishiSNG offsets every position by the page origin.
                PrintXY = PrintXY + kaishiSNG
                G.DrawString(Th, PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                PFont = New Font(PFont.FontFamily, j15, PFont.Style)

                ' With more than one item row, strZoku3 goes on the next text row under the name,
                ' shrunk the same way when it is too long.
                If MaxY > 1 Then
                    PrintXY.X = 1
                    PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + (gintzahyoY * 3) + 1 - ((PFont.Size - j15) * 1)
                    PrintXY = PrintXY + kaishiSNG
                    If gintLetters < Len(Trim(Class_Renamed(myKamokuNaname).strZoku3)) Then
                        PFont = New Font(PFont.FontFamily, j15 * gintLetters / Len(Trim(Class_Renamed(myKamokuNaname).strZoku3)), PFont.Style)
                    End If
                    G.DrawString(Trim(Class_Renamed(myKamokuNaname).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                End If

                ' The size is restored after the second label, since the cells are drawn at j15.
                PFont = New Font(PFont.FontFamily, j15, PFont.Style)

                PBrush = Brushes.Black
                n = 0 '日数初期化

                ' Month steps through the days of this block. n is the 1-based column of that day
                ' on the page.
                For Month = kaisiDay To kaisiDay + gintPageYobiSu - 1 '印字する日セットルーチン開始
                    n2 = Month '日数カウントを保存

                    If n2 > gintDay Then Exit For '最終日の場合はループを抜ける
                    '印字する日セット終了
                    n = n + 1 '当該ページの日数カウントアツプ

                    For a = 1 To gintHour '教室時間表示開始
                        b = (n2 - 1) * 8 + a  '実データのマトリックスバッファ用添字
                        ' An hour counts as elective when its first intHOPT value exceeds 29.
                        ' Electives take their names and places from Sentaku, and fixed lessons
                        ' take them from JUGYO.
                        If InClass2(myKamokuNaname).DDHH(n2, a).intHOPT(1) > 29 Then '選択授業
                            kljFlg = 1 '選択授業フラグ印字要求フラグオン
                        Else                                    '固定授業
                            kljFlg = 0 '固定授業フラグオン
                        End If

                        ' NNN indexes Sentaku for an elective and JUGYO otherwise. jNum is the
                        ' position checked in an elective entry's jFlg string.
                        NNN = InClass(myKamokuNaname).DDHH(n2, a).intNum(1)
                        jNum = InClass(myKamokuNaname).DDHH(n2, a).intKnum(1)

                        '画面上"*"出力時を考慮して"*"取得
                        GAKUNEN = fstrKakuStar(InClass2(myKamokuNaname).DDHH(n2, a).intHOPT(1))

                        ' FontBI sets this cell's font style from sItteModosiTZN, and the style is
                        ' returned to Regular once the cell is done.
                        FontBI(sItteModosiTZN(kljFlg + 1, NNN, 0, n2, a))

                        ' Each of the MaxY text rows in the cell is filled by whichever gintCPflg
                        ' entry names it. Item 1 draws from Lesson or Sentaku names, 2 from Teach,
                        ' 4 from Room, and 3 from the lesson's own name.
                        For j = 1 To MaxY
                            If gintCPflg(1) = j Then
                                ' Each day spans gintPrnHmax cells of width gintzahyoX *
                                ' gintLetters + 2, and the hour adds a further a cells. With
                                ' gintzahyoX 10 and gintLetters 4 (cell 42), gintPrnHmax 6, day
                                ' column n = 2 and hour a = 3, X = 42 * 6 + 42 * 3 = 378.
                                PrintXY.X = (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * a
                                ' Y is the top of the class row plus one text row, then j rows
                                ' down, so item row 1 lines up with the class name.
                                PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + gintzahyoY + (gintzahyoY * j) + 1
                                PrintXY = PrintXY + kaishiSNG
                                subPrnStar(G, GAKUNEN)

                                ' With gintSenflg set, electives are drawn by subSenPRN. Its
                                ' fourth argument differs per item: 2 here, 1 for the teacher row
                                ' and 4 for the room row.
                                If kljFlg = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, CInt(gintzahyoY + 2), NNN, 2, jNum, 3, myKamokuNaname) '選択科目２
                                ElseIf kljFlg = 1 Then
                                    Call prnSColorSet(G, NNN)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Sentaku(NNN).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 1
                                            G.DrawString(fstrMoji(Sentaku(NNN).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 2
                                            G.DrawString(fstrMoji(Sentaku(NNN).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                    End Select
                                Else
                                    Call prnLColorSet(G, JUGYO(NNN).CRLT.intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Lesson(JUGYO(NNN).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 1
                                            G.DrawString(fstrMoji(Lesson(JUGYO(NNN).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 2
                                            G.DrawString(fstrMoji(Lesson(JUGYO(NNN).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                    End Select
                                End If
                            End If

                            If gintCPflg(2) = j Then
                                PrintXY.X = (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * a
                                PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + gintzahyoY + (gintzahyoY * j) + 1
                                PrintXY = PrintXY + kaishiSNG
                                subPrnStar(G, GAKUNEN)

                                If kljFlg = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, CInt(gintzahyoY + 2), NNN, 1, jNum, 3, myKamokuNaname) '選択科目２
                                ElseIf kljFlg = 1 Then
                                    ' For an elective, only the first CRLT entry for this class
                                    ' with ○ at position jNum in jFlg is printed. With no match
                                    ' the slot stays empty.
                                    For t = 1 To Sentaku(NNN).intCRLTMAX
                                        If Sentaku(NNN).CRLT(t).intC = myKamokuNaname And Mid(Sentaku(NNN).CRLT(t).jFlg, jNum, 1) = "○" Then
                                            Call prnTColorSet(G, Sentaku(NNN).CRLT(t).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    G.DrawString(fstrMoji(Teach(Sentaku(NNN).CRLT(t).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                                Case 1
                                                    G.DrawString(fstrMoji(Teach(Sentaku(NNN).CRLT(t).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                                Case 2
                                                    G.DrawString(fstrMoji(Teach(Sentaku(NNN).CRLT(t).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnTColorSet(G, JUGYO(NNN).CRLT.intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Teach(JUGYO(NNN).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 1
                                            G.DrawString(fstrMoji(Teach(JUGYO(NNN).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 2
                                            G.DrawString(fstrMoji(Teach(JUGYO(NNN).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                    End Select
                                End If
                            End If

                            If gintCPflg(4) = j Then
                                PrintXY.X = (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * a
                                PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + gintzahyoY + (gintzahyoY * j) + 1
                                PrintXY = PrintXY + kaishiSNG
                                subPrnStar(G, GAKUNEN)

                                If kljFlg = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, CInt(gintzahyoY + 2), NNN, 4, jNum, 3, myKamokuNaname) '選択科目２
                                ElseIf kljFlg = 1 Then
                                    ' Rooms use the same first-match search as teachers.
                                    For t = 1 To Sentaku(NNN).intCRLTMAX
                                        If Sentaku(NNN).CRLT(t).intC = myKamokuNaname And Mid(Sentaku(NNN).CRLT(t).jFlg, jNum, 1) = "○" Then
                                            Call prnRColorSet(G, Sentaku(NNN).CRLT(t).intR)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    G.DrawString(fstrMoji(Room(Sentaku(NNN).CRLT(t).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                                Case 1
                                                    G.DrawString(fstrMoji(Room(Sentaku(NNN).CRLT(t).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                                Case 2
                                                    G.DrawString(fstrMoji(Room(Sentaku(NNN).CRLT(t).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnRColorSet(G, JUGYO(NNN).CRLT.intR)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Room(JUGYO(NNN).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 1
                                            G.DrawString(fstrMoji(Room(JUGYO(NNN).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                        Case 2
                                            G.DrawString(fstrMoji(Room(JUGYO(NNN).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                    End Select
                                End If
                            End If

                            ' The brush goes back to black before the lesson-name row, which then
                            ' sets its own colour through prnJColorSet.
                            PBrush = Brushes.Black
                            If gintCPflg(3) = j Then
                                PrintXY.X = (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * a
                                PrintXY.Y = intGen * (gintzahyoY * MaxY + 2) + gintzahyoY + (gintzahyoY * j) + 1
                                PrintXY = PrintXY + kaishiSNG
                                subPrnStar(G, GAKUNEN)

                                ' Elective names come from JName at the matching entry. Fixed
                                ' lessons use JUGYO's name, coloured by its intC, intR, intL and
                                ' intT.
                                If kljFlg = 1 Then
                                    For t = 1 To Sentaku(NNN).intCRLTMAX
                                        If Sentaku(NNN).CRLT(t).intC = myKamokuNaname And Mid(Sentaku(NNN).CRLT(t).jFlg, jNum, 1) = "○" Then
                                            Call prnJColorSet(G, Sentaku(NNN).CRLT(t).intC, Sentaku(NNN).CRLT(t).intR, Sentaku(NNN).CRLT(t).intL, Sentaku(NNN).CRLT(t).intT)
                                            G.DrawString(fstrMoji(Sentaku(NNN).JName(t), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnJColorSet(G, JUGYO(NNN).CRLT.intC, JUGYO(NNN).CRLT.intR, JUGYO(NNN).CRLT.intL, JUGYO(NNN).CRLT.intT)
                                    G.DrawString(fstrMoji(JUGYO(NNN).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名
                                End If
                            End If
                        Next

                        ' Returns the style set by FontBI to Regular while keeping the current
                        ' size.
                        PFont = New Font(PFont.FontFamily, PFont.Size, FontStyle.Regular)

                        'ナナメフォント対応
                        If gintPrintNaname = 0 Then
                            If Class_Renamed(myKamokuNaname).iOPT.iNM(n2, a) = 0 Or Class_Renamed(myKamokuNaname).iOPT.iNM(n2, a) > 89 Then
                                G.DrawLine(PPen, (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * a + kaishiSNG.Width, intGen * (gintzahyoY * MaxY + 2) + (gintzahyoY * 2) + kaishiSNG.Height, (n - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * (a + 1) + kaishiSNG.Width, (intGen + 1) * (gintzahyoY * MaxY + 2) + (gintzahyoY * 2) + kaishiSNG.Height)
                            End If
                        End If
                    Next
                Next
            Next
            ' Once every class has been drawn for a block, n3 forces a page break at the first
            ' class of the next block.
            n3 = 1
        Next
PrnEnd:
        ' This point is reached after the last block, or by GoTo when printing stops early. When
        ' enabled and gintKobetu is 0, gstrCMT is printed one line under the last drawn position
        ' at the left page offset.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            G.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y) 'クラス名
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width

            G.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y) 'クラス名
        End If

        sEndDOC(PPEV)                    '１行終了処理

        PBrush = Brushes.Black
        ' The completion message appears only when printing to a printer, not in preview.
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", , "印刷終了")
        End If
        Exit Sub 'ここから先はエラー発生時の処理

Errtrap:
        ' Retry resumes the statement that raised the error. Cancel clears the error and leaves
        ' without calling sEndDOC.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")

            Case MsgBoxResult.Cancel
                If gintPrinter = True Then
                End If
                Err.Clear()
                Exit Sub
            Case MsgBoxResult.Retry
                Resume
        End Select

    End Sub
End Module
