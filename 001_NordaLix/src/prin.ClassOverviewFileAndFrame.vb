' Writes a class timetable to a text file, and draws the header area of one printed class-list
' page. prnClsKekaRanF writes a day-label row, then a period row, then up to four rows for each
' selected class, one for each item position set in gintCCflg. prnClsKekaRanM runs once per
' printed page. It works out how many classes fall on the current page and passes the grid size to
' SenDraw3, then draws the title, page number, day labels and period labels. Both read shared
' module state, such as the 定義 arrays and the print flags, rather than taking parameters.
Option Strict Off
Option Explicit On
Partial Module prin


    Public Sub prnClsKekaRanF()


        Dim i As Integer
        Dim o As Integer
        Dim s As Integer
        Dim y As String
        Dim z As Integer

        Dim iptr As Integer, jptr As Integer, mYoubi As Integer
        Dim str2 As String, outf As String

        outf = fstrGetPathName(-8, "クラス一覧.txt")
        ' An empty path from fstrGetPathName ends the sub at OWariE1, so no file is opened and no
        ' message is shown.
        If outf = "" Then GoTo OWariE1
        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99
        'ファイル
        y = outf
        i = FreeFile()
        ' The handler covers only FileOpen. Errors while writing rows close the file at L1 and go
        ' to the caller.
        On Error GoTo ProcERR
        FileOpen(i, y, OpenMode.Output)
        On Error GoTo L1

        WriteLine(i, "＜クラスの授業時間割一覧＞")
        Dim spc(255) As String

        ' Each day label goes only in the first slot of that day's block, at (day-1)*gintHour+1.
        ' With 5 days of 6 hours, labels sit in slots 1, 7, 13, 19 and 25, and the other slots
        ' stay empty so the header lines up over the 30 period columns.
        For iptr = 1 To 定義.gintDay
            If gintCSVDATE = 1 Then
                spc((iptr - 1) * 定義.gintHour + 1) = gstrCSVDATE(iptr)
            Else
                spc((iptr - 1) * 定義.gintHour + 1) = 定義.gstrDay(iptr)
            End If
        Next
        ' In band mode (gintOBIFLG > 0) no day-label row is written; the period row below carries
        ' band numbers instead.
        If Not gintOBIFLG > 0 Then
            Write(i, " ")
            For jptr = 1 To 定義.gintDay * 定義.gintHour
                Write(i, spc(jptr))
            Next
            WriteLine(i, "")
        End If
        ' spc is cleared after the header so no day labels remain in it.
        For iptr = 1 To 255
            spc(iptr) = ""
        Next

        Write(i, " ")
        For iptr = 1 To 定義.gintDay
            For jptr = 1 To 定義.gintHour
                If gintOBIFLG > 0 Then
                    ' A band number of zero or less writes a blank field, so the row still has one
                    ' field per slot.
                    z = gintobiNum(iptr, jptr)
                    If z > 0 Then
                        Write(i, Trim(Str(z)))
                    Else
                        Write(i, " ")
                    End If
                Else
                    Write(i, 定義.gstrHour(jptr))
                End If
            Next
        Next
        WriteLine(i, "")


        ' Element 0 of WKintPrnOptClass holds the count of selected classes, and elements 1 to
        ' that count hold the class indexes in output order.
        If WKintPrnOptClass(0).iNum > 0 Then
            For mYoubi = 1 To WKintPrnOptClass(0).iNum
                jptr = WKintPrnOptClass(mYoubi).iNum
                ' iptr is the row position, 1 to 4. The item whose gintCCflg entry equals iptr is
                ' written at that position. Only position 1 carries the class name, so a class
                ' gets no name cell if no item is set to position 1. When two items share a
                ' position, they come out in the order 1, 2, 4, 3.
                For iptr = 1 To 4
                    If gintCCflg(1) = iptr Then
                        If iptr = 1 Then
                            Write(i, sPH & Trim(定義.Class_Renamed(jptr).strName))
                        Else
                            Write(i, sPH)
                        End If
                        For s = 1 To 定義.gintDay
                            For o = 1 To 定義.gintHour
                                If 定義.InClass2(jptr).DDHH(s, o).intHOPT(1) < 29 Then
                                    str2 = fstrJL(定義.InClass(jptr).DDHH(s, o))
                                Else
                                    str2 = fstrSL(定義.InClass(jptr).DDHH(s, o), jptr, 1)
                                End If
                                Write(i, sPH & Trim(str2))
                            Next
                        Next
                        WriteLine(i, "")
                    End If
                    If gintCCflg(2) = iptr Then
                        If iptr = 1 Then
                            Write(i, sPH & Trim(定義.Class_Renamed(jptr).strName))
                        Else
                            Write(i, sPH)
                        End If
                        For s = 1 To 定義.gintDay
                            For o = 1 To 定義.gintHour
                                ' Same split as the first item, using fstrJT and fstrST.
                                If 定義.InClass2(jptr).DDHH(s, o).intHOPT(1) < 29 Then
                                    str2 = fstrJT(定義.InClass(jptr).DDHH(s, o))
                                Else
                                    str2 = fstrST(定義.InClass(jptr).DDHH(s, o), jptr, 1)
                                End If
                                Write(i, sPH & Trim(str2))
                            Next
                        Next
                        WriteLine(i, "")
                    End If
                    If gintCCflg(4) = iptr Then
                        If iptr = 1 Then
                            Write(i, sPH & Trim(定義.Class_Renamed(jptr).strName))
                        Else
                            Write(i, sPH)
                        End If
                        For s = 1 To 定義.gintDay
                            For o = 1 To 定義.gintHour
                                ' Same split, using fstrJR and fstrSR for the item set at
                                ' gintCCflg(4).
                                If 定義.InClass2(jptr).DDHH(s, o).intHOPT(1) < 29 Then
                                    str2 = fstrJR(定義.InClass(jptr).DDHH(s, o))
                                Else
                                    str2 = fstrSR(定義.InClass(jptr).DDHH(s, o), jptr, 1)
                                End If
                                Write(i, sPH & Trim(str2))
                            Next
                        Next
                        WriteLine(i, "")
                    End If
                    If gintCCflg(3) = iptr Then
                        If iptr = 1 Then
                            Write(i, sPH & Trim(定義.Class_Renamed(jptr).strName))
                        Else
                            Write(i, sPH)
                        End If
                        For s = 1 To 定義.gintDay
                            For o = 1 To 定義.gintHour
                                ' Same split, using fstrJJ and fstrSS for the item set at
                                ' gintCCflg(3).
                                If 定義.InClass2(jptr).DDHH(s, o).intHOPT(1) < 29 Then
                                    str2 = fstrJJ(定義.InClass(jptr).DDHH(s, o))
                                Else
                                    str2 = fstrSS(定義.InClass(jptr).DDHH(s, o), jptr, 1)
                                End If
                                Write(i, sPH & Trim(str2))
                            Next
                        Next
                        WriteLine(i, "")
                    End If

                Next

            Next
        End If


        FileClose(i)
        ' The completion message appears only when GBolTextFile is set, but the file is closed in
        ' both cases.
        If GBolTextFile Then
            MsgBox(printEnd, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "終了")
        End If
        Exit Sub
