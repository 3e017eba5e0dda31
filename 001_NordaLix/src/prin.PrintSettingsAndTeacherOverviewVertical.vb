' Holds the module-wide print settings and shared drawing state, and draws a teacher timetable in
' which each teacher is a column and each day's hours are stacked row blocks. prnTeaKekaRanT is
' called with the PrintPageEventArgs of a print or preview job. It counts the enabled cell items,
' sizes the font, and works out how many days and teachers fit on one page. It then walks day
' blocks, teachers and hours, drawing names, totals and per-hour items through the shared PrintXY,
' PBrush and PFont. gintzahyoX, gintzahyoY and gintLetters drive every coordinate but are only
' read in this file, and every position is shifted by kaishiSNG before drawing.
Imports System.Drawing.Printing
Imports System.Math

Module prin
#Region "印刷設定"
    Public gintSenflg As Integer                '罫線印刷選択フラグ   0=白黒　１=選択色で印刷  2=選択色で外形と罫線のみ印刷
    Public gintPageSizeFlg As Integer           'ページに合わせて印刷するためのフラグ
    Public gintWidthSizeFlg As Integer          '横幅合わせて印刷されるフラグ
    Public gintCMTFlg As Integer                'コメント印刷の有無 0=なし 1=する
    Public gstrCMT As String                    '印刷するコメント文字列
    Public gintKobetu As Integer                'コメント印刷の指定 0=月のみ　1=日毎　
    Public gintMAXPage As Integer               '印刷される最終ページ数
    Public gintPrintPage As Integer             '現在の印刷ページ
    Public gintPrintNaname As Integer           ' 名前印刷を斜めにするフラグ 0=斜め 1=横
    Public gintPrintToPage As Integer           '印刷指定ページの最終ページ番号
    Public gintPrintRange As System.Drawing.Printing.PrintRange  '印刷範囲
    Public gintprnRYAKU As Integer              'もじ省略 0= なし 　２＝フル 1=一部省略
    Public gintprnRYAKUM As Integer             '自クラス省略設定 0= なし 1=一部省略 2=フル
    Public gintLetters As Integer               '印字文字数　文字数指定
    Public printErr As String                   'プリンターエラー参照用文字列
    Public gintPrinter As Boolean               'TrueがPrinter,FalseがPreview

    ''' <summary>
    ''' Holds the result of the most recent NewPage call; the page-range checks after it decide
    ''' whether drawing continues.
    ''' </summary>
    Dim NewP As Boolean
#End Region

#Region "先生関連　先生別横自動印字  WKintPrnOptTeach()"
    ''' <summary>
    ''' Shared drawing cursor: each item sets X and Y from the layout formulas, then adds kaishiSNG
    ''' just before DrawString or DrawLine uses it.
    ''' </summary>
    Public PrintXY As PointF
    ''' <summary>
    ''' Shared brush that the color-set routines and the drawing calls use; it is reset to black
    ''' before each teacher and after names and totals.
    ''' </summary>
    Public PBrush As Brush
    Public PPen As Pen
    ''' <summary>
    ''' Element 0's iNum is the number of teachers to print, and elements 1 to that count carry, in
    ''' iNum, the teacher index used with Teach, InTeach, InTeach2 and Tjikan.
    ''' </summary>
    Public WKintPrnOptTeach() As tprnTBL
#End Region

#Region "印刷文字大きさ"
    Public gintRFontSize As Single             '印刷標準文字サイズ
    Public gintIFontSize As Single             '印刷文字サイズ
    Public gstrRFontBold As Boolean            '印刷での文字太さ 標準太文字=TRUE　　標準細文字=FALSE
    Public gstrRFontItalic As Boolean          '印刷での文字斜体 標準斜体=TRUE　細体=FALSE
    Public gintzahyoX As Single                '基本座標　横　漢字一文字分
    Public gintzahyoY As Single                '基本座標　縦　セル１行分
    Public gintPageYobiSu As Integer           '一ページ当たりの曜日数　（時数表示の場合、複数ページになる可能性があるので）
    Public gintPageTeaSu As Integer            '一ページあたりの教師数
    ''' <summary>
    ''' Set to 1 the first time the too-many-teachers check fires, and checked before the message is
    ''' shown.
    ''' </summary>
    Private teacherVerticalMsgShown As Integer
    ''' <summary>
    ''' Result of sItteModosiTZN for the current cell, which is passed to prin2.FontBI before that
    ''' cell's items are drawn.
    ''' </summary>
    Private changedMark As Integer
    Public PMRacio As Single                   'ファイルからの文字大きさと印刷倍率との比率

