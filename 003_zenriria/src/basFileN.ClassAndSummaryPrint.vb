' Prints two yearly lesson-hour reports onto the current print page. prnCALCLS goes through the
' selected classes and lists each one's lessons, teachers, hours and hours per 35, with a total
' under each class. It ends and starts pages through the print controller when the rows run out.
' prnCALALLCLS sizes one grid of cells from the counts that CONFprncal gives back and fills it
' from CalALL. Row 0 of that grid holds the column names and each later row holds one class. Both
' routines call prnInit and subJikanSu before they read any figures, and both close frmMsg and
' show a done message at the end.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module basFileN

    '*********************************************************************************
    '*　クラス別年間授業実績出力(prnCALCLS)
    '*
    '*  MODIFY 1999/11/01
    '*********************************************************************************
    Public Sub prnCALCLS()     'クラス別時数計算
        ' Keeps the font size from before a shrink, so the size can be put back after each long
        ' name is drawn.
        Dim e As Object
        Dim xpoint As Integer, ypoint As Integer
        Dim ClsNo As Short, LinCNT As Short, klcnt As Short
        ' Holds the total of the class last printed. It is only written out when the next selected
        ' class starts, or after the loop ends.
        Dim dblTotal As Double

        '開始
        basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
        prnInit()       '印刷初期化
        ' The hour figures read below come from this calculation, so it must run before anything
        ' is printed.
        subJikanSu()        '授業実績計算

        LinCNT = 0 '初期化

        ' Every position is the top-left margin plus a multiple of GridStepX or GridStepY, and the
        ' row multiple is LinCNT.
        xpoint = PPEV.PageSettings.Margins.Left '出力開始位置
        ypoint = PPEV.PageSettings.Margins.Top

        CurrentX = xpoint : CurrentY = ypoint
        Call FandS.PSTRMaker(CurrentX, CurrentY, "＜クラスの年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
        'ページ数    
        CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left : CurrentY = ypoint
        Call FandS.PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)


        For ClsNo = 1 To ClassCountMax
            ' Only classes flagged with 1 in gintPrnOptClass are printed. The others take no rows
            ' and do not count toward gintDONE.
            If gintPrnOptClass(ClsNo) = 1 Then
                'ｸﾗｽ取得 
                subClsNen(ClsNo)

                '前のクラスの合計時間
                If LinCNT <> 0 Then
                    ' LinCNT is 0 only before the first printed class and just after a page break,
                    ' so no total is printed above the first class on a page.
                    LinCNT = LinCNT + 1
                    CurrentX = GridStepX * 23 + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    Call FandS.PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                    CurrentX = GridStepX * 33 + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    Call FandS.PSTRMaker(CurrentX, CurrentY, Format(dblTotal, "#,##0.0"), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                    dblTotal = 0
                    Application.DoEvents()
                    CurrentX = GridStepX * 46 + xpoint
                End If


                '1ページ終りか？
                If ((gintprnRowALL - LinCNT) < ClassLessonMax + 5) Then
                    ' A new page is started only when both tests hold: the row budget is short
                    ' (for example, rows 60, LinCNT 40, ClassLessonMax 20 gives 20 < 25), and the
                    ' space left below CurrentY is less than 46 grid rows.
                    If PPEV.PageBounds.Height - CurrentY - GridStepY + PPEV.PageSettings.Margins.Top < GridStepY * 46 Then
                        PPEV.HasMorePages = True
                        ' Ends the current page and opens the next one by hand through the
                        ' controller, because this routine draws every page in a single call.
                        PrinterSetNT.PrnDoc.PrintController.OnEndPage(PrinterSetNT.PrnDoc, PPEV)


                        PrinterSetNT.PrintGraphics = PrinterSetNT.PrnDoc.PrintController.OnStartPage(PrinterSetNT.PrnDoc, PPEV)
                        PrinterSetNT.PageNum = PrinterSetNT.PageNum + 1
                        ' Printing is set up again on the new page, and LinCNT goes back to 0 so
                        ' that rows count from the top margin.
                        prnInit()


                        xpoint = PPEV.PageSettings.Margins.Left
                        LinCNT = 0                           '行数 初期化

                        CurrentX = xpoint : CurrentY = ypoint + GridStepY * (LinCNT)
                        Call FandS.PSTRMaker(CurrentX, CurrentY, "＜クラスの年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                        CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left : CurrentY = ypoint + GridStepY * (LinCNT)
                        Call FandS.PSTRMaker(CurrentX, CurrentY, PrinterSetNT.PageNum.ToString & "ページ", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                    Else
                        ' No new page is needed, so the position only moves back to the current
                        ' row.
                        CurrentX = GridStepX + xpoint
                        CurrentY = ypoint + GridStepY * (LinCNT)

                    End If
                End If
                Application.DoEvents()
                'ｸﾗｽ名出力
                LinCNT = LinCNT + 2
                ' Two rows are skipped before each class name, which leaves a blank line after the
                ' previous block or header.
                CurrentX = GridStepX * 2 + xpoint
                CurrentY = ypoint + GridStepY * (LinCNT)
                Call FandS.PSTRMaker(CurrentX, CurrentY, "クラス名　" & Trim(strCname(ClsNo)), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                LinCNT = LinCNT + 1
                CurrentX = GridStepX * 3 + xpoint
                CurrentY = ypoint + GridStepY * (LinCNT)
                Call FandS.PSTRMaker(CurrentX, CurrentY, "科目名", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                CurrentX = GridStepX * 16 + xpoint
                CurrentY = ypoint + GridStepY * (LinCNT)
                Call FandS.PSTRMaker(CurrentX, CurrentY, "先生名　", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                CurrentX = GridStepX * 29 + xpoint
                CurrentY = ypoint + GridStepY * (LinCNT)
                Call FandS.PSTRMaker(CurrentX, CurrentY, "授業実績時数", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                CurrentX = GridStepX * 36 + xpoint
                CurrentY = ypoint + GridStepY * (LinCNT)
                ' The last column shows the hours divided into blocks of 35.
                Call FandS.PSTRMaker(CurrentX, CurrentY, "時数/35h", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                For klcnt = 1 To ClassLessonMax
                    LinCNT = LinCNT + 1
                    CurrentX = GridStepX * 4 + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    ' The name is shrunk by 10% per pass until its estimated width fits. The
                    ' estimate is points × characters × 2.7, and it is checked against
                    ' GridStepX*16 + xpoint. The size never goes below 1.8 points. For example, a
                    ' size of 10 with 20 characters gives an estimate of 540.
                    e = PrinterSetNT.PRNfont.SizeInPoints
                    Do While PrinterSetNT.PRNfont.SizeInPoints * Len(Trim(ClassLessons(klcnt).strLname)) * 2.7 > GridStepX * 16 + xpoint And PrinterSetNT.PRNfont.SizeInPoints > 1.8
                        PrinterSetNT.PRNfont = FandS.CFontSize(PrinterSetNT.PRNfont, (PrinterSetNT.PRNfont.SizeInPoints * 0.9F))
                    Loop
                    Call FandS.PSTRMaker(CurrentX, CurrentY, ClassLessons(klcnt).strLname, PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                    PrinterSetNT.PRNfont = FandS.CFontSize(PrinterSetNT.PRNfont, e)

                    CurrentX = (GridStepX * 17) + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    ' Same shrink-and-restore steps as for the lesson name, here applied to the
                    ' teacher name.
                    e = PrinterSetNT.PRNfont.SizeInPoints
                    Do While PrinterSetNT.PRNfont.SizeInPoints * Len(Trim(ClassLessons(klcnt).strTname)) * 2.7 > GridStepX * 16 + xpoint And PrinterSetNT.PRNfont.SizeInPoints > 1.8
                        PrinterSetNT.PRNfont = FandS.CFontSize(PrinterSetNT.PRNfont, (PrinterSetNT.PRNfont.SizeInPoints * 0.9F))
                    Loop
                    Call FandS.PSTRMaker(CurrentX, CurrentY, ClassLessons(klcnt).strTname, PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
                    PrinterSetNT.PRNfont = FandS.CFontSize(PrinterSetNT.PRNfont, e)
                    CurrentX = GridStepX * 30 + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    ' intTimes is kept in tenths of an hour, so 700 prints as 70.0. Right(…, 7)
                    ' pads the number on the left so that the column lines up on the right.
                    Call FandS.PSTRMaker(CurrentX, CurrentY, VB.Right("        " & Format(ClassLessons(klcnt).intTimes / 10, "#,##0.0"), 7) & "       ", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                    CurrentX = GridStepX * 37 + xpoint
                    CurrentY = ypoint + GridStepY * (LinCNT)
                    ' Dividing by 350 turns tenths of an hour into 35-hour blocks, so 700 prints
                    ' as 2.0.
                    Call FandS.PSTRMaker(CurrentX, CurrentY, VB.Right("        " & Format(ClassLessons(klcnt).intTimes / 350, "#,##0.0"), 7), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)

                    ' The class total is read from element 0 of ClassLessons, not added up from
                    ' the rows. If ClassLessonMax is 0, the previous value is kept.
                    dblTotal = ClassLessons(0).intTimes / 10

                Next klcnt

                CurrentX = GridStepX * 46 + xpoint
                gintDONE = gintDONE + 1

            End If

        Next ClsNo

        ' Prints the total of the last class, which the loop itself never reaches.
        LinCNT = LinCNT + 1
        CurrentX = GridStepX * 23 + xpoint
        CurrentY = ypoint + GridStepY * (LinCNT)
        Call FandS.PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
        CurrentX = GridStepX * 33 + xpoint
        CurrentY = ypoint + GridStepY * (LinCNT)
        Call FandS.PSTRMaker(CurrentX, CurrentY, Format(dblTotal, "#,##0.0"), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
        dblTotal = 0

        ' Tells the print document that this page is the last one.
        PPEV.HasMorePages = False
        '印刷プロクレス表示クローズ
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False ' ###905
        frmMsg.Close()
        SetMousePtr(basCommon.gintMOUSE_DEFAULT) ' ###905
        MsgBox("印刷が終了しました", , "印刷終了")
    End Sub
    ''' <summary>
    ''' Draws every class against every lesson column in one grid, sized so that the whole table
    ''' fits on the page.
    ''' </summary>
    Public Sub prnCALALLCLS()     'クラス別時数計算

        Dim ClsNo As Short, xpoint As Integer
        Dim ypoint As Integer, ClsCNT As Short
        Dim e As Object 'Font.size

        Dim ylinCNT As Short, xlinCNT As Short, strWRK As String = ""

        Dim ylinMAX As Short, xlinMAX As Short
        Dim prnXCNT As Short

        '開始
        basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
        prnInit()       '印刷初期化
        subJikanSu()        '授業実績計算
        ' The ylinMAX and xlinMAX values passed here set how many cells the grid has in each
        ' direction.
        Call CONFprncal(ylinMAX, xlinMAX)
        ' The width is split into xlinMAX+2 columns. The height is split into ylinMAX+6 rows, so
        ' the rows leave room for the title. For example, a width of 850 with margins of 50 gives
        ' 750/15 = 50.
        _cellWidth = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2) / (xlinMAX + 2)
        _cellHeight = (PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2) / (ylinMAX + 6)
        ' Keeps each cell no taller than 1.2 times its width.
        If _cellHeight > _cellWidth * 1.2 Then _cellHeight = _cellWidth * 1.2

        ClsCNT = 0
        xpoint = PPEV.PageSettings.Margins.Left '出力開始位置
        ypoint = PPEV.PageSettings.Margins.Top

        If _cellHeight * 4.5 > _cellWidth Then
            PRNfont = FandS.CFontSize(PRNfont, _cellWidth / 4.5) '基本行幅からフォント決定
        Else
            PRNfont = FandS.CFontSize(PRNfont, _cellHeight / 1.5)
        End If
        ' This choice sets the title font to the smaller of cellWidth/3 and cellHeight*1.5. With a
        ' width of 50 and a height of 38.46, the title font is 16.7.
        If _cellHeight * 1.5 > _cellWidth / 3 Then
            PRNfont = FandS.CFontSize(PRNfont, _cellWidth / 3) '基本行幅からフォント決定
        Else
            PRNfont = FandS.CFontSize(PRNfont, _cellHeight * 1.5)
        End If

        '書き
        CurrentX = xpoint : CurrentY = ypoint
        ' The grid lines start two cell heights below the top, which leaves room for the title
        ' line.
        Call SenDraw(PrintGraphics, CurrentX, CurrentY + _cellHeight * 2, _cellWidth, _cellHeight, xlinMAX + 2, ylinMAX + 1)

        Call FandS.FitSTRMaker(CurrentX, CurrentY, PRNfont, Color.Black, PrintGraphics, "＜年間授業実績一覧表＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", _cellWidth * (xlinMAX + 2))

        ' The body font is cellWidth/6, but no larger than cellHeight/1.5. With the numbers above
        ' this gives 8.33. The size is stored in e so that every later shrink can be put back.
        PRNfont = FandS.CFontSize(PRNfont, (_cellWidth / 4 / 1.5)) '基本行幅からフォント決定
        If _cellHeight / 1.5 < PRNfont.SizeInPoints Then PRNfont = FandS.CFontSize(PRNfont, _cellHeight / 1.5)
        e = PRNfont.SizeInPoints

        xlinCNT = 0 : ylinCNT = 0

        '1行書き
        For ClsNo = 0 To ClassCountMax
            ' A class whose first cell has an empty name gets no row, and ylinCNT only moves
            ' forward for rows that are printed.
            If Not CalALL(ClsNo, 0).sNAME = "" Then
                ylinCNT = ylinCNT + 1
                '１列書き
                xlinCNT = 0
                For prnXCNT = 0 To LessonNameCount
                    If prnXCNT = 0 Then    '先頭
                        ' With ylinCNT starting at 1, the first row sits two cell heights down, in
                        ' line with the grid drawn by SenDraw.
                        CurrentY = ypoint + _cellHeight * (ylinCNT + 1)
                        If ClsNo = 0 Then
                            CurrentX = xpoint + _cellWidth
                            strWRK = " 合 計 "
                            Call FandS.PSTRMaker(CurrentX, CurrentY, strWRK, PRNfont, Color.Black, PrintGraphics)
                        Else
                            If Not CalALL(ClsNo, prnXCNT).sNAME.Length < 3 Then
                                ' A class name of three or more characters is scaled to
                                ' e*3.6/length. With e = 8.33, six characters give 5.0 points.
                                PRNfont = FandS.CFontSize(PRNfont, (e * 3.6 / Len(CalALL(ClsNo, prnXCNT).sNAME)))
                            End If
                            CurrentX = xpoint
                            strWRK = CalALL(ClsNo, prnXCNT).sNAME
                            Call FandS.PSTRMaker(CurrentX, CurrentY, strWRK, PRNfont, Color.Black, PrintGraphics)
                            PRNfont = FandS.CFontSize(PRNfont, e)
                            '1人目の時数（先生なし）
                            CurrentX = xpoint + _cellWidth
                            ' Format "#####.#" turns tenths into hours, so 125 becomes 12.5. The
                            ' text is then padded to seven characters.
                            strWRK = VB.Right("       " & Format(CalALL(ClsNo, prnXCNT).iCNT / 10, "#####.#"), 7)
                            Call FandS.PSTRMaker(CurrentX, CurrentY, strWRK, PRNfont, Color.Black, PrintGraphics)
                        End If
                        ' Column 0 fills both the name cell and the first count cell, so the next
                        ' column starts at xpoint + 2 × cellWidth.
                        xlinCNT = xlinCNT + 1
                    Else
                        ' Columns whose name in row 0 is empty are skipped for every row, and
                        ' xlinCNT does not move, so the later columns shift left with no gaps.
                        If Not CalALL(0, prnXCNT).sNAME = "" Then
                            CurrentX = xpoint + _cellWidth * (xlinCNT + 1)
                            CurrentY = ypoint + _cellHeight * (ylinCNT + 1)
                            ' In this branch prnXCNT is at least 1, so row 0 alone decides whether
                            ' a name or a count is printed.
                            If ClsNo = 0 Or prnXCNT = 0 Then
                                ' Column names of three or more characters are scaled to
                                ' e*3.2/(length+1).
                                If Not Len(CalALL(ClsNo, prnXCNT).sNAME) < 3 Then PRNfont = FandS.CFontSize(PRNfont, e * 3.2 / (VB.Len(CalALL(ClsNo, prnXCNT).sNAME) + 1))
                                strWRK = CalALL(ClsNo, prnXCNT).sNAME
                            Else
                                strWRK = VB.Right("       " & Format(CalALL(ClsNo, prnXCNT).iCNT / 10, "#####.#"), 7)
                            End If
                            Call FandS.PSTRMaker(CurrentX, CurrentY, strWRK, PRNfont, Color.Black, PrintGraphics)
                            ' Puts the base size back, so that a shrink for one cell does not
                            ' carry over to the next.
                            PRNfont = FandS.CFontSize(PRNfont, e)
                            xlinCNT = xlinCNT + 1
                        End If
                    End If
                Next
            End If
        Next

        '印刷プロクレス表示クローズ
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False ' ###905
        ' Closes the progress form that was shown while printing, then puts the normal pointer
        ' back.
        frmMsg.Close()
        SetMousePtr(basCommon.gintMOUSE_DEFAULT) ' ###905
        MsgBox("印刷が終了しました", , "印刷終了")

    End Sub

End Module
