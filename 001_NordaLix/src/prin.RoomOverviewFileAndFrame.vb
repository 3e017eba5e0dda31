' Produces the room timetable overview in two forms: a comma-separated text file of each selected
' room's weekly cells, and the fixed part of a printed page. The file routine asks for a path and
' writes day and period header rows. For every room listed in WKintPrnOptRoom it then writes up to
' four rows, ordered by gintRCflg, with each cell formatted from InRoom and InRoom2. The page
' routine works inside a print callback: it decides how many days and rooms fit the current page,
' then draws the grid through SenDraw3, the title, page number, day labels and period labels. Both
' read module-level state, notably gintOBIFLG, which swaps period names for band numbers from
' gintobiNum and drops the day header.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin


    ''' <summary>
    ''' Shows a message box for errors while opening the file; errors while writing close the file
    ''' and are rethrown.
    ''' </summary>
    Public Sub prnRomKekaRanF()

        Dim strFileName As String
        Dim strFlNm As String
        Dim i, ii, jj, iii As Integer

        strFileName = "教室一覧.txt"
        strFlNm = MainAndSub.fstrGetPathName(-8, strFileName)

        ' An empty path from fstrGetPathName ends the routine without creating a file.
        If strFlNm = "" Then
            Exit Sub
        End If

        ' A letter-width setting of 6 is stored as 99 in intLetters; any other value is copied
        ' unchanged.
        intLetters = gintLetters : If gintLetters = 6 Then intLetters = 99

        Dim strPathName As String
        Dim intFN As Integer
        Dim strWork As String

        strPathName = strFlNm

        intFN = FreeFile()

        ' Only FileOpen is covered by errExit. Errors raised while writing close the file at L1
        ' and go to the caller.
        On Error GoTo errExit

        FileOpen(intFN, strPathName, OpenMode.Output)

        On Error GoTo L1

        ' Write emits quoted, comma-separated fields, and each WriteLine closes one row of the
        ' file.
        WriteLine(intFN, "＜教室の授業時間割一覧＞")

        Dim wkChoice(255) As String
        ReDim wkChoice(定義.gintDay * 定義.gintHour) ' 配列数を変更

        wkChoice(0) = ""
        ' Only the first period of each day gets a label, at slot 1+(Ci-1)*gintHour. With 5 days
        ' of 6 periods that is slots 1, 7, 13, 19 and 25. Dates from gstrCSVDATE are used when
        ' gintCSVDATE is 1, day names otherwise.
        For Ci = 1 To 定義.gintDay
            If gintCSVDATE = 1 Then
                wkChoice((1 + (Ci - 1) * 定義.gintHour)) = gstrCSVDATE(Ci)
            Else
                wkChoice((1 + (Ci - 1) * 定義.gintHour)) = 定義.gstrDay(Ci)
            End If
        Next Ci

        ' In band mode the day header row is left out entirely.
        If gintOBIFLG > 0 Then

        Else
            Write(intFN, " ")

            For Ci = 1 To 定義.gintDay * 定義.gintHour
                Write(intFN, wkChoice(Ci))
            Next Ci

            WriteLine(intFN, "")
        End If

        ReDim wkChoice(定義.gintDay * 定義.gintHour)

        ' Second header row: a blank name field, then one field per day and period. Each holds
        ' either the band number, blank when zero or less, or the period name.
        Write(intFN, " ")

        For Co = 1 To 定義.gintDay

            For j = 1 To 定義.gintHour
                If gintOBIFLG > 0 Then
                    jj = gintobiNum(Co, j)
                    If jj > 0 Then
                        Write(intFN, Trim(Str(jj)))
                    Else
                        Write(intFN, " ")
                    End If

                Else
                    Write(intFN, 定義.gstrHour(j))
                End If
            Next j
        Next Co

        WriteLine(intFN, "")

        ' Element 0 holds the count of selected rooms; elements 1 onward hold their indices into
        ' Room, InRoom and InRoom2.
        If WKintPrnOptRoom(0).iNum > 0 Then
            For jj = 1 To WKintPrnOptRoom(0).iNum

                i = WKintPrnOptRoom(jj).iNum

                ' ii is the row position within a room's block, and a content kind is written when
                ' its gintRCflg entry equals ii. A kind set outside 1 to 4 is never written, and
                ' kinds sharing a position are written in the order 1, 2, 4, 3. Only the
                ' position-1 row carries the room name.
                For ii = 1 To 4
                    If gintRCflg(1) = ii Then
                        If ii = 1 Then
                            Write(intFN, sPH & Trim(定義.Room(i).strName))
                        Else
                            Write(intFN, sPH)
                        End If

                        For Co = 1 To 定義.gintDay
                            For j = 1 To 定義.gintHour

                                strWork = fstrJSL(定義.InRoom(i).DDHH(Co, j), 定義.InRoom2(i).DDHH(Co, j), i, 2)

                                Write(intFN, sPH & Trim(strWork))
                            Next j
                        Next Co

                        WriteLine(intFN, "")
                    End If

                    If gintRCflg(2) = ii Then
                        If ii = 1 Then
                            Write(intFN, sPH & Trim(定義.Room(i).strName))
                        Else
                            Write(intFN, sPH)
                        End If
                        For Co = 1 To 定義.gintDay
                            For j = 1 To 定義.gintHour
                                strWork = fstrJST(定義.InRoom(i).DDHH(Co, j), 定義.InRoom2(i).DDHH(Co, j), i, 2)
                                Write(intFN, sPH & Trim(strWork))

                            Next j
                        Next Co

                        WriteLine(intFN, "")
                    End If

                    If gintRCflg(4) = ii Then
                        If ii = 1 Then
                            Write(intFN, sPH & Trim(定義.Room(i).strName))
                        Else
                            Write(intFN, sPH)
                        End If
                        For Co = 1 To 定義.gintDay
                            For j = 1 To 定義.gintHour
                                strWork = fstrJSC(定義.InRoom(i).DDHH(Co, j), 定義.InRoom2(i).DDHH(Co, j), i, 2)
                                Write(intFN, sPH & Trim(strWork))
                            Next j
                        Next Co

                        WriteLine(intFN, "")
                    End If

                    If gintRCflg(3) = ii Then
                        If ii = 1 Then
                            Write(intFN, sPH & Trim(定義.Room(i).strName))
                        Else
                            Write(intFN, sPH)
                        End If
                        For Co = 1 To 定義.gintDay
                            For j = 1 To 定義.gintHour
                                strWork = fstrJJSS(定義.InRoom(i).DDHH(Co, j), 定義.InRoom2(i).DDHH(Co, j), i, 2)
                                Write(intFN, sPH & Trim(strWork))
                            Next j
                        Next Co

                        WriteLine(intFN, "")
                    End If
                Next ii
            Next jj
        End If

        FileClose(intFN) ' ファイルを閉じる

        If GBolTextFile = True Then
            MsgBox(printEnd, , "終了")
        End If

        Exit Sub