#End Region

#Region "全学年全クラス印刷"

    Public Sub prnTeaKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim i As Graphics = PPEV.Graphics
        Dim j, jj, k, k1, k2, l, l1, n1, n2, n3, n4, p1, p2, iI As Integer
        Dim strSS, strStar As String
        Dim intTa As Integer

        On Error GoTo prnErr
        ' Keeps the incoming font size so it can be put back if printer setup fails. It is later
        ' reused as the base size for each teacher column.
        Dim FSize As Single = PFont.Size
        gintPrintPage = 1

        Dim xcs, jcs As Integer

        ' In VB a True comparison equals -1, so subtracting it adds 1. Flags (1, 2, 0, 0)
        ' therefore give jcs = 2 printed items per hour.
        jcs = 0     'jcs:　印刷項目数
        For xcs = 1 To 4
            jcs = jcs - (gintTPflg(xcs) > 0)
        Next
        ' xcs is reused from here on as the number of selected teachers.
        xcs = WKintPrnOptTeach(0).iNum

        ' In fit-to-page or fit-to-width mode, PrnItiranSize chooses the font size. Otherwise the
        ' standard print size is used unchanged.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then PrnItiranSize(xcs, jcs, PPEV) Else gintIFontSize = gintRFontSize

        '-------- プリンタ設定開始　設定されたプリンター名、用紙サイズおよび印刷方向をセットする--------
        If prnInit(PPEV) <> 0 Then
            ' Setup failed: the caller's font size is put back and nothing is drawn.
            PFont = New Font(PFont.FontFamily, FSize, PFont.Style)
            Exit Sub
        Else
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
            CountTjikan()
            ' Each hour row is gintzahyoY*jcs+2 high. What is left after the margins and header
            ' rows is split into hour rows, then into whole days. Example: height 1100, top margin
            ' 50, Y 20, jcs 2, 6 hours gives (1100-100-120-40)/42/6 = 3.33, so 3 days per page.
            ' The next two lines clamp the result to the range 1 to gintDay.
            gintPageYobiSu = Int((PPEV.PageBounds.Height - (PPEV.PageSettings.Margins.Top * 2) - (gintzahyoY * jcs * 3) - (gintzahyoY * 2)) / (gintzahyoY * jcs + 2) / gintHour)
            If gintPageYobiSu = 0 Then gintPageYobiSu = 1       '曜日数が０（１日に満たない）の場合１に設定　記入できない元なので
            '指定ページの最大曜日（行）数を超えれば、最大曜日（行）数にする
            If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay
            '1ページに横並びの日数、基本１日であるが、文字の大きさに依存する。
            If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
                ' As below, Int drops the fraction so no column is cut off. The final -1 leaves
                ' room for the left label column. Example: 4.6 gives 4-1 = 3 teachers.
                gintPageTeaSu = Int((PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 2) - (gintzahyoX * 3) - 1) / (gintzahyoX * gintLetters + 2)) - 1
            Else
                gintPageTeaSu = Int((PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 2) - (gintzahyoX * 3) - 1) / (gintzahyoX * gintLetters + 2)) - 1
            End If

            If gintPageTeaSu = 0 Then gintPageTeaSu = 1                 '１行以下は１とする
            ' teacherVerticalMsgShown is set here and never cleared in this module, so the warning is shown at most
            ' once.
            If teacherVerticalMsgShown = 0 And xcs > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
                teacherVerticalMsgShown = 1
                ' In fit-to-width mode the warning is not displayed, only recorded.
                If gintWidthSizeFlg = 0 Then MsgBox("文字サイズが小さくなりすぎるために、１ページに収めることができません。", vbExclamation)
            End If
            Dim p3, tprnflg As Integer
            ' tprnflg becomes 1 after each day block, which forces a new page for the first
            ' teacher of the next block. p3 stays 0 only until the very first teacher is drawn.
            tprnflg = 0                 '初期値０
            p3 = 0                  '初期値０
            ' Outer loop over day blocks. l1 is the first day of the block, and each block holds
            ' gintPageYobiSu days.
            For l1 = 1 To gintDay Step gintPageYobiSu
                i = PPEV.Graphics
                ' p1 is the teacher's column slot on the current page. Slot 0 is the left label
                ' column, so teachers start at slot 1.
                p1 = 0
                If WKintPrnOptTeach(0).iNum > 0 Then
                    For jj = 1 To WKintPrnOptTeach(0).iNum
                        PBrush = Brushes.Black
                        p2 = WKintPrnOptTeach(jj).iNum
                        p1 = p1 + 1                                                 '印刷教師人数
                        ' The first teacher ever drawn takes the Else branch and draws the header
                        ' for day 1 on the current page. Every later teacher starts a new page
                        ' when the page's columns are full or a new day block has begun.
                        If p3 = 1 Then                                               '次ページの必要性があるときの処理
                            If gintPageTeaSu < p1 Or tprnflg = 1 Then
                                NewP = NewPage(PPEV, i)
                                ' When printing a page range, a False result from NewPage stops
                                ' drawing once the page counter passes the last requested page.
                                If NewP = False And gintPrinter = True And gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then GoTo prnEnd
                                ElseIf NewP = False And gintPrinter = False Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo prnEnd
                                    Else
                                        Exit Sub
                                    End If
                                End If
                                iI = prnInit(PPEV)          'プリンタフォント小
                                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                                ' The new page restarts at the origin, and this teacher takes
                                ' column slot 1. The header is then drawn for the day block that
                                ' starts at l1.
                                PrintXY.X = 0
                                PrintXY.Y = 0
                                tprnflg = 0
                                p1 = 1                                      '印刷教師人数
                                subHutoTea(jj)
                                prnTeaKekaRanTM(PPEV, l1)
                            End If
                        Else
                            p3 = 1
                            subHutoTea(jj)
                            prnTeaKekaRanTM(PPEV, 1)
                        End If
                        '----- 教師名の表示 -----
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                        prnTColorSet(i, p2)    '色設定
                        FSize = PFont.Size

                        ' gintprnRYAKUM chooses which of the three stored teacher names is
                        ' printed.
                        Select Case gintprnRYAKUM
                            Case 0 : strSS = Trim(Teach(p2).strName)
                            Case 1 : strSS = Trim(Teach(p2).strName1)
                            Case 2 : strSS = Trim(Teach(p2).strName2)
                        End Select

                        ' A name longer than gintLetters shrinks the font in proportion. Example:
                        ' FSize 10, 4 letters, a 5-character name gives 10*4/5 = 8 points.
                        If gintLetters < Len(strSS) Then
                            PFont = New Font(PFont.FontFamily, FSize * gintLetters / Len(strSS), PFont.Style)
                        End If
                        '印刷開始座標の設定
                        If jcs > 2 Then
                            ' With three or more items the name goes one row lower, leaving room
                            ' for the extra header row. Twice the pen width keeps the text off the
                            ' ruled line.
                            PrintXY.Y = gintzahyoY * 3 + (PPen.Width * 2)
                        Else
                            PrintXY.Y = (gintzahyoY * 2) + (PPen.Width * 2)
                        End If
                        PrintXY = PrintXY + kaishiSNG
                        i.DrawString(strSS, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        '1ページに印刷される備考1、備考2の内容をテキストに加工
                        If jcs > 1 Then
                            ' When more than one item is printed, strZoku3 is drawn under the
                            ' name, again shrunk to fit gintLetters. Because (jcs > 2) is -1 when
                            ' true, its row is 4 instead of 3.
                            PFont = New Font(PFont.FontFamily, FSize, PFont.Style)
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                            PrintXY.Y = gintzahyoY * (3 - (jcs > 2)) + 2 - ((PFont.Size - FSize) * 1)
                            If gintLetters < Len(Trim(Teach(p2).strZoku3)) Then
                                PFont = New Font(PFont.FontFamily, FSize * gintLetters / Len(Trim(Teach(p2).strZoku3)), PFont.Style)
                            End If
                            PrintXY = PrintXY + kaishiSNG
                            i.DrawString(Trim(Teach(p2).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        ' The font size goes back to the column's base size, so a shrunk name font
                        ' does not carry into the totals or cells.
                        PFont = New Font(PFont.FontFamily, FSize, PFont.Style)
                        PBrush = Brushes.Black
                        If jcs > 1 Then
                            ' Totals sit below the last hour row of the page, offset by about half
                            ' a column width. When jcs > 2, (jcs > 2) = -1 moves them up one row
                            ' unit.
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + ((gintzahyoX * (gintLetters - 1)) / 2) + 2
                            PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * jcs + 2) + gintzahyoY * (jcs > 2) + 2
                            PrintXY = PrintXY + kaishiSNG
                            i.DrawString(fstrMoji(Str(Tjikan(p2, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            ' The second total is drawn only when it is positive, prefixed with
                            ' "+", one row below the first.
                            If Tjikan(p2, 2) > 0 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + ((gintzahyoX * (gintLetters - 1)) / 2) + 2
                                PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * jcs + 2) + gintzahyoY * (jcs > 2) + gintzahyoY + 2
                                PrintXY = PrintXY + kaishiSNG
                                i.DrawString("+" & fstrMoji(Str(Tjikan(p2, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        Else
                            ' With at most one item, the single total Tjikan(p2, 0) is drawn one
                            ' row below the grid.
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + ((gintzahyoX * (gintLetters - 1)) / 2) + 2
                            PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * jcs + 2) + gintzahyoY + 2
                            PrintXY = PrintXY + kaishiSNG
                            i.DrawString(fstrMoji(Str(Tjikan(p2, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        k1 = 0
                        ' k1 counts the days placed on this page, starting from 1. The loop stops
                        ' early at gintDay when the last block is shorter than gintPageYobiSu.
                        For k = l1 To l1 + gintPageYobiSu - 1
                            k2 = k
                            If k2 > gintDay Then Exit For
                            k1 = k1 + 1
                            For l = 1 To gintHour               '１時間毎
                                n1 = (k2 - 1) * 8 + l
                                ' An intHOPT(1) above 29 marks the slot as a selection entry: n3
                                ' then indexes Sentaku instead of JUGYO, and n4 is the character
                                ' position checked in jFlg.
                                If InTeach2(p2).DDHH(k2, l).intHOPT(1) > 29 Then n2 = 1 Else n2 = 0
                                n3 = InTeach(p2).DDHH(k2, l).intNum(1)
                                n4 = InTeach(p2).DDHH(k2, l).intKnum(1)
                                strStar = fstrKakuStar(InTeach2(p2).DDHH(k2, l).intHOPT(1))
                                changedMark = sItteModosiTZN(n2 + 1, n3, 0, k2, l)
                                prin2.FontBI(changedMark)
                                ' Each gintTPflg entry holds the sub-row, 1 to 4, where its item
                                ' is drawn. Each pass of j draws every item assigned to that
                                ' sub-row, so two items that share a value are drawn at the same
                                ' place.
                                For j = 1 To 4
                                    If gintTPflg(1) = j Then                                                                                    '科目クラスprnTBL=1
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                                        ' Y = day offset + hour offset + one header row + j rows.
                                        ' Example: Y 20, jcs 2 (row 42), 6 hours, second day, hour
                                        ' 3, j 1 gives 252+126+20+20+1 = 419.
                                        PrintXY.Y = (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * l + gintzahyoY + (gintzahyoY * j) + 1
                                        PrintXY = PrintXY + kaishiSNG
                                        subPrnStar(i, strStar)                                 'PRINTXY set In subPrnStar
                                        ' For a selection slot with gintSenflg = 1, subSenPRN
                                        ' draws the cell; the item codes 2, 3 and 4 mark subject,
                                        ' class and room.
                                        If n2 = 1 And gintSenflg = 1 Then '1
                                            subSenPRN(PPEV, (gintzahyoY + 2), n3, 2, n4, 1, p2)
                                        Else
                                            If n2 = 1 Then
                                                prnSColorSet(i, n3)    '色設定
                                                Select Case gintprnRYAKU                 '正式は０
                                                    Case 0 : i.DrawString(fstrMoji(Sentaku(n3).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : i.DrawString(fstrMoji(Sentaku(n3).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : i.DrawString(fstrMoji(Sentaku(n3).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            Else
                                                prnLColorSet(i, JUGYO(n3).CRLT.intL)    '色設定
                                                Select Case gintprnRYAKU                 '正式は０
                                                    Case 0 : i.DrawString(fstrMoji(Lesson(JUGYO(n3).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : i.DrawString(fstrMoji(Lesson(JUGYO(n3).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : i.DrawString(fstrMoji(Lesson(JUGYO(n3).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    If gintTPflg(2) = j Then                                                                                    '組クラスprnTBL=2
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                                        PrintXY.Y = (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * l + gintzahyoY + (gintzahyoY * j) + 1
                                        PrintXY = PrintXY + kaishiSNG
                                        subPrnStar(i, strStar)                                 'PRINTXY set In subPrnStar
                                        If n2 = 1 And gintSenflg = 1 Then '1
                                            subSenPRN(PPEV, (gintzahyoY + 2), n3, 3, n4, 1, p2)
                                        Else
                                            If n2 = 1 Then
                                                ' Only the first allocation whose teacher is this
                                                ' teacher and whose jFlg has "○" at position n4 is
                                                ' drawn. If none match, the cell stays empty.
                                                For intTa = 1 To Sentaku(n3).intCRLTMAX '配当数
                                                    If Sentaku(n3).CRLT(intTa).intT = p2 And Mid(Sentaku(n3).CRLT(intTa).jFlg, n4, 1) = "○" Then
                                                        prnCColorSet(i, Sentaku(n3).CRLT(intTa).intC)
                                                        Select Case gintprnRYAKU
                                                            Case 0 : i.DrawString(fstrMoji(Class_Renamed(Sentaku(n3).CRLT(intTa).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 1 : i.DrawString(fstrMoji(Class_Renamed(Sentaku(n3).CRLT(intTa).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 2 : i.DrawString(fstrMoji(Class_Renamed(Sentaku(n3).CRLT(intTa).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        End Select
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                prnCColorSet(i, JUGYO(n3).CRLT.intC)
                                                Select Case gintprnRYAKU
                                                    Case 0 : i.DrawString(fstrMoji(Class_Renamed(JUGYO(n3).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : i.DrawString(fstrMoji(Class_Renamed(JUGYO(n3).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : i.DrawString(fstrMoji(Class_Renamed(JUGYO(n3).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    If gintTPflg(4) = j Then                                                                                    '教室prnTBL=4
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                                        PrintXY.Y = (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * l + gintzahyoY + (gintzahyoY * j) + 1
                                        PrintXY = PrintXY + kaishiSNG
                                        subPrnStar(i, strStar)
                                        If n2 = 1 And gintSenflg = 1 Then '1
                                            subSenPRN(PPEV, (gintzahyoY + 2), n3, 4, n4, 1, p2)
                                        Else
                                            If n2 = 1 Then
                                                For intTa = 1 To Sentaku(n3).intCRLTMAX
                                                    If Sentaku(n3).CRLT(intTa).intT = p2 And Mid(Sentaku(n3).CRLT(intTa).jFlg, n4, 1) = "○" Then
                                                        prnRColorSet(i, Sentaku(n3).CRLT(intTa).intR)
                                                        Select Case gintprnRYAKU
                                                            Case 0 : i.DrawString(fstrMoji(Room(Sentaku(n3).CRLT(intTa).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 1 : i.DrawString(fstrMoji(Room(Sentaku(n3).CRLT(intTa).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 2 : i.DrawString(fstrMoji(Room(Sentaku(n3).CRLT(intTa).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        End Select
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                prnRColorSet(i, JUGYO(n3).CRLT.intR)
                                                Select Case gintprnRYAKU
                                                    Case 0 : i.DrawString(fstrMoji(Room(JUGYO(n3).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : i.DrawString(fstrMoji(Room(JUGYO(n3).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : i.DrawString(fstrMoji(Room(JUGYO(n3).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    ' The teacher item draws JName or the lesson name on every
                                    ' setting of gintSenflg, with colors chosen by prnJColorSet.
                                    PBrush = Brushes.Black
                                    If gintTPflg(3) = j Then                                                    '先生prnTBL=3
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * p1 + 1
                                        PrintXY.Y = (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * l + gintzahyoY + (gintzahyoY * j) + 1
                                        PrintXY = PrintXY + kaishiSNG
                                        subPrnStar(i, strStar)
                                        If n2 = 1 Then
                                            For intTa = 1 To Sentaku(n3).intCRLTMAX '配当数
                                                If Sentaku(n3).CRLT(intTa).intT = p2 And Mid(Sentaku(n3).CRLT(intTa).jFlg, n4, 1) = "○" Then                   '時数
                                                    prnJColorSet(i, Sentaku(n3).CRLT(intTa).intC, Sentaku(n3).CRLT(intTa).intR, Sentaku(n3).CRLT(intTa).intL, Sentaku(n3).CRLT(intTa).intT)
                                                    i.DrawString(fstrMoji(Sentaku(n3).JName(intTa), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            prnJColorSet(i, JUGYO(n3).CRLT.intC, JUGYO(n3).CRLT.intR, JUGYO(n3).CRLT.intL, JUGYO(n3).CRLT.intT)
                                            i.DrawString(fstrMoji(JUGYO(n3).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End If
                                    End If
                                Next j

                                '戻す  必ず必要
                                Dim oldPFont As Font = PFont
                                ' The style is rebuilt from the standard flags, so the next cell
                                ' starts plain. Bold (1) And CInt(True) = 1 and Italic (2) And
                                ' CInt(True) = 2, while a False flag gives 0. The font being
                                ' replaced is then disposed.
                                PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                                oldPFont.Dispose()

                                If gintPrintNaname = 0 Then                                                     '斜め罫線なしの場合
                                    ' A diagonal runs from the cell's top-left corner to its
                                    ' bottom-right corner when the slot's iNM value is 0 or at
                                    ' least 90.
                                    If Teach(p2).iOPT.iNM(k2, l) = 0 Or Teach(p2).iOPT.iNM(k2, l) >= 90 Then                                               '99は教師印刷禁止
                                        i.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * p1 + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * l + (gintzahyoY * 2) + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (p1 + 1) + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * (l + 1) + (gintzahyoY * 2) + kaishiSNG.Height)
                                    End If
                                End If
                            Next l
                        Next k
                    Next jj
                End If
                ' Marks that a day block has been drawn, so the next block begins on a fresh page.
                tprnflg = 1
            Next l1
prnEnd:
            If gintCMTFlg = 1 And gintKobetu = 0 Then          'コメント印刷あり、月
                ' The comment line is positioned from the k1 and l values the loops leave behind,
                ' placing it below the last rows drawn.
                PrintXY.Y = ((k1 - 1) * (gintzahyoY * jcs + 2) * gintHour + (gintzahyoY * jcs + 2) * (l + 1)) + (gintzahyoY * 2) + 1
                PrintXY.X = 0
                PrintXY = PrintXY + kaishiSNG
                i.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            End If
            ' Runs after the last day block or after a prnEnd jump from the page checks. The
            ' completion message appears only when printing to a printer, not in preview.
            sEndDOC(PPEV)
            PBrush = Brushes.Black
            If gintPrinter = True Then MsgBox("印刷が終了しました", , "印刷終了")
        End If
        Exit Sub
prnErr:
        ' Any runtime error in this routine lands here. Retry runs the failing statement again
        ' through Resume, and Cancel clears the error and leaves the routine.
        Select Case MsgBox(printErr, vbRetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                If gintPrinter = True Then
                End If
                Err.Clear()
                Exit Sub
            Case MsgBoxResult.Retry
                Resume
        End Select
    End Sub
#End Region

End Module
