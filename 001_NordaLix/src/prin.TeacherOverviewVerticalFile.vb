' Produces the teacher timetable overview in two forms: prnTeaKekaRanTF writes it as a
' comma-delimited text file, and prnTeaKekaRanTM draws the headings, page number and day/period
' labels of one printed page. Both read the selected teachers from WKintPrnOptTeach. Element 0 of
' WKintPrnOptTeach holds the count, and elements 1 to count hold indices into Teach, InTeach and
' InTeach2. The file routine writes one column per selected teacher and orders its rows by
' gintTCflg. The print routine sizes each cell by how many gintTPflg entries are enabled and
' passes that geometry to SenDraw4T.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PRT = System.Drawing.Printing
Imports System.Math

Partial Module prin

    ''' <summary>
    ''' Returns early, with no file, when no path is chosen. Errors from FileOpen are reported in
    ''' ErrHandl and do not propagate; errors after the file is open close it and are rethrown to
    ''' the caller.
    ''' </summary>
    Sub prnTeaKekaRanTF()
        Dim WKstrPathName As String
        Dim iii As Integer, jjj As Integer, WKint As Integer
        Dim jj As Integer, kk As Integer
        Dim FileN As Integer
        Dim X1 As Integer, Y1 As Integer, X2 As Integer
        Dim WKstr10 As String, WKstr20 As String
        Dim WKstr1T As String, WKstr2R As String
        Dim WKstr As String


        ' An empty result from fstrGetPathName stops the routine before anything is opened.
        WKstrPathName = fstrGetPathName(-8, "先生一覧.txt")
        If WKstrPathName = "" Then
            Exit Sub
        End If
        ' The value 6 is mapped to 99; every other gintLetters value is copied unchanged.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        WKstr = WKstrPathName

        ' FreeFile runs before any handler is armed, so an error there is not caught by ErrHandl.
        FileN = FreeFile()
        On Error GoTo ErrHandl ' エラーが発生した時は、ErrHandlラベルにジャンプ
        FileOpen(FileN, WKstr, OpenMode.Output)  ' 書き込みモードでファイルをオープン
        On Error GoTo ErrClose ' 書き込み中のエラーはファイルを閉じてから呼び出し元へ返す

        ' Write and WriteLine emit quoted, comma-delimited fields, so each line is one CSV-style
        ' record. The header lists the selected teachers in WKintPrnOptTeach order, each name
        ' trimmed and prefixed with sPH.
        WriteLine(FileN, "＜先生の授業時間割一覧＞")
        Write(FileN, "先生名 ")

        ' With a count of zero, the header holds only the "先生名" label and every data record holds
        ' only its first column.
        If WKintPrnOptTeach(0).iNum > 0 Then
            For jj = 1 To WKintPrnOptTeach(0).iNum
                iii = WKintPrnOptTeach(jj).iNum
                Write(FileN, sPH & Trim(Teach(iii).strName))
            Next
        End If
        WriteLine(FileN)

        ' Records are grouped by day, then period. Each period gets one record per gintTCflg(1) to
        ' gintTCflg(4) entry whose value lies between 1 and 4.
        For jjj = 1 To gintDay
            For kk = 1 To gintHour
                X1 = jjj
                Y1 = kk
                X2 = (X1 - 1) * 8 + Y1

                ' WKint is the output slot: each block below fires when its gintTCflg entry equals
                ' the slot, so the flag values choose the record order. Example: gintTCflg(1)=2,
                ' (2)=1, (3)=0, (4)=3 writes the fstrJC/fstrSC record first, then fstrJL/fstrSL,
                ' then fstrJR/fstrSR, and no fstrJJ/fstrSS record. Flags with equal values write
                ' in block order 1, 2, 4, 3 within one slot.
                For WKint = 1 To 4
                    ' Only the slot-1 record carries the period label. In OBI mode the label is a
                    ' positive gintobiNum value; otherwise it is the day or CSV date plus the hour
                    ' name. Other records start with a single space, keeping teacher columns
                    ' aligned; if no flag equals 1, no record of the period is labelled.
                    If gintTCflg(1) = WKint Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(X1, Y1) > 0 And WKint = 1 Then
                                Write(FileN, Trim(Str(gintobiNum(X1, Y1))))
                            Else
                                Write(FileN, " ")
                            End If
                        Else
                            If WKint = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileN, Trim(gstrCSVDATE(jjj)) & " " & Trim(gstrHour(kk)))
                                Else
                                    Write(FileN, Trim(gstrDay(jjj)) & " " & Trim(gstrHour(kk)))
                                End If
                            Else
                                Write(FileN, " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptTeach(0).iNum
                                iii = WKintPrnOptTeach(jj).iNum
                                ' Cells whose InTeach2 intHOPT(1) is below 29 are formatted by the
                                ' fstrJ* function. Values of 29 and above go through the fstrS*
                                ' variant, which also takes the teacher index and 4.
                                If InTeach2(iii).DDHH(X1, Y1).intHOPT(1) < 29 Then
                                    WKstr10 = fstrJL(InTeach(iii).DDHH(X1, Y1))
                                Else
                                    WKstr10 = fstrSL(InTeach(iii).DDHH(X1, Y1), iii, 4)
                                End If

                                ' With gintCSVKome on, an iNM value above 89 for this teacher and
                                ' period replaces the formatted text with a "※" marker, prefixed
                                ' with sPH like other fields.
                                If gintCSVKome > 0 Then
                                    If Teach(iii).iOPT.iNM(X1, Y1) > 89 Then
                                        WKstr10 = sPH & "※"
                                    End If
                                End If

                                Write(FileN, WKstr10)
                            Next
                        End If
                        ' WriteLine with no value ends the record begun by the first-column Write.
                        WriteLine(FileN)
                    End If
                    ' Same layout as the block above, using the fstrJC/fstrSC formatters.
                    If gintTCflg(2) = WKint Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(X1, Y1) > 0 And WKint = 1 Then
                                Write(FileN, Trim(Str(gintobiNum(X1, Y1))))
                            Else
                                Write(FileN, " ")
                            End If
                        Else
                            If WKint = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileN, Trim(gstrCSVDATE(jjj)) & " " & Trim(gstrHour(kk)))
                                Else
                                    Write(FileN, Trim(gstrDay(jjj)) & " " & Trim(gstrHour(kk)))
                                End If
                            Else
                                Write(FileN, " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptTeach(0).iNum
                                iii = WKintPrnOptTeach(jj).iNum
                                If InTeach2(iii).DDHH(X1, Y1).intHOPT(1) < 29 Then
                                    WKstr20 = fstrJC(InTeach(iii).DDHH(X1, Y1))
                                Else
                                    WKstr20 = fstrSC(InTeach(iii).DDHH(X1, Y1), iii, 4)
                                End If

                                If gintCSVKome > 0 Then
                                    If Teach(iii).iOPT.iNM(X1, Y1) > 89 Then
                                        WKstr20 = sPH & "※"
                                    End If
                                End If

                                Write(FileN, WKstr20)
                            Next
                        End If
                        WriteLine(FileN)
                    End If
                    ' Same layout again, using fstrJR/fstrSR and keyed by gintTCflg(4).
                    If gintTCflg(4) = WKint Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(X1, Y1) > 0 And WKint = 1 Then
                                Write(FileN, Trim(Str(gintobiNum(X1, Y1))))
                            Else
                                Write(FileN, " ")
                            End If
                        Else
                            If WKint = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileN, Trim(gstrCSVDATE(jjj)) & " " & Trim(gstrHour(kk)))
                                Else
                                    Write(FileN, Trim(gstrDay(jjj)) & " " & Trim(gstrHour(kk)))
                                End If
                            Else
                                Write(FileN, " ")
                            End If
                        End If

                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptTeach(0).iNum
                                iii = WKintPrnOptTeach(jj).iNum
                                If InTeach2(iii).DDHH(X1, Y1).intHOPT(1) < 29 Then
                                    WKstr2R = fstrJR(InTeach(iii).DDHH(X1, Y1))
                                Else
                                    WKstr2R = fstrSR(InTeach(iii).DDHH(X1, Y1), iii, 4)
                                End If

                                If gintCSVKome > 0 Then
                                    If Teach(iii).iOPT.iNM(X1, Y1) > 89 Then
                                        WKstr2R = sPH & "※"
                                    End If
                                End If

                                Write(FileN, WKstr2R)
                            Next
                        End If

                        WriteLine(FileN)
                    End If
                    ' Keyed by gintTCflg(3), so within a slot its fstrJJ/fstrSS record is written
                    ' last.
                    If gintTCflg(3) = WKint Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(X1, Y1) > 0 And WKint = 1 Then
                                Write(FileN, Trim(Str(gintobiNum(X1, Y1))))
                            Else
                                Write(FileN, " ")
                            End If
                        Else
                            If WKint = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileN, Trim(gstrCSVDATE(jjj)) & " " & Trim(gstrHour(kk)))
                                Else
                                    Write(FileN, Trim(gstrDay(jjj)) & " " & Trim(gstrHour(kk)))
                                End If
                            Else
                                Write(FileN, " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptTeach(0).iNum
                                iii = WKintPrnOptTeach(jj).iNum
                                If InTeach2(iii).DDHH(X1, Y1).intHOPT(1) < 29 Then
                                    WKstr1T = fstrJJ(InTeach(iii).DDHH(X1, Y1))
                                Else
                                    WKstr1T = fstrSS(InTeach(iii).DDHH(X1, Y1), iii, 4)
                                End If

                                If gintCSVKome > 0 Then
                                    If Teach(iii).iOPT.iNM(X1, Y1) > 89 Then
                                        WKstr1T = sPH & "※"
                                    End If
                                End If

                                Write(FileN, WKstr1T)
                            Next
                        End If
                        WriteLine(FileN)
                    End If
                Next
            Next
        Next

        FileClose(FileN)  ' ファイルをクローズ
        On Error GoTo 0 ' エラー処理の解除
        ' The completion message appears only when GBolTextFile is True.
        If GBolTextFile = True Then
            MsgBox(printEnd, vbOKOnly, "終了")
        End If
        Exit Sub

' The exception is captured before FileClose can alter Err, then the handle is released and the
' original exception rethrown.
ErrClose:
        Dim WKexc As Exception = Err.GetException()
        FileClose(FileN)
        Throw WKexc

' Each case shows a message and clears Err, then falls through to End Sub. The routine therefore
' returns normally with no file written.
ErrHandl:
        Select Case Err.Number
            Case 53
                MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 57  'Device I/O Error
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation, "エラー")
                Err.Clear()

            Case 61  'Disk full
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                Err.Clear()
            Case 70  'Permission denied.
                ' Retry clears the error and Resume re-executes FileOpen; Cancel abandons the
                ' export.
                If MsgBox("ディスクに書き込みできません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear() 'Instruct Err to clear the error.
                End If
            Case 68, 71 ' Device unavailable, Disk not ready.
                ' Same retry rule as above for an unavailable device or a disk that is not ready.
                If MsgBox("ディスクの準備ができていません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation, "エラー")
                Err.Clear()

            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation, "エラー")
                Err.Clear()
        End Select
    End Sub
    ''' <summary>
    ''' Youbi is the absolute index of the page's first day; the label loop stops at the first day
    ''' past gintDay.
    ''' </summary>
    Private Sub prnTeaKekaRanTM(ByRef PPEV As PRT.PrintPageEventArgs, ByRef Youbi As Integer)
        Dim WKint As Integer

        Dim iii As Integer
        Dim jjj As Integer


        Dim G As Graphics

        Dim jCRLF As Integer
        Dim ID As Integer
        Dim WKintPageTeaSu As Integer


        G = PPEV.Graphics
        jCRLF = 0
        ' Boolean True converts to -1, so subtracting each comparison adds one per enabled
        ' gintTPflg entry. jCRLF (0 to 4) is the text line count per cell, and gintzahyoY * jCRLF
        ' + 2 is the row height used below.
        For WKint = 1 To 4
            jCRLF = jCRLF - (gintTPflg(WKint) > 0)
        Next WKint

        ' Int(n / p) minus -1 on a remainder gives the ceiling, the number of teacher pages.
        ' Example: 25 teachers at 10 per page gives 3 pages; pages 1 and 2 draw 10, and page 3
        ' draws 25 Mod 10 = 5. Page 6 also draws 5, because gintPrintPage is taken modulo 3. With
        ' fewer teachers than gintPageTeaSu, all of them go on the page.
        WKintPageTeaSu = Int(WKintPrnOptTeach(0).iNum / gintPageTeaSu) - (WKintPrnOptTeach(0).iNum Mod gintPageTeaSu > 0)
        If gintPageTeaSu <= WKintPrnOptTeach(0).iNum Then
            If gintPrintPage Mod WKintPageTeaSu <> 0 Then
                WKintPageTeaSu = gintPageTeaSu
            Else
                WKintPageTeaSu = WKintPrnOptTeach(0).iNum Mod gintPageTeaSu
                If WKintPageTeaSu = 0 Then
                    WKintPageTeaSu = gintPageTeaSu
                End If
            End If
        Else
            WKintPageTeaSu = WKintPrnOptTeach(0).iNum
        End If

        ' kaishiSNG is the page origin; each position below is added to it just before drawing.
        Call SenDraw4T(PPEV, kaishiSNG.Width, gintzahyoY * 2 + kaishiSNG.Height, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * jCRLF + 2, gintPageYobiSu, WKintPageTeaSu)
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        gBakFontSize = PFont.Size
        ' Shrinks the font 20% per step until the title plus 12 characters fits in 80% of the page
        ' width. Example: size 10 with a 38-character title gives 500; against a 400-wide page
        ' (limit 320) it goes 8 (400), then 6.4 (320), and stops.
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            sSwapPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        Loop
        gHEADFontSize = PFont.Size

        ' With gintNNoPage zero the title gets its label; otherwise the bare title is drawn only
        ' when gintNNoPageN is non-zero.
        If gintNNoPage = 0 Then
            G.DrawString("＜先生の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And (gintNNoPageN <> 0) Then
            G.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Puts the page number four fifths across the width beyond the left margin. The margins
        ' are in hundredths of an inch, and the 0.254 factor expresses them in millimetres.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        If gintPrinter = True Then
            ' The number is drawn when gintNNoPage is zero, or when gintNNoPageP is non-zero.
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And (gintNNoPageP <> 0)) Then
                G.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And (gintNNoPageP <> 0)) Then
                G.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If

        sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        PrintXY.X = 1
        ' Multi-line cells push the column heading down to the third line instead of the second,
        ' clearing twice the pen width.
        If jCRLF > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + kaishiSNG


        ' The heading needs labels wider than two characters. When gintNNoPageT suppresses it,
        ' full-width spaces are drawn in its place.
        If gintLetters > 2 Then
            sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

            If gintNNoPage = 0 Or (gintNNoPage <> 0 And (gintNNoPageT <> 0)) Then
                G.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                G.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If

        If jCRLF > 1 Then
            ' Places " 計" below the header row and every period row. CInt(True) is -1, so more
            ' than two lines per cell subtracts one line. Example: jCRLF=3, gintzahyoY=10, 6
            ' periods: (6+1)*32 = 224, + 20 + 3 = 247.
            PrintXY.Y = ((gintPageYobiSu * gintHour) + 1) * (gintzahyoY * jCRLF + 2) + gintzahyoY * (jCRLF + CInt(jCRLF > 2)) + 2 + 1
        Else
            ' Example: jCRLF=1, gintzahyoY=10, 6 periods: 7*12 = 84, + 10 + 2 + 10 + 1 = 107.
            PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * jCRLF + 2) + gintzahyoY * jCRLF + 2 + gintzahyoY + 1
        End If

        PrintXY.X = 2
        PrintXY = PrintXY + kaishiSNG
        G.DrawString(" 計", PFont, PBrush, PrintXY.X, PrintXY.Y)

        For jjj = 1 To gintPageYobiSu
            ' Exits rather than skipping, since every later day on the page is past gintDay too.
            If (((jjj + Youbi - 1) > gintDay)) Then
                Exit Sub
            End If

            For iii = 1 To gintHour
                ' Row iii of day jjj is row (jjj - 1) * gintHour + iii from the top, below two
                ' heading lines.
                PrintXY.Y = (jjj - 1) * gintHour * (gintzahyoY * jCRLF + 2) + iii * (gintzahyoY * jCRLF + 2) + gintzahyoY * 2 + 1
                ' Only positive gintobiNum values are drawn, indented past gintLetters characters;
                ' other values leave the label blank.
                If gintOBIFLG > 0 Then
                    ID = gintobiNum(Youbi + jjj - 1, iii)
                    If ID > 0 Then
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY = PrintXY + kaishiSNG
                        G.DrawString(Trim(Str(ID)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    ' Multi-line cells draw sYoubiDate's day label, then the hour name one
                    ' gintzahyoY lower. Single-line cells draw fstrMoji's day text joined with the
                    ' hour name.
                    If jCRLF > 1 Then
                        PrintXY.X = 1
                        PrintXY = PrintXY + kaishiSNG
                        Call sYoubiDate(G, jjj + Youbi - 1)
                        PrintXY.X = 1 + PFont.Size * gintLetters

                        PrintXY.Y = (jjj - 1) * gintHour * (gintzahyoY * jCRLF + 2) + iii * (gintzahyoY * jCRLF + 2) + gintzahyoY * 3 + 1

                        PrintXY = PrintXY + kaishiSNG
                        G.DrawString(Trim(gstrHour(iii)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.X = 1
                        PrintXY = PrintXY + kaishiSNG
                        G.DrawString(fstrMoji(gstrDay(jjj + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(iii)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
            Next
        Next

    End Sub

End Module