' The file is closed before the captured write exception is rethrown to the caller.
L1:
        Dim exWrite As Exception = Err.GetException()
        FileClose(intFN)
        Throw exWrite
errExit:

        ' エラー原因に応じた処理をします。
        Select Case Err.Number
            ' Each runtime error number gets its own message; after Err.Clear the routine ends
            ' with no file written.
            Case 53
                MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation, "エラー")
                Err.Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                Err.Clear()
            Case 70
                ' The style flags OR together to 5, the RetryCancel button set. Choosing Retry
                ' runs FileOpen again through Resume; Cancel ends the routine.
                Dim MsgBoxResult As MsgBoxResult = MsgBox("ディスクに書き込みできません。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "エラー")
                If MsgBoxResult = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                Dim MsgBoxResult As MsgBoxResult = MsgBox("ディスクの準備ができていません。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "エラー")
                If MsgBoxResult = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation, "エラー")
                Err.Clear()
        End Select

    End Sub

    ''' <summary>
    ''' Youbi is the first day drawn on this page and iNum the number of rooms to lay out.
    ''' </summary>
    Public Sub prnRomKekaRanM(ByRef PPEV As PrintPageEventArgs,
                                      ByRef Youbi As Integer, ByRef iNum As Integer)

        Dim i, ii, jj, i4 As Integer
        Dim e As System.Drawing.Graphics = PPEV.Graphics

        ' A True comparison is -1, so subtracting it adds one. With two kinds enabled in
        ' gintRPflg, i4 is 2, which sets each room's row height and lowers the header by one line.
        i4 = 0
        For ii = 1 To 4
            i4 = i4 - (gintRPflg(ii) > 0)
        Next ii

        If gintPageYobiSu > 定義.gintDay Then
            i = 定義.gintDay
        Else
            i = gintPageYobiSu
        End If

        Dim kaisu, kurasu As Integer
        kurasu = iNum
        ' Ceiling division gives the page count: 25 rooms at 10 per page is Int(2.5)=2, plus 1 for
        ' the remainder, so 3.
        kaisu = Int(kurasu / gintPageClsSu) - (kurasu Mod gintPageClsSu > 0)

        ' On a page number that is a multiple of kaisu, only the remaining rooms are drawn, or a
        ' full page when they divide evenly. For 25 rooms at 10 per page, pages 1 and 2 get 10
        ' rooms and page 3 gets 5.
        If gintPageClsSu > kurasu Then
            jj = kurasu
        Else
            If gintPrintPage Mod kaisu <> 0 Then
                jj = gintPageClsSu
            Else
                jj = kurasu Mod gintPageClsSu
                If jj = 0 Then jj = gintPageClsSu
            End If
        End If
        ' The grid starts 2*gintzahyoX below kaishiSNG. Columns are gintzahyoX*gintLetters+2 wide
        ' and room rows are gintzahyoY*i4+2 high.
        SenDraw3(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoX * 2,
                            定義.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * i4 + 2, i, jj)

        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        gBakFontSize = PFont.Size
        ' Shrinks PFont by a fifth until size*(title length+12) fits in 80% of the page width. For
        ' example, size 10 with a 28-character title on a 400-wide page gives 400 > 320, so it
        ' shrinks once to 8, which gives 320 and stops.
        Do Until PFont.Size * (Len(gstrTitles) + 12) * 1 <= PPEV.PageBounds.Width * 0.8
            sSwapPFont(New Font(PFont.FontFamily,
                                           PFont.Size * 0.8F,
                                           PFont.Style))

        Loop
        gHEADFontSize = PFont.Size
        If gintNNoPage = 0 Then
            e.DrawString("＜教室の授業一覧＞  " & gstrTitles,
                           PFont, PBrush,
                           PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            e.DrawString(gstrTitles,
                           PFont, PBrush,
                           PrintXY.X, PrintXY.Y)
        End If

        PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4) _
                    + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG
        If gintPrinter = True Then
            ' And binds tighter than Or, so the page number shows when gintNNoPage is 0 or
            ' gintNNoPageP is nonzero. Both printer branches apply the same test.
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                e.DrawString(gintPrintPage & "ページ",
                        PFont, PBrush,
                        PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                e.DrawString(gintPrintPage & "ページ",
                        PFont, PBrush,
                        PrintXY.X, PrintXY.Y)
            End If

        End If

        ' Restores the body size saved in gBakFontSize before the title fitting.
        sSwapPFont(New Font(PFont.FontFamily,
                                           gBakFontSize,
                                           PFont.Style))


        ii = 0

        If gintOBIFLG > 0 Then

        Else
            ' Days past gintDay get no label on a short last page. Each label sits one
            ' gintHour-column block further right, offset by (gintHour+1)/2 columns, and is placed
            ' in PrintXY before sYoubiDateM is called.
            For Co = Youbi To Youbi + i - 1
                If Co > 定義.gintDay Then
                    Exit For
                End If
                PrintXY.X = ii * (gintzahyoX * gintLetters + 2) * 定義.gintHour _
                            + (gintzahyoX * gintLetters + 2) * (定義.gintHour + 1) / 2
                PrintXY.Y = gintzahyoY
                PrintXY = PrintXY + kaishiSNG

                ii = ii + 1

                sYoubiDateM(e, Co)
            Next Co

        End If

        ' The header row sits three gintzahyoY rows down when a room spans more than one row,
        ' otherwise two, plus twice the pen width.
        PrintXY.X = PPen.Width
        If i4 > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + kaishiSNG

        ' Only columns wider than two letters get the room-name heading. When the page setting
        ' hides it, full-width spaces are drawn instead.
        If gintLetters > 2 Then
            sSwapPFont(New Font(PFont.FontFamily,
                                               gBakFontSize,
                                               PFont.Style))
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageT <> 0 Then
                e.DrawString("教室名",
                        PFont, PBrush,
                        PrintXY.X, PrintXY.Y)
            Else
                e.DrawString("　　　",
                        PFont, PBrush,
                        PrintXY.X, PrintXY.Y)
            End If

            sSwapPFont(New Font(PFont.FontFamily,
                                               gBakFontSize,
                                               PFont.Style))
        End If

        For Ci = 1 To i
            For Cj = 1 To gintPrnHmax

                ' Days step by gintPrnHmax columns. With gintzahyoX 10 and gintLetters 4, a column
                ' is 42 wide, so day 1 period 1 sits at 42*1.5+1-5 = 59.
                PrintXY.X = (Ci - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax _
                                + (gintzahyoX * gintLetters + 2) * (Cj + 0.5) + 1 - gintzahyoX / 2
                If i4 > 1 Then
                    PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                End If
                PrintXY = PrintXY + kaishiSNG

                ' Band numbers of zero or less, or on days past gintDay, leave the cell blank.
                If gintOBIFLG > 0 Then
                    If Youbi + Ci - 1 <= 定義.gintDay Then
                        ii = gintobiNum(Youbi + Ci - 1, Cj)
                        If ii > 0 Then
                            e.DrawString(Trim(Str(ii)),
                                         PFont, PBrush,
                                         PrintXY.X, PrintXY.Y)
                        End If
                    End If
                Else
                    e.DrawString(Trim(定義.gstrHour(Cj)),
                                 PFont, PBrush,
                                 PrintXY.X, PrintXY.Y)
                End If

            Next Cj
        Next Ci

    End Sub

End Module
