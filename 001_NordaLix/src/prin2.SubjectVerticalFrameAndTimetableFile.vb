' Produces the subject timetable in two forms. prnLsnKekaRanTM draws the title, the page number
' and the left-hand day and period labels for one printed page of the subject grid.
' prnLsnKekaDispF writes each selected subject's timetable to a comma-separated text file. Both
' depend on module-level state shared with the rest of the print module: the page origin
' kaishiSNG, the cursor PrintXY, the current font PFont and the selected-subject list
' WKintPrnOptLesson. The gintLPflg(1..4) flags drive both routines: their positive count sets how
' many text lines each period slot takes on paper, and their values set the order of the rows in
' the file.
Imports System.Drawing.Printing

Partial Module prin2
    ''' <summary>
    ''' Draws the header and row labels for one page; Youbi is the first day index shown on this
    ''' page, and rows stop once the day index passes gintDay.
    ''' </summary>
    Private Sub prnLsnKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer)

        Dim PGR As Graphics
        Dim PgX As Integer
        Dim PgY As Integer
        Dim PgY2 As Integer
        Dim pZ As Integer
        Dim pZh As Integer
        Dim i As Integer

        PGR = PPEV.Graphics
        pZh = 0
        ' A True comparison is -1 in VB, so subtracting it adds one for each positive flag; pZh
        ' ends as the number of enabled lines per period slot (0 to 4).
        For i = 1 To 4
            pZh = pZh - (gintLPflg(i) > 0)
        Next
        ' Ceiling division: with 7 subjects and 3 per page, Int(2.33) gives 2, the remainder 1
        ' makes the comparison -1, and 2 - (-1) gives 3 pages.
        pZ = Int(WKintPrnOptLesson(0).iNum / gintPageClsSu) - (WKintPrnOptLesson(0).iNum Mod gintPageClsSu > 0) 'ページ数

        If gintPageClsSu <= WKintPrnOptLesson(0).iNum Then     '1ページに表示しきれない場合
            ' Pages that are not a multiple of pZ are full; on the last page the remainder is
            ' used. Example: 7 subjects, 3 per page, page 3 gives 7 Mod 3 = 1. When the remainder
            ' is 0, the page is full.
            If gintPrintPage Mod pZ <> 0 Then                  '1ページに表示する教科数の決定
                PgY2 = gintPageClsSu
            Else
                PgY2 = WKintPrnOptLesson(0).iNum Mod gintPageClsSu
                If PgY2 = 0 Then PgY2 = gintPageClsSu
            End If
        Else
            PgY2 = WKintPrnOptLesson(0).iNum                '1ページに表示する教科数の決定
        End If

        'タイトルを印刷
        SenDraw4(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2,
                            gintHour, (gintzahyoX * gintLetters) + 2, gintzahyoY * pZh + 2, gintPageYobiSu, PgY2)

        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0

        PrintXY = PrintXY + kaishiSNG
        gBakFontSize = PFont.Size
        Dim fntOrg As Font = PFont
        Dim fntOld As Font
        ' Estimates the title width as font size times (title length + 12) and shrinks the font by
        ' 20% per pass until it fits in 80% of the page width. Example: size 10 with a
        ' 60-character title gives 720 against 680, so the font drops to 8 and 576 fits.
        Do While ((PFont.Size * (Len(gstrTitles) + 12) * 1) > (PPEV.PageBounds.Width * 0.8))
            fntOld = PFont
            PFont = New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style)
            ' Intermediate shrunken fonts are disposed, but the font that was current on entry is
            ' left alone.
            If fntOld IsNot fntOrg Then fntOld.Dispose()
        Loop
        ' The shrunken size is kept in gHEADFontSize so other code can reuse the heading size.
        gHEADFontSize = PFont.Size
        PrintXY.Y = PrintXY.Y - gintzahyoY
        If gintNNoPage = 0 Then
            PGR.DrawString("＜科目の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            PGR.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        ' Places the page number at four fifths of the width that remains after removing twice the
        ' scaled margin (gintRPriterYokoyo / 0.254), then shifts it right by that same margin.
        PrintXY.X = ((PPEV.PageBounds.Width - gintRPriterYokoyo / (0.254) * 2) / 5) * 4 + gintRPriterYokoyo / (0.254) * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        ' Both branches draw the page number in the same way.
        If gintPrinter Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                PGR.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                PGR.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        fntOld = PFont
        ' Restores the body font size saved in gBakFontSize before the labels are drawn.
        PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
        If fntOld IsNot fntOrg Then fntOld.Dispose()

        PrintXY.X = 0
        ' When a slot holds more than one line, the header area is one line taller, so the label
        ' column starts one gintzahyoY further down.
        If pZh > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If

        PrintXY = PrintXY + kaishiSNG
        If gintLetters > 2 Then

            PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)


            '科目を印刷
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                PGR.DrawString("科目名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                PGR.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
        End If


        '時間を印刷
        For PgY = 1 To gintPageYobiSu
            ' The last page of days can be partial; leaving here skips the remaining day rows.
            If PgY + Youbi - 1 > gintDay Then
                Return
            End If
            For PgX = 1 To gintHour
                If pZh > 1 Then
                    ' Each slot is gintzahyoY * pZh + 2 high, and slots are numbered across days.
                    ' Example: gintHour = 6, gintzahyoY = 20, pZh = 2 gives a height of 42; day
                    ' row 2, period 3 is slot 9, so Y = 378 plus the header offset 40 plus twice
                    ' the pen width.
                    PrintXY.Y = ((PgY - 1) * gintHour) * (gintzahyoY * pZh + 2) + PgX * (gintzahyoY * pZh + 2) + gintzahyoY * 2 + PPen.Width * 2
                Else
                    PrintXY.Y = ((PgY - 1) * gintHour) * (gintzahyoY * pZh + 2) + PgX * (gintzahyoY * pZh + 2) + gintzahyoY + PPen.Width * 2
                End If
                If gintOBIFLG > 0 Then
                    ' In this mode each slot is labelled with its number from gintobiNum, and zero
                    ' or negative numbers leave the slot blank.
                    pZ = gintobiNum(Youbi + PgY - 1, PgX)
                    If pZ > 0 Then
                        PrintXY.X = PFont.Size
                        PrintXY = PrintXY + kaishiSNG
                        PGR.DrawString(Trim(Str(pZ)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                Else
                    If pZh > 1 Then
                        PrintXY.X = PPen.Width
                        PrintXY = PrintXY + kaishiSNG
                        ' For multi-line slots, the day label goes on the slot's first line and
                        ' the period name one line lower, after gintLetters character widths.
                        sYoubiDate(PGR, Youbi + PgY - 1)    '曜日を印刷
                        PrintXY.X = 1 + (PFont.Size * gintLetters)
                        PrintXY.Y = ((PgY - 1) * gintHour) * (gintzahyoY * pZh + 2) + PgX * (gintzahyoY * pZh + 2) + gintzahyoY * 3 + PPen.Width
                        PrintXY = PrintXY + kaishiSNG
                        PGR.DrawString(Trim(gstrHour(PgX)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.Y = ((PgY - 1) * gintHour) * (gintzahyoY * pZh + 2) + PgX * (gintzahyoY * pZh + 2) + gintzahyoY * 2 + PPen.Width * 2
                        PrintXY.X = PPen.Width
                        PrintXY = PrintXY + kaishiSNG
                        ' For single-line slots, the day name is passed through fstrMoji with
                        ' gintLetters - 1 and joined to the period name on one line.
                        PGR.DrawString(fstrMoji(gstrDay(Youbi + PgY - 1), gintLetters - 1, 1) & Trim(gstrHour(PgX)), PFont, PBrush, PrintXY.X, PrintXY.Y)         '曜日を印刷
                    End If
                End If
            Next PgX
        Next PgY

    End Sub


    ''' <summary>
    ''' Writes every selected subject whose FLG is 1 as a block: a name line, a day-header line, one
    ''' or more rows per period, and a total-hours line. An empty path from fstrGetPathName means
    ''' the user cancelled.
    ''' </summary>
    Public Sub prnLsnKekaDispF()
        'テキストファイルの印刷

        Dim strFPath As String
        Dim fileno As Integer
        Dim i As Integer, j As Integer
        Dim strPuint As String
        Dim iDay As Integer
        Const OBI As Integer = 29
        Dim k As Integer
        Dim l As Integer
        Dim intSU As Integer
        Dim strA(), strB(), strC(), strD() As String
        Dim WPnum As Integer
        Const FL_NAI2PRI As Integer = -8
        Dim TMP() As String

        '=========== ファイルのパス名を取得する ===========
        strFPath = fstrGetPathName(FL_NAI2PRI, "科目時間割.txt")
        If strFPath = "" Then
            Exit Sub              'キャンセルで呼ばれた時
        End If
        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99
        strPuint = strFPath
        fileno = FreeFile()                         'ファイルをオープン
        ' The error trap is enabled only from here, so only the file open and the writes reach the
        ' handler below.
        On Error GoTo TFERR
        FileOpen(fileno, strPuint, OpenMode.Output)

        '<1> タイトルをつける
        WriteLine(fileno, "＜科目の授業時間割＞")
        ' The arrays are sized at least 13 so indices 1 to 12 exist; every header and slot row
        ' always writes exactly twelve day columns.
        ReDim strA(Math.Max(gintDay, 12)), strB(Math.Max(gintDay, 12)), strC(Math.Max(gintDay, 12)), strD(Math.Max(gintDay, 12))
        ReDim TMP(Math.Max(gintDay, 12))
        If WKintPrnOptLesson(0).iNum > 0 Then
            For l = 1 To WKintPrnOptLesson(0).iNum
                WPnum = WKintPrnOptLesson(l).iNum
                If gintPrnOptLesson(WPnum).FLG = 1 Then
                    intSU = 0
                    WriteLine(fileno, " ")

                    WriteLine(fileno, "科目名", " " & Trim(Lesson(WPnum).strName))
                    For iDay = 1 To gintDay
                        If gintCSVDATE = 1 Then
                            TMP(iDay) = gstrCSVDATE(iDay)
                        Else
                            TMP(iDay) = gstrDay(iDay)
                        End If
                    Next
                    WriteLine(fileno, " ", TMP(1), TMP(2), TMP(3), _
                        TMP(4), TMP(5), TMP(6), TMP(7), TMP(8), _
                        TMP(9), TMP(10), TMP(11), TMP(12))
                    For j = 1 To gintHour
                        ' Resets every column before each period so that each row starts blank.
                        Array.Clear(strC, 0, strC.Length)
                        Array.Clear(strD, 0, strD.Length)
                        Array.Clear(strA, 0, strA.Length)
                        Array.Clear(strB, 0, strB.Length)

                        For iDay = 1 To gintDay
                            i = (iDay - 1) * gintHour + j    '１次元であらわすインデックス
                            If InLesson(WPnum).DDHH(iDay, j).intNum(0) >= 1 Then
                                ' Counts every day and period slot where intNum(0) is at least 1;
                                ' the total is written as the subject's 合計時間 line.
                                intSU = intSU + 1
                            End If
                            ' Slots whose intHOPT(1) is below OBI (29) are formatted by the fstrJ*
                            ' family; the others go through the fstrS* family, which also receives
                            ' the subject index.
                            If InLesson2(WPnum).DDHH(iDay, j).intHOPT(1) < OBI Then
                                strD(iDay) = fstrJR(InLesson(WPnum).DDHH(iDay, j))          '1行目
                                strB(iDay) = fstrJC(InLesson(WPnum).DDHH(iDay, j))          'クラス名
                                strC(iDay) = fstrJT(InLesson(WPnum).DDHH(iDay, j))          '先生名
                                strA(iDay) = fstrJJ(InLesson(WPnum).DDHH(iDay, j))          '時限
                            Else
                                strD(iDay) = fstrSR(InLesson(WPnum).DDHH(iDay, j), WPnum, 1)              '1行目
                                strB(iDay) = fstrSC(InLesson(WPnum).DDHH(iDay, j), WPnum, 1)              'クラス名
                                strC(iDay) = fstrST(InLesson(WPnum).DDHH(iDay, j), WPnum, 1)              '先生名
                                strA(iDay) = fstrSS(InLesson(WPnum).DDHH(iDay, j), WPnum, 1)              '時限

                            End If
                        Next
                        ' k is the output position. The line type whose gintLPflg value equals k
                        ' is written there, and flags of 0 never match, so that line is dropped.
                        ' Example: gintLPflg(2) = 1 and gintLPflg(1) = 2 writes the class row
                        ' first, then the teacher row.
                        For k = 1 To 4
                            If gintLPflg(1) = k Then
                                If k = 1 Then
                                    ' Write leaves a trailing comma, so the period name becomes
                                    ' the first column of the row. Only the row at position 1
                                    ' carries the name; later rows start with a blank column.
                                    Write(fileno, gstrHour(j))
                                Else
                                    Write(fileno, " ")
                                End If
                                WriteLine(fileno, strC(1), strC(2), strC(3), _
                                          strC(4), strC(5), strC(6), strC(7), strC(8), _
                                          strC(9), strC(10), strC(11), strC(12))
                            End If
                            If gintLPflg(2) = k Then
                                If k = 1 Then
                                    Write(fileno, gstrHour(j))
                                Else
                                    Write(fileno, " ")
                                End If
                                WriteLine(fileno, strB(1), strB(2), strB(3), _
                                          strB(4), strB(5), strB(6), strB(7), strB(8), _
                                          strB(9), strB(10), strB(11), strB(12))
                            End If
                            If gintLPflg(4) = k Then
                                If k = 1 Then
                                    Write(fileno, gstrHour(j))
                                Else
                                    Write(fileno, " ")
                                End If
                                WriteLine(fileno, strD(1), strD(2), strD(3), _
                                          strD(4), strD(5), strD(6), strD(7), strD(8), _
                                          strD(9), strD(10), strD(11), strD(12))
                            End If
                            If gintLPflg(3) = k Then
                                If k = 1 Then
                                    Write(fileno, gstrHour(j))
                                Else
                                    Write(fileno, " ")
                                End If
                                WriteLine(fileno, strA(1), strA(2), strA(3), _
                                          strA(4), strA(5), strA(6), strA(7), strA(8), _
                                          strA(9), strA(10), strA(11), strA(12))
                            End If
                        Next
                    Next j
                    WriteLine(fileno, "合計時間", intSU, " 時間")
                    intSU = 0
                End If
            Next
        End If
        FileClose(fileno)
        ' The completion message is shown only when GBolTextFile is set.
        If GBolTextFile = False Then Exit Sub
        MsgBox(printEnd, , "終了")
        Exit Sub

TFERR:
        '<5> エラートラップ
        Select Case Err.Number
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    ' Resume re-runs the statement that failed, so choosing Retry repeats the open
                    ' or write after the disk problem is dealt with.
                    Resume
                Else
                    Err.Clear()
                End If
            Case 70
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
                Exit Select
        End Select
        ' Errors are suppressed here so the file number is released even if closing it also fails.
        On Error Resume Next
        FileClose(fileno)

    End Sub
End Module
