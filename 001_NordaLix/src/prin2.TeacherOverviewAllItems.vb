' Prints a timetable for each teacher, one row block per teacher and one column block per day and
' period, paginating both across days and down teachers. It counts the item lines per cell from
' gintTPflg and sizes the font and page capacity from the page bounds. It then walks day blocks
' and the teachers in WKPrnTable, drawing a header through prnTeaKekaRanM at each page start. Each
' teacher row gets the name, the totals from Tjikan and the per-period lessons, classes, rooms and
' names filled by sPTEAJCRLT, then an optional comment. Printer errors offer Retry (resume) or
' Cancel.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin2
    ''' <summary>
    ''' Set to 1 the first time the does-not-fit warning is shown; nothing in this file resets it,
    ''' so the warning appears at most once while the module stays loaded.
    ''' </summary>
    Private teacherAllItemsMsgShown As Integer
#Region "先生別（列表示）"
    ''' <summary>
    ''' Draws one whole teacher-by-teacher print job. When a page fills, it calls NewPage and
    ''' re-inits the page, relying on module-wide state such as PrintXY, PFont, gintPrintPage and
    ''' kaishiSNG.
    ''' </summary>
    Public Sub prnTeaKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim g As System.Drawing.Graphics 'プリンタにページ設定
        Dim wPFontSize As Single
        Dim iNum As Integer
        Dim Ln As Integer
        Dim CRLT As tblCRLTStar
        Dim i_jcr, i As Integer
        Dim NaNameE As String
        Dim 若干 As Integer
        Dim k As Integer
        Dim k1, k2 As Integer
        Dim S_code As Integer
        Dim j_jcr As Integer
        Dim wDay, c As Integer
        Dim st_jkn As Integer
        Dim wSTFlg As Integer

        CRLT = New tblCRLTStar
        g = PPEV.Graphics
        wPFontSize = PFont.Size
        ' Prepares the per-teacher data for the chosen option before WKPrnTable(0).iNum, the
        ' teacher count, is read below.
        Call sPTEAJCount(WKintPrnOptTeach)
        gintPrintPage = 1 'ページインデックスの初期設定
        '学年の数
        若干 = 0
        ' Counts the item kinds switched on, which gives the number of lines in each cell. A True
        ' comparison is -1 in VB, so subtracting it adds 1. For example, flags 1,2,0,3 give 3.
        For iNum = 1 To 4
            若干 = 若干 - (gintTPflg(iNum) > 0)
        Next iNum
        ' Number of teacher rows to print; the rows themselves are WKPrnTable(1..iNum).
        iNum = WKPrnTable(0).iNum
        ' In fit-to-page or fit-to-width mode the font size is computed from the row and line
        ' counts; otherwise the regular size is used.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call prnTITIRANSize(iNum, 若干, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A nonzero prnInit skips all drawing and only restores the font to the size saved above.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, wPFontSize, PFont.Style)
        Else
            ' From here, any error jumps to PrnCLLError, where Retry re-runs the failing
            ' statement.
            On Error GoTo PrnCLLError
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
            Call CountTjikan()

            If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
                ' Days per page is the usable width (page width minus both margins, converted by
                ' 0.254, minus two cell widths for the name and total columns) divided by the cell
                ' width plus its 2-unit gap, then by the periods per day. Both branches compute
                ' the same value.
                gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
            Else
                gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
            End If
            ' Forces at least one day per page so the day loop below always advances.
            If gintPageYobiSu = 0 Then gintPageYobiSu = 1
            If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
                ' Teachers per page is the usable height (minus margins, three header rows and 1)
                ' divided by one teacher's block height (lines × gintzahyoY + 2), less one row.
                gintPageTeaSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * 若干 + 2)) - 1
            Else
                gintPageTeaSu = Int(((PPEV.PageBounds.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * 若干 + 2))) - 1
            End If
            ' At least one teacher per page, so the page-break test on i cannot fire before every
            ' row.
            If gintPageTeaSu = 0 Then gintPageTeaSu = 1
            ' Warns only in fit-to-page mode without width fitting, and only once, when the
            ' teachers still overflow one page after shrinking.
            If teacherAllItemsMsgShown = 0 And iNum > gintPageTeaSu Then
                If (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
                    teacherAllItemsMsgShown = 1
                    If gintWidthSizeFlg = 0 Then
                        MsgBox("文字サイズが小さくなりすぎるために、１ページに収めることができません。", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
            Dim LstIndex As Integer
            Dim wTopFlg As Integer
            ' LstIndex set to 1 means a day block has finished and the next teacher must start a
            ' new page. wTopFlg tells the first page apart from later ones.
            LstIndex = 0
            wTopFlg = 0
            '1ページ中に出力すべき先生を配置
            If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay

            Dim WKTItle As String = ""
            ' Each pass prints every teacher for one horizontal block of days, so the days are the
            ' outer page order and the teachers the inner one.
            For i_jcr = 1 To gintDay Step gintPageYobiSu
                i = 0
                If WKPrnTable(0).iNum > 0 Then
                    For Ln = 1 To WKPrnTable(0).iNum
                        j_jcr = WKPrnTable(Ln).iNum
                        ' i is the teacher's row position on the current page; it is reset to 1
                        ' after each page break.
                        i = i + 1
                        ' After the first page, a new page starts when this row overflows the page
                        ' capacity or a new day block begins.
                        If wTopFlg = 1 Then
                            If gintPageTeaSu < i Or LstIndex = 1 Then
                                NewP = NewPage(PPEV, g)
                                ' When NewPage returns False during printing with a page range,
                                ' output stops once the page index passes the last requested page.
                                If NewP = False And gintPrinter = True And gintPrintRange = PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo Label11
                                    End If
                                ElseIf NewP = False And gintPrinter = False Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo Label11
                                    Else
                                        Exit Sub
                                    End If
                                End If
                                If prnInit(PPEV) Then
                                    Exit Sub
                                End If
                                ' prnInit may have replaced the font, so it is rebuilt at the
                                ' scaled print size.
                                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                                PrintXY.X = 0
                                PrintXY.Y = 0
                                LstIndex = 0
                                i = 1
                                '２）-------------------------------------------------------------------------------------------------

                                SubHutoAll(Ln)

                                ' Draws the page header starting from this block's first day,
                                ' i_jcr.
                                Call prnTeaKekaRanM(PPEV, i_jcr, WKPrnTable(0).iNum)
                                '２）-------------------------------------------------------------------------------------------------

                            End If
                        Else
                            ' The first page has no page break, so its header is drawn for day 1
                            ' directly.
                            wTopFlg = 1
                            '２）-------------------------------------------------------------------------------------------------

                            SubHutoAll(Ln)
                            Call prnTeaKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                            '２）-------------------------------------------------------------------------------------------------

                        End If

                        ' The name and total columns are drawn on a page's first row or when the
                        ' row's iCNT is 1.
                        If i = 1 Or WKPrnTable(Ln).iCNT = 1 Then
                            PrintXY.X = 1
                            Call prnTColorSet(g, j_jcr)
                            ' Saves the unshrunk size so the font can be restored after a long
                            ' name is drawn smaller.
                            wPFontSize = PFont.Size
                            '２）-------------------------------------------------------------------------------------------------
                            Select Case gintprnRYAKUM
                                Case 0
                                    WKTItle = Trim(Teach(j_jcr).strName)
                                Case 1
                                    WKTItle = Trim(Teach(j_jcr).strName1)
                                Case 2
                                    WKTItle = Trim(Teach(j_jcr).strName2)
                            End Select
                            '２）-------------------------------------------------------------------------------------------------
                            If gintLetters < Len(WKTItle) Then
                                ' Shrinks the font in proportion so the name fits in gintLetters
                                ' characters. For example, 6 characters with gintLetters 4 give
                                ' two thirds of the size.
                                PFont = New Font(PFont.FontFamily, wPFontSize * gintLetters / Len(WKTItle), PFont.Style)
                            End If
                            ' Subtracting the size change (negative when shrunk) pushes a shrunk
                            ' name down, keeping it near the cell's bottom.
                            PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY * 2 + 1 - (PFont.Size - wPFontSize) * 1
                            PrintXY += kaishiSNG
                            g.DrawString(WKTItle, PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PFont = New Font(PFont.FontFamily, wPFontSize, PFont.Style)

                            ' With two or more lines per cell, strZoku3 goes on the second line,
                            ' shrunk the same way when too long.
                            If 若干 > 1 Then
                                PrintXY.X = 1
                                PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY * 3 + 1 - (PFont.Size - wPFontSize) * 1
                                PrintXY += kaishiSNG
                                If gintLetters < Len(Trim(Teach(j_jcr).strZoku3)) Then
                                    PFont = New Font(PFont.FontFamily, wPFontSize * gintLetters / Len(Trim(Teach(j_jcr).strZoku3)), PFont.Style)
                                End If
                                g.DrawString(Trim(Teach(j_jcr).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                            PFont = New Font(PFont.FontFamily, wPFontSize, PFont.Style)
                            If 若干 > 1 Then
                                ' The totals column sits past all day columns of this page plus
                                ' one cell, centred across the cell's width. This X uses gintHour,
                                ' while the cell grid uses gintPrnHmax.
                                PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                                PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY * 2 + 1
                                PrintXY += kaishiSNG
                                g.DrawString(fstrMoji(Str(Tjikan(j_jcr, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                ' The second total is printed only when positive, prefixed with
                                ' "+" on the second line.
                                If Tjikan(j_jcr, 2) > 0 Then
                                    PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                                    PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY * 3 + 1
                                    PrintXY += kaishiSNG
                                    g.DrawString("+" & fstrMoji(Str(Tjikan(j_jcr, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Else
                                ' With a single line per cell, only the combined total
                                ' Tjikan(j_jcr, 0) is printed.
                                PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                                PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY * 2 + 1
                                PrintXY += kaishiSNG
                                g.DrawString(fstrMoji(Str(Tjikan(j_jcr, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            End If
                        End If

                        '日付のLOOP
                        wSTFlg = 0
                        ' The last block can be short. Days past gintDay end the loop, so wSTFlg
                        ' counts only the days actually drawn.
                        For wDay = i_jcr To i_jcr + gintPageYobiSu - 1
                            st_jkn = wDay
                            If st_jkn > gintDay Then
                                Exit For
                            End If
                            wSTFlg = wSTFlg + 1
                            For S_code = 1 To gintHour
                                k = (st_jkn - 1) * 8 + S_code
                                ' Fills CRLT with the lesson, class, room, teacher, name and flag
                                ' for this teacher, day and period.
                                Call sPTEAJCRLT(st_jkn, S_code, WKPrnTable(Ln), CRLT)
                                NaNameE = CRLT.KakuFLG
                                ' Sets the bold and italic state for this cell's text; it is
                                ' undone after the cell is drawn.
                                Call FontBI(sItteModosiTZN(k1 + 1, k2, 0, st_jkn, S_code))

                                ' Line c of the cell shows whichever item has its gintTPflg value
                                ' equal to c. The flag values set the line order: index 1 is
                                ' lesson, 2 is class, 4 is room and 3 is the CRLT name.
                                For c = 1 To 若干
                                    If gintTPflg(1) = c Then
                                        ' Cell X is the day offset ((wSTFlg-1) × cell width ×
                                        ' gintPrnHmax) plus the period offset (cell width ×
                                        ' S_code) plus 1. For example, with gintzahyoX 10 and
                                        ' gintLetters 4 the cell is 42 wide, and with gintPrnHmax
                                        ' 7, day 2 and period 3 this gives 294 + 126 + 1 = 421.
                                        PrintXY.X = (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * S_code + 1
                                        ' Line c is placed gintzahyoY × c below the top of the
                                        ' teacher's block, which starts at i × block height.
                                        PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY + gintzahyoY * c + 1
                                        PrintXY += kaishiSNG
                                        ' Each line is marked from the KakuFLG value, and its
                                        ' colour is set before the text is drawn.
                                        Call subPrnStar(g, NaNameE)
                                        Call prnLColorSet(g, CRLT.intL)
                                        '２）-------------------------------------------------------------------------------------------------
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(Lesson(CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                g.DrawString(fstrMoji(Lesson(CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                g.DrawString(fstrMoji(Lesson(CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                        '２）-------------------------------------------------------------------------------------------------
                                    End If
                                    If gintTPflg(2) = c Then
                                        PrintXY.X = (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * S_code + 1
                                        PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY + gintzahyoY * c + 1
                                        PrintXY += kaishiSNG
                                        Call subPrnStar(g, NaNameE)
                                        Call prnCColorSet(g, CRLT.intC)
                                        '２）-------------------------------------------------------------------------------------------------
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(Class_Renamed(CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                g.DrawString(fstrMoji(Class_Renamed(CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                g.DrawString(fstrMoji(Class_Renamed(CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                        '２）-------------------------------------------------------------------------------------------------
                                    End If
                                    If gintTPflg(4) = c Then
                                        PrintXY.X = (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * S_code + 1
                                        PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY + gintzahyoY * c + 1
                                        PrintXY += kaishiSNG
                                        Call subPrnStar(g, NaNameE)
                                        Call prnRColorSet(g, CRLT.intR)
                                        '２）-------------------------------------------------------------------------------------------------
                                        Select Case gintprnRYAKU
                                            Case 0
                                                g.DrawString(fstrMoji(Room(CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                g.DrawString(fstrMoji(Room(CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                g.DrawString(fstrMoji(Room(CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                        '２）-------------------------------------------------------------------------------------------------
                                    End If
                                    If gintTPflg(3) = c Then
                                        PrintXY.X = (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * S_code + 1
                                        PrintXY.Y = i * (gintzahyoY * 若干 + 2) + gintzahyoY + gintzahyoY * c + 1
                                        PrintXY += kaishiSNG
                                        Call subPrnStar(g, NaNameE)
                                        Call prnJColorSet(g, CRLT.intC, CRLT.intR, CRLT.intL, CRLT.intT)
                                        g.DrawString(fstrMoji(CRLT.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                Next c
                                ' Rebuilds the font with only the configured bold and italic bits,
                                ' replacing whatever FontBI set for this cell.
                                PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And gstrRFontBold) Or Math.Abs(FontStyle.Italic And gstrRFontItalic), FontStyle))
                                If gintPrintNaname = False Then

                                    ' A diagonal line is drawn across the cell from top-left to
                                    ' bottom-right when diagonals are not switched off and the
                                    ' teacher's iNM value for that slot is 0 or above 89.
                                    If Teach(j_jcr).iOPT.iNM(st_jkn, S_code) = False Or Teach(j_jcr).iOPT.iNM(st_jkn, S_code) > 89 Then
                                        g.DrawLine(PPen, (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * S_code + kaishiSNG.Width, _
                                                        i * (gintzahyoY * 若干 + 2) + gintzahyoY * 2 + kaishiSNG.Height, _
                                                        (wSTFlg - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (S_code + 1) + kaishiSNG.Width, _
                                                        (i + 1) * (gintzahyoY * 若干 + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                    End If
                                End If
                            Next S_code
                        Next wDay
                    Next Ln
                    '-------- Ln = 1 To WKPrnTable(0).iNum ---------

                End If '0件でない
                '大分類（先生別集計）
                LstIndex = 1
            Next i_jcr
            'ページの最後まで行った
Label11:
            '//////////////////////////////// コメント //////////////////////////////////

            If gintCMTFlg = 1 And gintKobetu = 0 Then
                ' The empty DrawString draws nothing. The comment text goes one row below the last
                ' drawn position, at the left margin.
                g.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                PrintXY.Y = PrintXY.Y + gintzahyoY + 1
                PrintXY.X = kaishiSNG.Width
                g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            End If

            ' Finishes the document. The completion message is shown only for real printing, not
            ' for preview.
            Call sEndDOC(PPEV)
            If gintPrinter = True Then
                MsgBox("印刷が終了しました", 0, "印刷終了")
            End If
            GoTo ENDprnTeaKekaRanA

PrnCLLError:
            ' Retry resumes at the statement that raised the error. Cancel clears it. Any other
            ' answer leaves the sub.
            Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
                Case MsgBoxResult.Retry
                    Resume
                Case MsgBoxResult.Cancel
                    GoTo CancelPrnClick
            End Select
            Exit Sub

CancelPrnClick:

            If gintPrinter = True Then
            End If
            ' Clears the error so it does not reach the caller after a cancelled print.
            Err.Clear()
        End If

ENDprnTeaKekaRanA:
    End Sub
#End Region

End Module