L1:
        ' The exception is captured before FileClose so the original write error is the one
        ' rethrown to the caller, with the file handle released.
        Dim exWrite As Exception = Err.GetException()
        FileClose(i)
        Throw exWrite

ProcERR:
        Select Case Err.Number
            ' With no error pending, control falls through to the end of the sub.
            Case 0
                Exit Select
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
            Case 70
                ' Retry runs Resume, which repeats FileOpen. Cancel clears the error and falls out
                ' of the Select to LBL_Exit, so nothing is written.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
            Case 68, 71
                ' Same retry-or-cancel handling as error 70.
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
                GoTo LBL_Exit
        End Select
LBL_Exit:
OWariE1:
    End Sub
    ''' <summary>
    ''' Draws the header and frame for one page of the class list. Youbi is the first day shown on
    ''' the page and iNum is the class count used for paging.
    ''' </summary>
    Public Sub prnClsKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)
        'Youbi :曜日（何日から）
        'INUM：クラス番号

        Dim gg As Graphics
        gg = PPEV.Graphics
        Dim iptr As Integer
        Dim jptr As Integer

        Dim intItemRows As Integer = 0
        For jptr = 1 To 4
            ' True converts to -1, so subtracting it adds one: intItemRows ends up as the count of
            ' gintCPflg(1..4) entries above zero.
            intItemRows -= CInt(gintCPflg(jptr) > 0)
        Next jptr
        ' iptr becomes the number of days drawn on this page: the days-per-page setting, capped at
        ' the total number of days.
        If gintPageYobiSu > 定義.gintDay Then
            iptr = 定義.gintDay
        Else
            iptr = gintPageYobiSu
        End If
        Dim maxClsPage As Integer
        Dim PkiN As Integer

        Dim PNum As Integer = iNum

        ' Gives the page count as a ceiling. Int drops the fraction, and subtracting
        ' CInt(remainder > 0), which is -1 when true, adds one page for a partial page. For 23
        ' classes at 10 per page: Int(2.3)=2, remainder 3, so 2-(-1)=3.
        maxClsPage = CInt(Int(PNum / gintPageClsSu) - CInt(PNum Mod gintPageClsSu > 0))

        ' PkiN is the number of class rows on this page. With 23 classes at 10 per page, pages 1
        ' and 2 give a nonzero page mod 3, so PkiN is 10. Page 3 gives 3 mod 3=0, so PkiN is the
        ' remainder, 3. A zero remainder means the last page is full.
        If gintPageClsSu > PNum Then
            PkiN = PNum

        Else
            If gintPrintPage Mod maxClsPage <> 0 Then
                PkiN = gintPageClsSu
            Else
                PkiN = PNum Mod gintPageClsSu
                If PkiN = 0 Then
                    PkiN = gintPageClsSu
                End If
            End If
        End If


        Dim be As Integer
        ' SenDraw3 gets a cell width of gintzahyoX*gintLetters+2 and a cell height sized to
        ' intItemRows. It also gets the day and class counts worked out above and starts two
        ' header rows below kaishiSNG.
        SenDraw3(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, 定義.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * intItemRows + 2, iptr, PkiN)
        gBakFontSize = PFont.Size
        Dim orgFont As Font = PFont
        ' The title width is estimated as font size times (characters+12). While that exceeds 80%
        ' of the page width, the font shrinks to 0.8 of its size. With size 10 and a 60-character
        ' title: 720 is over 680 on an 850-wide page, so size 8 gives 576. Intermediate fonts are
        ' disposed, but the original is kept because it is restored later.
        While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            Dim oldFont As Font = PFont
            PFont = New Font(PFont.FontFamily, CSng(PFont.Size * 0.8), PFont.Style)
            If oldFont IsNot orgFont Then oldFont.Dispose()
        End While
        gHEADFontSize = PFont.Size
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG
        If gintNNoPage = 0 Then gg.DrawString("＜クラスの授業一覧＞  " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ' With gintNNoPage set, the heading text is dropped. The title is drawn only if
        ' gintNNoPageN is also set.
        If gintNNoPage <> 0 And gintNNoPageN <> 0 Then gg.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' The page number sits four fifths of the way across the page width minus the left margin.
        ' The margin is scaled by 25.4/100 before the offset is added back.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 25.4 / 100) / 5 * 4 + PPEV.PageSettings.Margins.Left * 25.4 / 100
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG
        If gintPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then gg.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then gg.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' The shrunken header font is disposed here and the shared PFont is restored, so later
        ' drawing and later pages start from the original size.
        If PFont IsNot orgFont Then
            PFont.Dispose()
            PFont = orgFont
        End If

        Dim yA As Integer = 0
        Dim dptr As Integer
        If Not gintOBIFLG > 0 Then
            ' Each day label is centred over its block of gintHour cells: yA blocks along plus
            ' (gintHour+1)/2 cells. Days past gintDay are skipped when the page's day range runs
            ' off the end.
            For dptr = Youbi To Youbi + iptr - 1
                If dptr > 定義.gintDay Then
                    Exit For
                End If
                PrintXY.X = yA * (gintzahyoX * gintLetters + 2) * 定義.gintHour + (gintzahyoX * gintLetters + 2) * (定義.gintHour + 1) / 2
                PrintXY.Y = gintzahyoY
                PrintXY = PrintXY + kaishiSNG
                yA += 1
                Call sYoubiDateM(gg, dptr)

            Next

        End If
        PrintXY.X = 3
        ' With more than one item row, the period labels move down one extra row to clear the
        ' taller header.
        If intItemRows > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + kaishiSNG
        ' The class-name heading is drawn only when cells are wider than two letters. With
        ' gintNNoPage set and gintNNoPageT clear, blanks are drawn instead.
        If gintLetters > 2 Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                gg.DrawString("ｸﾗｽ名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                gg.DrawString("   　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

            If PFont IsNot orgFont Then PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
        End If

        Dim iA As Integer

        For iA = 1 To iptr
            For jptr = 1 To gintPrnHmax
                ' X steps by whole day blocks of gintPrnHmax cells, then by half-cell positions
                ' within the day, shifted left by half of gintzahyoX.
                PrintXY.X = (iA - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (jptr + 0.5) + 1 - gintzahyoX / 2
                If intItemRows > 1 Then
                    PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                End If
                PrintXY = PrintXY + kaishiSNG
                If gintOBIFLG > 0 Then
                    ' In band mode a label is drawn only for days within range and positive band
                    ' numbers, leaving other cells blank.
                    If Youbi + iA - 1 <= 定義.gintDay Then
                        be = gintobiNum(Youbi + iA - 1, jptr)
                        If be > 0 Then
                            gg.DrawString(Trim(Str(be)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If
                Else
                    gg.DrawString(Trim(定義.gstrHour(jptr)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

            Next

        Next

    End Sub
End Module
