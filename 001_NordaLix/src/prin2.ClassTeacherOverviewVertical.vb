' Draws a vertical timetable overview page by page: each selected class and then each selected
' teacher gets a column, and days and hours run down the page. prnCTKekaRanT first counts the
' sub-rows each hour cell needs from the class and teacher display flags. It sizes the font and
' works out how many days and columns fit on a page. It then walks the days in page-sized blocks,
' placing class columns before teacher columns, and calls NewPage when a column would pass the
' per-page limit or a new day block begins. Each cell shows up to four items taken from either the
' Sentaku tables or JUGYO, at the sub-row positions stored in gintCPflg and gintTPflg.
Imports System.Drawing.Printing

Partial Module prin2
    ' classTeacherVerticalMsgShown: the too-small-font warning was shown; changedMark: the undo mark that FontBI styles the cell by.
    Private classTeacherVerticalMsgShown As Integer
    ''' <summary>
    ''' Module-level, but it is written and read within a single cell of the drawing loops.
    ''' </summary>
    Private changedMark As Integer
    ''' <summary>
    ''' Takes the PrintPageEventArgs of the page being drawn. It returns early with Exit Sub when
    ''' prnInit reports True, or when NewPage returns False in preview and gintPrintPage has not
    ''' reached gintMAXPage. Otherwise it runs through every day block, ends the document with
    ''' sEndDOC and, when printing to a printer, shows a completion message. Runtime errors go to
    ''' errHandler.
    ''' </summary>
    Sub prnCTKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        'クラス単位と先生単位
        Dim JG As Graphics

        On Error GoTo errHandler
        JG = PPEV.Graphics
        ' Holds the caller's font size, which is restored if prnInit stops the routine early. The
        ' same variable is later reused to hold each column's unshrunk size while long names are
        ' drawn smaller.
        Dim FontSizeSave As Single = prin.PFont.Size  'フォント保存
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim p As Integer
        Dim wi As Integer

        Dim jnum As Integer
        Dim tnum As Integer
        Dim hop As Integer
        Dim yy As Integer
        Dim ii As Integer
        Dim tno As Integer
        Dim cc As String
        Dim pb As Integer

        Dim mName As String
        Dim thcnt As Integer
        Dim cno As Integer

        Dim tcnt As Integer = 0
        Dim maxCNum As Integer
        Dim maxTNum As Integer
        Dim maxjgcnt As Integer = 0

        ' The page counter restarts at 1 on each call; page breaks compare it with gintPrintToPage
        ' and gintMAXPage.
        prin.gintPrintPage = 1

        'クラスと先生の最大行数
        For i = 1 To 4 'クラス　最大行数
            ' A flag greater than 0 means the item is shown in class cells (gintCPflg) or teacher
            ' cells (gintTPflg), and its value is the sub-row position 1 to 4 used when drawing. A
            ' flag of 0 hides the item.
            If prin.gintCPflg(i) > 0 Then
                tcnt = tcnt + 1
            End If
            If prin.gintTPflg(i) > 0 Then
                maxjgcnt = maxjgcnt + 1
            End If
        Next
        ' maxTNum is the larger of the two counts and sets every cell's height to gintzahyoY *
        ' maxTNum + 2. Example: class flags 1,2,0,3 and teacher flags 1,0,0,2 count 3 and 2, so
        ' maxTNum is 3.
        maxTNum = maxjgcnt
        If maxjgcnt < tcnt Then
            maxTNum = tcnt
        End If
        ' Entry 0 of each option list holds the number of selected classes or teachers, and
        ' entries 1 to that count hold their indices, as the loops below read them. tnum holds the
        ' teacher count only until the drawing loop, where it is reused as the teacher column
        ' counter.
        maxCNum = prin.WKintPrnOptClass(0).iNum
        tnum = prin.WKintPrnOptTeach(0).iNum

        ' When fitting to page size or width is requested, prnTITIRANSizeT receives the total
        ' column count and the sub-row count. Otherwise the fixed gintRFontSize is used.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            prnTITIRANSizeT(maxCNum + tnum, maxTNum, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        ' A True result from prnInit stops the page: the caller's font size is restored and
        ' nothing is drawn.
        If prnInit(PPEV) Then
            PFont = New Font(PFont.FontFamily, FontSizeSave, PFont.Style)
            Exit Sub
        End If
        ' All drawing starts from gintIFontSize scaled by PMRacio, and each page break rebuilds
        ' the font the same way.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        Call CountTjikan()
        ' The page height is in hundredths of an inch, so each margin in mm is divided by 0.254.
        ' Three header bands of maxTNum rows and two more gintzahyoY are also taken off. The rest
        ' is divided by cell height and hours per day, then truncated. Example: height 1169,
        ' margin 5 (19.7 each side), gintzahyoY 10, maxTNum 3 and gintHour 6 give (1169 - 39.4 -
        ' 90 - 20) / 32 / 6 = 5.3, so 5 days.
        gintPageYobiSu = Int((PPEV.PageBounds.Height - gintRPriterYokoyo / 0.254 * 2 - gintzahyoY * maxTNum * 3 - gintzahyoY * 2) / (gintzahyoY * maxTNum + 2) / 定義.gintHour) 'ページの縦幅 - プリンタの上下マージン(mm) - タイトルと曜日部分
        ' A zero result is raised to 1 so the Step of the day loop never becomes 0, which would
        ' loop forever. The next check caps the value at gintDay.
        If gintPageYobiSu = 0 Then
            gintPageYobiSu = 1
        End If
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Columns per page. Int drops a column that does not wholly fit. The final -1 keeps
            ' column slot 0 free, since columns are placed at width * jnum with jnum starting at
            ' 1. Example: width 850, margin 39.4, gintzahyoX 10, gintLetters 4 gives (850 - 39.4 -
            ' 30 - 1) / 42 = 18.6, so 17.
            gintPageTeaSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1 '先生ページ数
        Else
            ' The same column formula applies whether or not fitting is on, so the worked example
            ' above holds here too.
            gintPageTeaSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1 '先生ページ数
        End If


        ' A zero result is raised to 1 so every page takes at least one column.
        If gintPageTeaSu = 0 Then
            gintPageTeaSu = 1
        End If
        ' Class and teacher columns share one page, so both page-break tests use this one limit.
        gintPageClsSu = gintPageTeaSu        'クラス単位・先生単位　とも同じ

        ' classTeacherVerticalMsgShown makes this check run once: it is tested only while 0 and set to 1 here. The message
        ' is shown only when gintPageSizeFlg is set and gintWidthSizeFlg is not.
        If classTeacherVerticalMsgShown = 0 And maxCNum + tnum > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
            classTeacherVerticalMsgShown = 1
            If gintWidthSizeFlg = 0 Then
                MsgBox("文字サイズが小さくなりすぎるために、１ページに収めることができません。", MsgBoxStyle.Exclamation)
            End If
        End If

        Dim tdCnt As Integer '点数計算用
        Dim s As Integer
        Dim cFlg As Integer
        Dim kFlg As Integer
        Dim tFlg As Integer '==0 は クラス単位の印刷　==1　は先生単位の印刷

        ' tdCnt becomes 1 after each day block, which makes the next block's first column force a
        ' new page. tFlg stays 0 only until the first column of the whole run has been started.
        tdCnt = 0
        tFlg = 0
        ' s is the first day of each block. Example: gintDay 6 and gintPageYobiSu 4 give s = 1
        ' (days 1 to 4) and s = 5 (days 5 and 6). jnum restarts at 0 so column slots count again
        ' from the left.
        For s = 1 To gintDay Step gintPageYobiSu
            jnum = 0

            'クラス
            If prin.WKintPrnOptClass(0).iNum > 0 Then
                For cno = 1 To prin.WKintPrnOptClass(0).iNum
                    ' i is the class index from the option list, and jnum is the column slot on
                    ' the current page.
                    i = prin.WKintPrnOptClass(cno).iNum
                    jnum = jnum + 1 '連
                    ' The very first column of the run skips NewPage and uses the page already
                    ' being drawn. Every later column starts a new page only when it would pass
                    ' gintPageClsSu or when a new day block has begun.
                    If tFlg = 1 Then
                            If gintPageClsSu < jnum Or tdCnt = 1 Then 'クラスページ数が１ページの上限数より大きい場合

                                ' When NewPage returns False and a page range is being printed,
                                ' drawing ends at endLine once the counter passes gintPrintToPage.
                                ' In preview (gintPrinter False) it ends at endLine on page
                                ' gintMAXPage and otherwise returns without finishing the
                                ' document. When printing with no page range, a False result does
                                ' not stop drawing.
                                NewP = NewPage(PPEV, JG)
                                If (NewP = False And gintPrinter = True) AndAlso _
                                    gintPrintRange = PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then GoTo endLine
                                Else
                                    If NewP = False And gintPrinter = False Then
                                        If gintPrintPage = gintMAXPage Then
                                            GoTo endLine
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                                ' Sets up a fresh page: the font is rebuilt, PrintXY is cleared
                                ' and the column restarts at slot 1. Then both header calls run
                                ' again with the current day block s.
                                pb = prnInit(PPEV)
                                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                                PrintXY.X = 0 : PrintXY.Y = 0
                                tdCnt = 0 'tdCntを1にすると再びクラス単位の印刷を促す(看護学校)
                                jnum = 1
                                subHutoCT(cno)
                                            prnCTKekaRanTM(PPEV, s, prin.WKintPrnOptClass(0).iNum, prin.WKintPrnOptTeach(0).iNum)
                            End If
                    Else
                        tFlg = 1
                        subHutoCT(cno)
                                prnCTKekaRanTM(PPEV, s, prin.WKintPrnOptClass(0).iNum, prin.WKintPrnOptTeach(0).iNum)
                    End If

                    ' The column's left edge is the slot number times the column width gintzahyoX
                    ' * gintLetters + 2, plus 1. Example: gintzahyoX 10, gintLetters 4 and jnum 3
                    ' give 42 * 3 + 1 = 127.
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * jnum + 1
                    prnCColorSet(JG, i)
                    ' Keeps the size from before any shrinking, so the header and zoku3 lines can
                    ' be put back to it.
                    FontSizeSave = PFont.Size
                    'jname
                    Select Case gintprnRYAKUM
                        ' gintprnRYAKUM selects the full name or one of the two alternate name
                        ' fields. Any other value leaves mName as it was: the previous column's
                        ' name, or Nothing for the first column.
                        Case 0 : mName = Trim(定義.Class_Renamed(i).strName)
                        Case 1 : mName = Trim(定義.Class_Renamed(i).strName1)
                        Case 2 : mName = Trim(定義.Class_Renamed(i).strName2)
                    End Select

                    ' Names longer than gintLetters characters are drawn with the font scaled by
                    ' gintLetters divided by the name length. Example: size 9, 4 letters and a
                    ' 6-character name give size 6.
                    If gintLetters < Len(mName) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(mName), PFont.Style)
                    End If
                    ' The name band sits three gintzahyoY down when more than two sub-rows are
                    ' used, otherwise two, plus two pen widths.
                    If maxTNum > 2 Then
                        PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                    Else
                        PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                    End If


                    ' kaishiSNG is a Size added to the point, shifting every drawn item by the
                    ' same origin offset.
                    PrintXY += kaishiSNG
                    JG.DrawString(mName, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PFont = New Font(PFont.FontFamily, FontSizeSave, PFont.Style)
                    'zoku3
                    If maxTNum > 1 Then
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * jnum + 1
                        ' CInt(True) is -1 in VB, so the band is 4 * gintzahyoY when maxTNum > 2
                        ' and 3 * gintzahyoY otherwise, one band below the name. The font was just
                        ' restored to FontSizeSave, so the size difference term is 0 here.
                        ' Example: gintzahyoY 10 and maxTNum 3 give 42.
                        PrintXY.Y = gintzahyoY * (3 - CInt(maxTNum > 2)) + 2 - (PFont.Size - FontSizeSave) * 1
                        PrintXY += kaishiSNG

                        ' Shrinks from FontSizeSave rather than the current size, so the name's
                        ' shrink does not compound.
                        If gintLetters < Len(Trim(定義.Class_Renamed(i).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, FontSizeSave * gintLetters / Len(Trim(定義.Class_Renamed(i).strZoku3)), PFont.Style)
                        End If
                        JG.DrawString(Trim(定義.Class_Renamed(i).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    ' Restored again so the cells below start from the column's unshrunk size.
                    PFont = New Font(PFont.FontFamily, FontSizeSave, PFont.Style)

                    p = 0

                    ' p is the day's position within the page, from 1 up to gintPageYobiSu. Days
                    ' past gintDay in the last, partial block are skipped.
                    For yy = s To s + gintPageYobiSu - 1
                        If yy > gintDay Then Exit For
                        p = p + 1

                        For k = 1 To gintHour

                            hop = (yy - 1) * 8 + k
                            ' A HOPT value above 29 routes the cell through Sentaku(cFlg) and its
                            ' CRLT entries (wi = 1). Otherwise cFlg indexes JUGYO directly. wi + 1
                            ' is also the first argument of sItteModosiTZN.
                            If 定義.InClass2(i).DDHH(yy, k).intHOPT(1) > 29 Then
                                wi = 1
                            Else
                                wi = 0
                            End If

                            ' cFlg selects the Sentaku or JUGYO entry. kFlg is the character
                            ' position in each CRLT jFlg string that must hold ○ for that entry to
                            ' count for this slot.
                            cFlg = 定義.InClass(i).DDHH(yy, k).intNum(1)
                            kFlg = 定義.InClass(i).DDHH(yy, k).intKnum(1)
                            ' The HOPT value is copied into a Byte and passed to fstrKakuStar,
                            ' which returns the star text cc. Whatever CPC holds afterwards is
                            ' written back into InClass2.
                            Dim CPC As Byte = 定義.InClass2(i).DDHH(yy, k).intHOPT(1)
                            cc = prin.fstrKakuStar(CPC)
                            InClass2(i).DDHH(yy, k).intHOPT(1) = CPC
                            ' changedMark drives FontBI, which sets the style for this cell; the style is
                            ' reset after the four rows are drawn.
                            changedMark = ItteModosi.sItteModosiTZN(wi + 1, cFlg, 0, yy, k) '連続したらtrue LNEWFLG更新のみ
                            Call FontBI(changedMark)

                            ' ii is the sub-row position 1 to 4, and each item is drawn where its
                            ' gintCPflg entry equals ii. An item whose flag is 0 never appears,
                            ' and two items with the same flag are drawn on the same spot.
                            For ii = 1 To 4

                                If (prin.gintCPflg(1) = ii) Then
                                    ' The item's X leaves out the +1 used for the header. Y adds
                                    ' full days above ((p - 1) * cell height * hours), then k cell
                                    ' heights, so the first hour sits one cell down. It then adds
                                    ' ii + 1 rows of gintzahyoY and 1. Example: gintzahyoY 10,
                                    ' maxTNum 3 (cell 32), gintHour 6, p 2, k 3 and ii 2 give 192
                                    ' + 96 + 20 + 1 + 10 = 319.
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * jnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY


                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    ' With gintSenflg 1, Sentaku cells go to subSenPRN. Its fourth
                                    ' argument is 2 for this row, 1 for the teacher row and 4 for
                                    ' the room row. The class half passes 3 and i as the last two
                                    ' arguments, the teacher half 1 and thcnt. Otherwise a Sentaku
                                    ' cell shows the Sentaku name and a JUGYO cell its lesson's
                                    ' name.
                                    If wi = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 2, kFlg, 3, i)
                                    ElseIf wi = 1 Then
                                        prnSColorSet(JG, cFlg)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        ' A JUGYO cell holds a single CRLT record, so the lesson
                                        ' index is read straight from it.
                                        prnLColorSet(JG, 定義.JUGYO(cFlg).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If

                                If (prin.gintCPflg(2) = ii) Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * jnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY


                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    If wi = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 1, kFlg, 3, i)
                                    ElseIf wi = 1 Then 'クラス単位
                                        ' Only the first CRLT entry for this class whose jFlg has
                                        ' ○ at position kFlg is drawn. When no entry matches, the
                                        ' row stays empty.
                                        For j = 1 To Sentaku(cFlg).intCRLTMAX
                                            If Sentaku(cFlg).CRLT(j).intC = i And Mid(Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                '教師
                                                prnTColorSet(JG, 定義.Sentaku(cFlg).CRLT(j).intT)
                                                Select Case gintprnRYAKU
                                                    Case 0 : JG.DrawString(fstrMoji(Teach(Sentaku(cFlg).CRLT(j).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : JG.DrawString(fstrMoji(Teach(Sentaku(cFlg).CRLT(j).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : JG.DrawString(fstrMoji(Teach(Sentaku(cFlg).CRLT(j).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For
                                            End If
                                        Next

                                    Else
                                        ' The teacher comes from the JUGYO entry's own CRLT
                                        ' record.
                                        prnTColorSet(JG, 定義.JUGYO(cFlg).CRLT.intT)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(Teach(定義.JUGYO(cFlg).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(Teach(定義.JUGYO(cFlg).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(Teach(定義.JUGYO(cFlg).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                If prin.gintCPflg(4) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * jnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY

                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    If wi = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 4, kFlg, 3, i)
                                    ElseIf wi = 1 Then
                                        ' Uses the same first-match search as the teacher row,
                                        ' reading the room index instead.
                                        For j = 1 To Sentaku(cFlg).intCRLTMAX
                                            If Sentaku(cFlg).CRLT(j).intC = i And Mid(Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                '部屋
                                                prnRColorSet(JG, Sentaku(cFlg).CRLT(j).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For
                                            End If
                                        Next

                                    Else
                                        ' The room comes from the JUGYO entry's own CRLT record.
                                        prnRColorSet(JG, 定義.JUGYO(cFlg).CRLT.intR)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                If prin.gintCPflg(3) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * jnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY

                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    ' The entry-name row has no subSenPRN branch. Sentaku cells
                                    ' always search CRLT and draw JName(j) of the first match,
                                    ' while JUGYO cells draw the JUGYO name.
                                    If wi = 1 Then
                                        For j = 1 To Sentaku(cFlg).intCRLTMAX
                                            If Sentaku(cFlg).CRLT(j).intC = i And Mid(Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                '授業
                                                prnJColorSet(JG, 定義.Sentaku(cFlg).CRLT(j).intC, 定義.Sentaku(cFlg).CRLT(j).intR, 定義.Sentaku(cFlg).CRLT(j).intL, 定義.Sentaku(cFlg).CRLT(j).intT)
                                                ' prnJColorSet receives the matched entry's class,
                                                ' room, lesson and teacher indices.
                                                JG.DrawString(fstrMoji(Sentaku(cFlg).JName(j), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        prnJColorSet(JG, 定義.JUGYO(cFlg).CRLT.intC, 定義.JUGYO(cFlg).CRLT.intR, 定義.JUGYO(cFlg).CRLT.intL, 定義.JUGYO(cFlg).CRLT.intT)
                                        JG.DrawString(fstrMoji(定義.JUGYO(cFlg).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If

                            Next ii
                            ' After the four items the font is rebuilt at the same size with the
                            ' report's base style, undoing FontBI. Each style bit is ANDed with
                            ' the flag's integer value, so the bit survives only if that value
                            ' contains it (as -1 from True does), and 0 drops it.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            If gintPrintNaname = 0 Then
                                ' With gintPrintNaname 0, a cell whose iNM value is 0 or at least
                                ' 90 gets a diagonal from its top-left to its bottom-right corner.
                                ' The line spans one column width and one cell height, shifted 2 *
                                ' gintzahyoY down and by kaishiSNG.
                                If 定義.Class_Renamed(i).iOPT.iNM(yy, k) = 0 Or 定義.Class_Renamed(i).iOPT.iNM(yy, k) >= 90 Then
                                    JG.DrawLine(PPen, (gintzahyoX * (gintLetters) + 2) * jnum + kaishiSNG.Width, (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * (gintLetters) + 2) * (jnum + 1) + kaishiSNG.Width, (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k + 1) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next
                    Next
                Next
            End If


            ' Teacher columns continue on the same page after the class columns, since tnum starts
            ' from the last class slot.
            tnum = jnum
            '先生

            If prin.WKintPrnOptTeach(0).iNum > 0 Then
                For tno = 1 To prin.WKintPrnOptTeach(0).iNum
                    ' thcnt is the teacher index from the option list.
                    thcnt = prin.WKintPrnOptTeach(tno).iNum

                    tnum = tnum + 1 '連
                    If tFlg = 1 Then

                        ' Same page-break rule as for classes, using gintPageTeaSu; after a break
                        ' tnum restarts at 1.
                        If gintPageTeaSu < tnum Or tdCnt = 1 Then

                            ' A False result from NewPage is handled exactly as in the class half.
                            NewP = NewPage(PPEV, JG)
                            If (NewP = False And gintPrinter = True) AndAlso _
                                gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then GoTo endLine
                            Else
                                If NewP = False And gintPrinter = False Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo endLine
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            pb = prnInit(PPEV)
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            'プリンタコントロールの初期化は不要、PrintPageごとの表現
                            PrintXY.X = 0 : PrintXY.Y = 0
                            tdCnt = 0 'tdCntを1にすると再びクラス単位の印刷を促す(看護学校)
                            tnum = 1
                            subHutoCT(tno)
                            prnCTKekaRanTM(PPEV, s, prin.WKintPrnOptClass(0).iNum, prin.WKintPrnOptTeach(0).iNum)
                        End If
                    Else
                        tFlg = 1
                        subHutoCT(tno)
                        prnCTKekaRanTM(PPEV, s, prin.WKintPrnOptClass(0).iNum, prin.WKintPrnOptTeach(0).iNum)

                    End If

                    'jname
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * tnum + 1
                    ' The teacher header uses the same placement, name choice and shrinking as the
                    ' class header, reading Teach instead of Class_Renamed.
                    prnTColorSet(JG, thcnt)
                    FontSizeSave = PFont.Size
                    Select Case gintprnRYAKUM
                        Case 0 : mName = Trim(Teach(thcnt).strName)
                        Case 1 : mName = Trim(Teach(thcnt).strName1)
                        Case 2 : mName = Trim(Teach(thcnt).strName2)
                    End Select
                    If gintLetters < Len(mName) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(mName), PFont.Style)
                    End If
                    If maxTNum > 2 Then
                        PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                    Else
                        PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                    End If


                    PrintXY += kaishiSNG
                    JG.DrawString(mName, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PFont = New Font(PFont.FontFamily, FontSizeSave, PFont.Style)
                    'zoku3
                    If maxTNum > 1 Then
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * tnum + 1
                        PrintXY.Y = gintzahyoY * (3 - CInt(maxTNum > 2)) + 2 - (PFont.Size - FontSizeSave) * 1
                        PrintXY += kaishiSNG

                        If gintLetters < Len(Trim(Teach(thcnt).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, FontSizeSave * gintLetters / Len(Trim(Teach(thcnt).strZoku3)), PFont.Style)
                        End If

                        JG.DrawString(Trim(Teach(thcnt).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PFont = New Font(PFont.FontFamily, FontSizeSave, PFont.Style)

                    'じかん

                    If maxTNum > 1 Then
                        ' Hour totals from Tjikan go below the grid. X adds gintzahyoX *
                        ' (gintLetters - 1) / 2 + 2 to the column edge (17 for 10 and 4). Y is a
                        ' full page of days plus two cells, using gintPageYobiSu even on a partial
                        ' last block; CInt(True) = -1 lifts it one gintzahyoY when maxTNum > 2.
                        ' Example: 5 days, 6 hours, cell 32 and gintzahyoY 10 give 32 * 32 - 10 +
                        ' 2 = 1016.
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * tnum + gintzahyoX * (gintLetters - 1) / 2 + 2
                        PrintXY.Y = (gintPageYobiSu * 定義.gintHour + 2) * (gintzahyoY * maxTNum + 2) + gintzahyoY * CInt(maxTNum > 2) + 2
                        PrintXY += kaishiSNG
                        JG.DrawString(fstrMoji(Str(Tjikan(thcnt, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        ' A second figure from Tjikan column 2 appears one gintzahyoY lower with a
                        ' leading +, but only when it is positive.
                        If Tjikan(thcnt, 2) > 0 Then
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * tnum + gintzahyoX * (gintLetters - 1) / 2 + 2
                            PrintXY.Y = (gintPageYobiSu * 定義.gintHour + 2) * (gintzahyoY * maxTNum + 2) + gintzahyoY * CInt(maxTNum > 2) + gintzahyoY + 2
                            PrintXY += kaishiSNG
                            JG.DrawString("+" & fstrMoji(Str(Tjikan(thcnt, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        ' With a single sub-row only the column 0 figure is shown, one gintzahyoY
                        ' below the end of the grid.
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * tnum + gintzahyoX * (gintLetters - 1) / 2 + 2
                        PrintXY.Y = (gintPageYobiSu * 定義.gintHour + 2) * (gintzahyoY * maxTNum + 2) + gintzahyoY + 2
                        PrintXY += kaishiSNG
                        JG.DrawString(fstrMoji(Str(Tjikan(thcnt, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    End If
                    p = 0

                    For yy = s To s + gintPageYobiSu - 1
                        If yy > gintDay Then Exit For
                        p = p + 1

                        For k = 1 To 定義.gintHour

                            hop = (yy - 1) * 8 + k
                            ' Same cell logic as the class half, but it reads InTeach and InTeach2
                            ' for teacher thcnt and matches CRLT entries on intT instead of intC.
                            If 定義.InTeach2(thcnt).DDHH(yy, k).intHOPT(1) > 29 Then
                                wi = 1
                            Else
                                wi = 0
                            End If

                            cFlg = 定義.InTeach(thcnt).DDHH(yy, k).intNum(1)
                            kFlg = 定義.InTeach(thcnt).DDHH(yy, k).intKnum(1)
                            Dim TPC As Byte = 定義.InTeach2(thcnt).DDHH(yy, k).intHOPT(1)
                            cc = prin.fstrKakuStar(TPC)
                            ' As on the class side, the Byte passed to fstrKakuStar is stored back
                            ' into InTeach2 after the call.
                            InTeach2(thcnt).DDHH(yy, k).intHOPT(1) = TPC
                            changedMark = ItteModosi.sItteModosiTZN(wi + 1, cFlg, 0, yy, k) '連続したらtrue LNEWFLG更新のみ

                            Call FontBI(changedMark)
                            'SHOWFORMにプリントするのは初めからの方がいい
                            For ii = 1 To 4

                                ' Teacher rows follow gintTPflg: position (1) shows the lesson or
                                ' Sentaku name, (2) the class, (4) the room and (3) the entry
                                ' name.
                                If prin.gintTPflg(1) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * tnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY


                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    If wi = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 2, kFlg, 1, thcnt)
                                    ElseIf wi = 1 Then 'タテのときは連続のみ
                                        prnSColorSet(JG, cFlg)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(Sentaku(cFlg).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        prnLColorSet(JG, 定義.JUGYO(cFlg).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(cFlg).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                If prin.gintTPflg(2) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * tnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY

                                    PrintXY += kaishiSNG

                                    subPrnStar(JG, cc)
                                    If wi = 1 And prin.gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 3, kFlg, 1, thcnt)
                                    ElseIf wi = 1 Then
                                        ' Draws the class of the first CRLT entry for this teacher
                                        ' whose jFlg has ○ at position kFlg.
                                        For j = 1 To 定義.Sentaku(cFlg).intCRLTMAX
                                            If 定義.Sentaku(cFlg).CRLT(j).intT = thcnt And Mid(定義.Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                'クラス
                                                prnCColorSet(JG, 定義.Sentaku(cFlg).CRLT(j).intC)
                                                Select Case prin.gintprnRYAKU
                                                    Case 0 : JG.DrawString(fstrMoji(定義.Class_Renamed(Sentaku(cFlg).CRLT(j).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : JG.DrawString(fstrMoji(定義.Class_Renamed(Sentaku(cFlg).CRLT(j).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : JG.DrawString(fstrMoji(定義.Class_Renamed(Sentaku(cFlg).CRLT(j).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnCColorSet(JG, 定義.JUGYO(cFlg).CRLT.intC)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(cFlg).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(cFlg).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(定義.Class_Renamed(定義.JUGYO(cFlg).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                If prin.gintTPflg(4) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * tnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY

                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    If wi = 1 And gintSenflg = 1 Then
                                        subSenPRN(PPEV, gintzahyoY + 2, cFlg, 4, kFlg, 1, thcnt)
                                    ElseIf wi = 1 Then 'タテのときは連続のみ
                                        For j = 1 To Sentaku(cFlg).intCRLTMAX
                                            ' Draws the room of the first matching CRLT entry for
                                            ' this teacher; with no match the row stays empty.
                                            If Sentaku(cFlg).CRLT(j).intT = thcnt And Mid(Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                prnRColorSet(JG, Sentaku(cFlg).CRLT(j).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 : JG.DrawString(fstrMoji(Room(Sentaku(cFlg).CRLT(j).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnRColorSet(JG, 定義.JUGYO(cFlg).CRLT.intR)
                                        Select Case gintprnRYAKU
                                            Case 0 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 : JG.DrawString(fstrMoji(Room(定義.JUGYO(cFlg).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                If prin.gintTPflg(3) = ii Then
                                    PrintXY.X = (gintzahyoX * (gintLetters) + 2) * tnum
                                    '行目
                                    '２行目
                                    PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * ii + 1 + gintzahyoY

                                    PrintXY += kaishiSNG
                                    subPrnStar(JG, cc)
                                    If wi = 1 Then
                                        For j = 1 To Sentaku(cFlg).intCRLTMAX
                                            ' Draws JName(j) of the first matching entry; the
                                            ' JUGYO branch draws the JUGYO name.
                                            If Sentaku(cFlg).CRLT(j).intT = thcnt And Mid(Sentaku(cFlg).CRLT(j).jFlg, kFlg, 1) = "○" Then
                                                prnJColorSet(JG, 定義.Sentaku(cFlg).CRLT(j).intC, 定義.Sentaku(cFlg).CRLT(j).intR, 定義.Sentaku(cFlg).CRLT(j).intL, 定義.Sentaku(cFlg).CRLT(j).intT)
                                                JG.DrawString(fstrMoji(Sentaku(cFlg).JName(j), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnJColorSet(JG, 定義.JUGYO(cFlg).CRLT.intC, 定義.JUGYO(cFlg).CRLT.intR, 定義.JUGYO(cFlg).CRLT.intL, 定義.JUGYO(cFlg).CRLT.intT)
                                        JG.DrawString(fstrMoji(定義.JUGYO(cFlg).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If

                            Next ii
                            ' Resets the style after FontBI, as in the class half.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            If prin.gintPrintNaname = 0 Then
                                ' The teacher's own iNM value decides the diagonal, with the same
                                ' rule as for classes.
                                If 定義.Teach(thcnt).iOPT.iNM(yy, k) = 0 Or 定義.Teach(thcnt).iOPT.iNM(yy, k) >= 90 Then
                                    JG.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * tnum + kaishiSNG.Width, (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k) + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (tnum + 1) + kaishiSNG.Width, (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k + 1) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If

                        Next
                    Next
                Next
            End If
            ' Forces the next day block's first column onto a new page, even when column slots
            ' remain on this one.
            tdCnt = 1 '上限をこえたら改行

        Next
endLine:
        ' Reached after the last block or by GoTo from a page break. gstrCMT is drawn at the left
        ' margin using p and k as the loops left them. After a completed For, k is gintHour + 1,
        ' so Y = (p - 1) * cell * hours + cell * (gintHour + 2) + 2 * gintzahyoY + 1.
        If prin.gintCMTFlg = 1 And gintKobetu = 0 Then
            PrintXY.Y = (p - 1) * (gintzahyoY * maxTNum + 2) * 定義.gintHour + (gintzahyoY * maxTNum + 2) * (k + 1) + gintzahyoY + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            JG.DrawString(prin.gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' sEndDOC runs on normal completion and on the GoTo endLine exits, but not on the Exit Sub
        ' returns or after Cancel.
        sEndDOC(PPEV)
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub
errHandler:
        ' Retry uses Resume to re-run the statement that failed. Cancel jumps past sEndDOC, clears
        ' Err and leaves.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel : GoTo endLine1                                'キャンセルボタンが押された時の処理
            Case MsgBoxResult.Retry : Resume                                        'リトライボタンが押された時の処理
        End Select
        Exit Sub
endLine1:
        If gintPrinter = True Then
        End If
        ' Clears the error so it does not carry over to the caller's next check of Err.
        Err.Clear()
    End Sub
End Module
