' Draws a timetable overview of teachers onto print pages: one row band per teacher in
' WKintPrnOptTeach, one column per day and period, and each teacher's hour total beside the day
' columns. The layout comes from shared globals: cell width gintzahyoX*gintLetters+2, and row
' height gintzahyoY*TateGyou+2, where TateGyou counts how many of the four cell items (lesson,
' class, JUGYO name, room) gintTPflg switches on. Days are split into blocks of gintPageYobiSu
' days, and each block walks the whole teacher list again. NewPage and prnTeaKekaRanM start a
' fresh page with a header when rows pass gintPageTeaSu or a new block begins. prnInit must
' succeed before drawing, CountTjikan fills Tjikan before totals are read, and sEndDOC closes the
' run.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Partial Module prin
	
    ''' <summary>
    ''' Page handler for the overview. PFont, PBrush and PrintXY are module state that many steps
    ''' reassign, so the code restores font size and brush colour after each step that changes them.
    ''' </summary>
    Sub prnTeaKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)  '2016/03/21
        Dim stritemM, stritemT As String
        Dim ii As Integer
        Dim gr As System.Drawing.Graphics
        ' Static keeps msgShown for the life of the process, and nothing here resets it. So the
        ' does-not-fit warning appears at most once, even over later print runs.
        Static msgShown As Integer
        gr = PPEV.Graphics

        ' Any runtime error, including a printer failure inside a drawing call, jumps to the
        ' handler at the end, which offers Retry or Cancel.
        On Error GoTo err_Renamed
        'フォント設定
        Dim FontSize As Single
        ' Keeps the font size on entry so an early exit can put PFont back. It is reassigned per
        ' teacher further down and serves as the base size for shrinking names.
        FontSize = PFont.Size
        'ページ数初期化 2016/03/25
        gintPrintPage = 1
        Dim k As Integer    'データ件数
        Dim i As Integer    'データカウンタ
        Dim iGyou As Integer
        Dim shoriPage As Integer
        Dim TateGyou As Integer     '1項目の行数
        Dim nitiji As Integer
        Dim newG As Integer
        Dim newD, newS As Integer
        Dim stritem As String
        Dim iDay As Integer
        Dim iHour As Integer
        Dim iNum As Integer
        Dim iKnum As Integer
        Dim iJnum As Integer
        Dim intWAKU As Short
        Dim Nnaname As Integer
        Dim iWaku As Boolean
        Dim s As Integer
        Dim tc As Integer
        TateGyou = 0
        For i = 1 To 4
            ' A True comparison is -1 in VB, so subtracting it adds 1. With gintTPflg(1..4) = 1,
            ' 2, 0, 3 this gives TateGyou 3.
            TateGyou = TateGyou - (gintTPflg(i) > 0) '使用する行数をカウント
        Next i

        ' Element 0 of the list holds the teacher count, and elements 1 to k hold the teacher
        ' indices read inside the loop.
        k = WKintPrnOptTeach(0).iNum
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then     '特定サイズ または 横幅固定の場合
            ' In fixed page size or fixed width mode, prnTITIRANSize gets the teacher count and
            ' lines per row. Only the other branch sets gintIFontSize here, and the font built
            ' after prnInit scales it by PMRacio.
            Call prnTITIRANSize(k, TateGyou, PPEV)
        Else
            gintIFontSize = gintRFontSize   '特定サイズでない場合
        End If

        '最初の初期化  M 23.3.13
        '終了なら終わり
        If prnInit(PPEV) <> 0 Then
            ' When prnInit reports nonzero, nothing is drawn, and PFont is rebuilt at its entry
            ' size before leaving.
            PFont = New System.Drawing.Font(PFont.FontFamily, FontSize, PFont.Style)
            Exit Sub
        End If

        PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        'CountTjikan関数
        Call CountTjikan()

        'ページ計算
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then     '特定サイズ または 横幅固定の場合M18.7.31
            ' Margins are in millimetres, and dividing by 0.254 turns them into hundredths of an
            ' inch, the unit of PageBounds. As below, Int truncates to whole days. For example,
            ' width 827, margin 10 mm, gintzahyoX 5, gintLetters 4, gintPrnHmax 7 gives
            ' (827-78.74-40)/22/7 = 4.6, that is 4 days per page.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo * 2) / 0.254 - (gintzahyoX * gintLetters * 2)) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
        Else
            ' This branch uses the same formula as the fixed-size branch, so the mode does not
            ' change days per page.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo * 2) / 0.254 - (gintzahyoX * gintLetters * 2)) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
        End If

        ' This keeps at least one day per page even when one day is wider than the page. The value
        ' is also the Step of the page loop, and Step 0 would never advance.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then     '特定サイズ または 横幅固定の場合M18.7.25
            ' Rows per page are the page height less both margins, three header lines and 1,
            ' divided by the row height gintzahyoY*TateGyou+2, less one more row. As with days per
            ' page, Int truncates to whole rows.
            gintPageTeaSu = Int((PPEV.PageBounds.Height - (gintRPriterTateyo * 2) / 0.254 - (gintzahyoY * 3) - 1) / (gintzahyoY * TateGyou + 2)) - 1
        Else
            ' Int is floor, so Int(x-1) equals Int(x)-1 and both branches agree. For example,
            ' height 1169, 10 mm margin, gintzahyoY 10 and TateGyou 2 give (1169-78.74-30-1)/22 =
            ' 48.2, so 47 rows.
            gintPageTeaSu = Int((PPEV.PageBounds.Height - (gintRPriterTateyo * 2) / 0.254 - (gintzahyoY * 3) - 1) / (gintzahyoY * TateGyou + 2) - 1)
        End If

        If gintPageTeaSu = 0 Then gintPageTeaSu = 1
        ' The flag is set whenever the list exceeds one page in a fixed mode, but the box appears
        ' only when the width is not fixed. Either way it is not raised again.
        If msgShown = 0 And k > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
            msgShown = 1
            If gintWidthSizeFlg = 0 Then MsgBox("文字サイズが小さくなりすぎるために、１ページに収めることができません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
        End If

        Dim iFlgs, iFlgD As Integer
        ' iFlgD becomes 1 once the first page header is drawn. iFlgs is set at the end of each day
        ' block to force a page break before the next block.
        iFlgs = 0 : iFlgD = 0 '2016/02/30（新しい学年かフラグ）

        ' Clamping stops one page from claiming more days than exist. For example, 5 days with 7
        ' fitting gives 5 and a single pass.
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay '1.的な処理を追加 M17/08/23
        ' Each pass covers one block of days. With gintDay 6 and 4 days per page the passes start
        ' at days 1 and 5, and the day loop stops after day 6.
        For shoriPage = 1 To gintDay Step gintPageYobiSu   '1ページ数分

            PBrush = Brushes.Black    ' 文字色を黒色にする
            iGyou = 0 '行数
            ' An empty list draws no rows, but the comment, sEndDOC and the closing message still
            ' run.
            If WKintPrnOptTeach(0).iNum > 0 Then
                For i = 1 To WKintPrnOptTeach(0).iNum

                    iNum = WKintPrnOptTeach(i).iNum
                    ' iGyou is the row on the current page. Row bands start one band below the
                    ' header area, since Y is iGyou times the row height plus two header lines.
                    iGyou = iGyou + 1 '行数
                    If iFlgD = 1 Then '1度印刷開始している..2016/02/14
                        ' A break is needed when this teacher would pass the rows per page, or
                        ' when a new day block has begun.
                        If gintPageTeaSu < iGyou Or iFlgs = 1 Then '次の項目を印刷、次の学年の場合
                            NewP = NewPage(PPEV, gr)

                            ' When NewPage returns False on a printer run limited to some pages,
                            ' the teacher loop stops once the page passes the last requested page.
                            If NewP = False And gintPrinter = True And gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then Exit For
                            ElseIf NewP = False And gintPrinter = False Then
                                If gintPrintPage = gintMAXPage Then
                                    Exit For
                                Else
                                    Exit Sub
                                End If
                            End If

                            '最初の初期化  M 23.3.13
                            If prnInit(PPEV) <> 0 Then Exit Sub
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            PFont = New System.Drawing.Font(PFont.FontFamily, (gintIFontSize * PMRacio), PFont.Style)
                            iFlgs = 0
                            ' The teacher that caused the break becomes row 1 of the new page.
                            iGyou = 1
                            '  2016/02/17
                            Call subHutoTea(i)
                            ' The new page's header starts at the current block's first day, so
                            ' later blocks are labelled with their own days.
                            Call prnTeaKekaRanM(PPEV, shoriPage, WKintPrnOptTeach(0).iNum)
                        End If
                    Else '1ページ目..2016/02/20
                        ' The first teacher needs no NewPage, because prnInit has already prepared
                        ' the first page. The header is drawn for day 1.
                        iFlgD = 1
                        Call subHutoTea(i)
                        'Ｔ情報のヘッダーといら更新情報表示（時限を含む1段目最初部分)
                        Call prnTeaKekaRanM(PPEV, 1, WKintPrnOptTeach(0).iNum)
                    End If
                    '11/18
                    PrintXY.X = 1

                    Call prnTColorSet(gr, iNum)
                    ' Takes the size after the colour call as the base size, so shrinking and
                    ' restoring refer to it.
                    FontSize = PFont.Size

                    ' The value 0 selects strName, 1 strName1 and 2 strName2. Any other value
                    ' leaves stritemT as it was.
                    Select Case gintprnRYAKUM   ' 略称しない 2020/4/20 By169 M6
                        Case 0
                            stritemT = Trim(Teach(iNum).strName)
                        Case 1
                            stritemT = Trim(Teach(iNum).strName1)
                        Case 2
                            stritemT = Trim(Teach(iNum).strName2)
                    End Select

                    ' The font shrinks in proportion so the name fits gintLetters characters. For
                    ' example, a 6-character name with gintLetters 4 at size 12 drops to size 8.
                    If gintLetters < Len(stritemT) Then
                        '文字列項目の文字数を設定より縮小
                        PFont = New System.Drawing.Font(PFont.FontFamily, (PFont.Size * gintLetters / Len(stritemT)), PFont.Style)
                    End If

                    ' The final term moves a shrunken name down by the size it lost. For example,
                    ' going from 12 to 8 adds 4 to Y, keeping the smaller text near the row's
                    ' baseline.
                    PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + (gintzahyoY * 2) + 1 - (PFont.Size - FontSize) * 1
                    PrintXY = PrintXY + kaishiSNG
                    gr.DrawString(stritemT, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    '2行印刷の場合
                    If TateGyou > 1 Then
                        ' Resetting to the base size first makes the offset term on the second
                        ' line zero, unless strZoku3 then shrinks.
                        PFont = New System.Drawing.Font(PFont.FontFamily, FontSize, PFont.Style)
                        PrintXY.X = 1
                        PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + (gintzahyoY * 3) + 1 - (PFont.Size - FontSize) * 1
                        PrintXY = PrintXY + kaishiSNG
                        If gintLetters < Len(Trim(Teach(iNum).strZoku3)) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, FontSize * gintLetters / Len(Trim(Teach(iNum).strZoku3)), PFont.Style)
                        End If
                        gr.DrawString(Trim(Teach(iNum).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    PFont = New System.Drawing.Font(PFont.FontFamily, FontSize, PFont.Style)
                    PBrush = Brushes.Black    ' 文字色を黒色にする..2016/02/14

                    ' Totals sit past the day columns on the current page. With cell width 22, 4
                    ' days, gintHour 6 and gintLetters 4, X is 1 + 528 + 22 + 7.5 = 558.5.
                    If TateGyou > 1 Then  '2016/02/14
                        '時間の印字  M 23/12/01
                        '時間の印字  M 23/11/17
                        PrintXY.X = 1 + ((gintPageYobiSu * (gintzahyoX * gintLetters + 2)) * gintHour) + (gintzahyoX * gintLetters + 2) + (gintzahyoX * (gintLetters - 1)) / 2
                        PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + (gintzahyoY * 2) + 1
                        PrintXY = PrintXY + kaishiSNG
                        gr.DrawString(fstrMoji(Str(Tjikan(iNum, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        ' The second total, prefixed with "+", is drawn on the second line only
                        ' when it is positive.
                        If Tjikan(iNum, 2) > 0 Then
                            PrintXY.X = 1 + ((gintPageYobiSu * (gintzahyoX * gintLetters + 2)) * gintHour) + (gintzahyoX * gintLetters + 2) + (gintzahyoX * (gintLetters - 1)) / 2
                            PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + (gintzahyoY * 3) + 1
                            PrintXY = PrintXY + kaishiSNG
                            gr.DrawString("+" + fstrMoji(Str(Tjikan(iNum, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else    '2016/02/14
                        ' In a single-line layout only Tjikan(iNum, 0) is printed, on the name
                        ' line.
                        PrintXY.X = 1 + ((gintPageYobiSu * (gintzahyoX * gintLetters + 2)) * gintHour) + (gintzahyoX * gintLetters + 2) + (gintzahyoX * (gintLetters - 1)) / 2
                        PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + (gintzahyoY * 2) + 1
                        PrintXY = PrintXY + kaishiSNG
                        gr.DrawString(fstrMoji(Str(Tjikan(iNum, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    ' newD is the column of the day within the current page (1-based), while iDay
                    ' is the absolute day. The day loop stops early when the last block is short.
                    newD = 0
                    For iDay = shoriPage To shoriPage + gintPageYobiSu - 1  '4.印刷処理 M17.10.30
                        '  1.的処理を追加( 1.的な作りのため、 (gintPageYobiSu=1)のときのみ有効 M17/08/25
                        If iDay > gintDay Then Exit For
                        newD = newD + 1

                        For iHour = 1 To gintHour '1時限目から
                            nitiji = ((iDay - 1) * 8) + iHour

                            ' Values of intHOPT(1) above 29 make the cell draw from the Sentaku
                            ' entry iJnum, not from JUGYO(iJnum).
                            If InTeach2(iNum).DDHH(iDay, iHour).intHOPT(1) > 29 Then
                                Nnaname = 1
                            Else
                                Nnaname = 0
                            End If

                            iJnum = InTeach(iNum).DDHH(iDay, iHour).intNum(1)
                            ' iKnum is the character position checked in each Sentaku CRLT jFlg
                            ' string, which must read "○" there for the entry to count for this
                            ' teacher.
                            iKnum = InTeach(iNum).DDHH(iDay, iHour).intKnum(1)

                            ' The same marker text is drawn through subPrnStar before each item of
                            ' the cell.
                            stritem = fstrKakuStar(InTeach2(iNum).DDHH(iDay, iHour).intHOPT(1))

                            ' 太字と細字設定 Knum M1.0 2014/02/13
                            Call FontBI(sItteModosiTZN(Nnaname + 1, iJnum, 0, iDay, iHour))

                            ' Each gintTPflg(n) names the line that item n uses. A flag of 0 never
                            ' matches, and items with equal flags overlap on the same line.
                            For tc = 1 To TateGyou  '1～4(4段の時)
                                If gintTPflg(1) = tc Then
                                    ' Day columns are gintPrnHmax cells wide, and period iHour
                                    ' starts iHour cells into the day. For example, with cell
                                    ' width 22, gintPrnHmax 7, newD 2 and iHour 3, X is 154 + 66 =
                                    ' 220.
                                    PrintXY.X = ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * iHour)
                                    ' Line tc of the band sits at the row top plus
                                    ' (tc+1)*gintzahyoY + 1, so tc = 1 matches the Y of the
                                    ' teacher name.
                                    PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + gintzahyoY + (gintzahyoY * tc) + 1
                                    PrintXY = PrintXY + kaishiSNG
                                    Call subPrnStar(gr, stritem)
                                    ' When gintSenflg is 1, subSenPRN draws a Sentaku cell with a
                                    ' mode argument per item (2 lesson, 3 class, 4 room).
                                    ' Otherwise the name is drawn directly.
                                    If Nnaname = 1 And gintSenflg = 1 Then
                                        Call prnSColorSet(gr, iJnum)
                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJnum, 2, iKnum, 1, iNum) 'M18.4.5
                                    ElseIf Nnaname = 1 Then
                                        Call prnSColorSet(gr, iJnum)
                                        ' 2020/4/20 By169 M6 S
                                        Select Case gintprnRYAKU
                                            Case 0
                                                gr.DrawString(fstrMoji(Sentaku(iJnum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                gr.DrawString(fstrMoji(Sentaku(iJnum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                gr.DrawString(fstrMoji(Sentaku(iJnum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case Else
                                        End Select
                                        ' 2020/4/20 By169 M6 E
                                    Else
                                        Call prnLColorSet(gr, JUGYO(iJnum).CRLT.intL)
                                        ' 2020/4/20 By169 M6 S
                                        Select Case gintprnRYAKU
                                            Case 0
                                                gr.DrawString(fstrMoji(Lesson(JUGYO(iJnum).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                gr.DrawString(fstrMoji(Lesson(JUGYO(iJnum).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                gr.DrawString(fstrMoji(Lesson(JUGYO(iJnum).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case Else
                                        End Select
                                        ' 2020/4/20 By169 M6 E
                                    End If
                                End If
                                If gintTPflg(2) = tc Then
                                    PrintXY.X = ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * iHour)
                                    PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + gintzahyoY + (gintzahyoY * tc) + 1
                                    PrintXY = PrintXY + kaishiSNG
                                    Call subPrnStar(gr, stritem)
                                    If Nnaname = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJnum, 3, iKnum, 1, iNum)
                                    ElseIf Nnaname = 1 Then
                                        ' Only the first CRLT entry that matches both the teacher
                                        ' and the "○" at position iKnum is drawn. With no match,
                                        ' the line is left empty.
                                        For s = 1 To Sentaku(iJnum).intCRLTMAX
                                            If Sentaku(iJnum).CRLT(s).intT = iNum And Mid(Sentaku(iJnum).CRLT(s).jFlg, iKnum, 1) = "○" Then
                                                Call prnCColorSet(gr, Sentaku(iJnum).CRLT(s).intC)
                                                ' 2020/4/20 By169 M6 S
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        gr.DrawString(fstrMoji(Class_Renamed(Sentaku(iJnum).CRLT(s).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        gr.DrawString(fstrMoji(Class_Renamed(Sentaku(iJnum).CRLT(s).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        gr.DrawString(fstrMoji(Class_Renamed(Sentaku(iJnum).CRLT(s).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case Else
                                                End Select
                                                ' 2020/4/20 By169 M6 E
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnCColorSet(gr, JUGYO(iJnum).CRLT.intC)
                                        ' 2020/4/20 By169 M6 S
                                        Select Case gintprnRYAKU
                                            Case 0
                                                gr.DrawString(fstrMoji(Class_Renamed(JUGYO(iJnum).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                gr.DrawString(fstrMoji(Class_Renamed(JUGYO(iJnum).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                gr.DrawString(fstrMoji(Class_Renamed(JUGYO(iJnum).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case Else
                                        End Select
                                        ' 2020/4/20 By169 M6 E
                                    End If
                                End If
                                If gintTPflg(4) = tc Then
                                    PrintXY.X = ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * iHour)
                                    PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + gintzahyoY + (gintzahyoY * tc) + 1
                                    PrintXY = PrintXY + kaishiSNG
                                    Call subPrnStar(gr, stritem)
                                    If Nnaname = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJnum, 4, iKnum, 1, iNum)
                                    ElseIf Nnaname = 1 Then
                                        For s = 1 To Sentaku(iJnum).intCRLTMAX
                                            If Sentaku(iJnum).CRLT(s).intT = iNum And Mid(Sentaku(iJnum).CRLT(s).jFlg, iKnum, 1) = "○" Then
                                                Call prnRColorSet(gr, Sentaku(iJnum).CRLT(s).intR)
                                                ' 2020/4/20 By169 M6 S
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        gr.DrawString(fstrMoji(Room(Sentaku(iJnum).CRLT(s).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        gr.DrawString(fstrMoji(Room(Sentaku(iJnum).CRLT(s).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        gr.DrawString(fstrMoji(Room(Sentaku(iJnum).CRLT(s).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case Else
                                                End Select
                                                ' 2020/4/20 By169 M6 E
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnRColorSet(gr, JUGYO(iJnum).CRLT.intR)
                                        ' 2020/4/20 By169 M6 S
                                        Select Case gintprnRYAKU
                                            Case 0
                                                gr.DrawString(fstrMoji(Room(JUGYO(iJnum).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                gr.DrawString(fstrMoji(Room(JUGYO(iJnum).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                gr.DrawString(fstrMoji(Room(JUGYO(iJnum).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case Else
                                        End Select
                                        ' 2020/4/20 By169 M6 E
                                    End If
                                End If

                                ' The class and room items set their own colours, so the brush
                                ' goes back to black before the JUGYO name item.
                                PBrush = Brushes.Black    ' 文字色を黒色にする
                                If gintTPflg(3) = tc Then
                                    PrintXY.X = ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * iHour)
                                    PrintXY.Y = iGyou * (gintzahyoY * TateGyou + 2) + gintzahyoY + (gintzahyoY * tc) + 1
                                    PrintXY = PrintXY + kaishiSNG
                                    Call subPrnStar(gr, stritem)
                                    If Nnaname = 1 Then
                                        For s = 1 To Sentaku(iJnum).intCRLTMAX
                                            If Sentaku(iJnum).CRLT(s).intT = iNum And Mid(Sentaku(iJnum).CRLT(s).jFlg, iKnum, 1) = "○" Then
                                                Call prnJColorSet(gr, Sentaku(iJnum).CRLT(s).intC, Sentaku(iJnum).CRLT(s).intR, Sentaku(iJnum).CRLT(s).intL, Sentaku(iJnum).CRLT(s).intT)
                                                gr.DrawString(fstrMoji(Sentaku(iJnum).JName(s), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnJColorSet(gr, JUGYO(iJnum).CRLT.intC, JUGYO(iJnum).CRLT.intR, JUGYO(iJnum).CRLT.intL, JUGYO(iJnum).CRLT.intT)
                                        gr.DrawString(fstrMoji(JUGYO(iJnum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next

                            ' iDayが1杯になったときの処理
                            Dim oldFont As System.Drawing.Font = PFont
                            ' Keeps the size but replaces the style with the report's bold and
                            ' italic settings, which undoes what FontBI set for this slot before
                            ' the next one.
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints,
                            CType(IIf(gstrRFontBold = True, FontStyle.Bold, 0), FontStyle) Or CType(IIf(gstrRFontItalic = True, FontStyle.Italic, 0), FontStyle))
                            ' The replaced font is disposed once PFont points at the new one.
                            oldFont.Dispose()
                            If gintPrintNaname = 0 Then
                                ' With gintPrintNaname 0, a slot whose iNM is 0 or above 89 gets a
                                ' diagonal from its top-left to its bottom-right corner, offset by
                                ' kaishiSNG.
                                If Teach(iNum).iOPT.iNM(iDay, iHour) = 0 Or Teach(iNum).iOPT.iNM(iDay, iHour) > 89 Then
                                    gr.DrawLine(PPen, ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + (((gintzahyoX * gintLetters + 2) * iHour) + kaishiSNG.Width),
                                        (iGyou * (gintzahyoY * TateGyou + 2)) + (gintzahyoY * 2) + kaishiSNG.Height,
                                        ((newD - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + (((gintzahyoX * gintLetters + 2) * (iHour + 1)) + kaishiSNG.Width),
                                        ((iGyou + 1) * (gintzahyoY * TateGyou + 2)) + (gintzahyoY * 2) + kaishiSNG.Height)
                                End If
                            End If
                        Next iHour
                    Next iDay
                Next i '11/19
            End If
            ' Setting the flag here forces NewPage for the first teacher of the next day block, so
            ' each block starts on its own page.
            iFlgs = 1
        Next shoriPage

        '印刷(紙へ)                                    '印刷開始

        If gintCMTFlg = 1 And gintKobetu = 0 Then
            ' The comment goes one line below the last Y that a cell set, starting at the left
            ' margin offset.
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1 '2020-8-15 By169 M6 コメント記載位置の修正（1行改行） 
            PrintXY.X = kaishiSNG.Width
            gr.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' Ends the document only after all blocks are drawn. The preview exit through Exit Sub
        ' skips it.
        Call sEndDOC(PPEV)
        PBrush = Brushes.Black    ' 文字色を黒色にする M18.4.5

        If gintPrinter = True Then MsgBox("印刷が終了しました", MsgBoxStyle.OKOnly, "印刷終了")
        Exit Sub

        'エラー発生
err_Renamed:

        ' Retry runs the failing statement again through Resume. Cancel clears the error and
        ' leaves without drawing the rest.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー") '2016/03/08　メッセージの修正
            Case MsgBoxResult.Cancel
                GoTo note
            Case MsgBoxResult.Retry
                Resume
        End Select
        Exit Sub

note:
        If gintPrinter = True Then
        End If

        ' Clearing Err stops the cancelled error from staying set after the routine returns.
        Err.Clear()
    End Sub
End Module
