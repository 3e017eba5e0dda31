' Writes the teacher timetable list in two forms: prnTeaKekaRanF exports it as a comma-separated
' text file, and prnTeaKekaRanM draws the header of one printed page through a PrintPageEventArgs.
' Both read the same shared globals: the number of days and periods per day, the band-number
' switch gintOBIFLG, and the day and period names. As a result, the file's header rows and the
' printed header follow the same day-by-period layout. The printing routine passes positions to
' its draw calls through the module-level PrintXY, and every PFont change here goes through
' ReplacePFontTeaKekaRanM, which disposes the font it replaces.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module prin

    ''' <summary>
    ''' Output is a title line, an optional day-label row, a period-label row, then up to four rows
    ''' per selected teacher, each cell written as one quoted field by Write and each row ended by
    ''' WriteLine.
    ''' </summary>
    Public Sub prnTeaKekaRanF()

        Dim IFILE As Integer
        Dim strPath, fName As String
        Dim i, j, k, l, m, cx_per, cy_per As Integer
        Dim Youbi, Hour, s, Teasyu, Blets As Integer
        Dim strbefo, strafter, strOUT, strKome As String
        Dim strOUT1, strOUT2, strOUT3, strOUT4 As String

        Dim strWork() As String
        Dim StrDD, StrHH As Integer
        Const conStrOUT1 = "先生一覧.txt"
        strPath = fstrGetPathName(-8, conStrOUT1)
        ' An empty path from fstrGetPathName ends the sub before any file is opened or any message
        ' is shown.
        If strPath = "" Then Exit Sub

        intLetters = gintLetters
        ' A gintLetters value of 6 sets intLetters to 99; any other value is copied unchanged.
        If gintLetters = 6 Then intLetters = 99

        fName = strPath
        ' FreeFile gives a file number not currently open, so this export does not clash with
        ' other open files.
        IFILE = FreeFile()

        ' Only FileOpen goes to Err_Handler: on a Retry answer, Resume runs FileOpen again, and
        ' every other path leaves the sub without writing. Write errors close the file at L1 and
        ' go to the caller.
        On Error GoTo Err_Handler
        FileOpen(IFILE, fName, OpenMode.Output)
        On Error GoTo L1
        WriteLine(IFILE, "＜先生の授業時間割一覧＞")

        ' The array has indices 0 to 255 and slot 0 is never written, so gintDay * gintHour must
        ' stay at 255 or below for the header loop to stay in range.
        ReDim strWork(255)
        strWork = New String(255) {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        For i = 1 To gintDay
            If gintCSVDATE = 1 Then
                ' Each day label goes in the first period slot of its day block. For example, with
                ' 6 periods, day 1 lands at index 1, day 2 at 7 and day 3 at 13, and the slots
                ' between stay empty.
                strWork(1 + (i - 1) * gintHour) = gstrCSVDATE(i)
            Else
                strWork(1 + (i - 1) * gintHour) = gstrDay(i)
            End If
        Next

        ' The day row is written only when band numbers are off. The leading blank field fills the
        ' teacher-name column so the labels line up above the period cells.
        If gintOBIFLG <= 0 Then
            Write(IFILE, " ")
            For j = 1 To gintDay * gintHour
                Write(IFILE, strWork(j))
            Next
            WriteLine(IFILE, "")
        End If

        strWork = New String(255) {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ' The leading blank again fills the name column for the period-label row.
        Write(IFILE, " ")

        For Youbi = 1 To gintDay
            For Hour = 1 To gintHour
                ' With band numbers on, each cell shows the gintobiNum value for that day and
                ' period, or a blank when it is zero or less. Otherwise every day repeats the same
                ' gstrHour names.
                If (gintOBIFLG > 0) Then
                    k = gintobiNum(Youbi, Hour)
                    If k > 0 Then
                        Write(IFILE, Trim(Str(k)))
                    Else
                        Write(IFILE, " ")
                    End If
                Else
                    Write(IFILE, gstrHour(Hour))

                End If
            Next Hour
        Next Youbi
        WriteLine(IFILE, "")


        ' Teachers are printed in the order listed in WKintPrnOptTeach(1 to iNum), where entry 0
        ' holds the count and each entry's iNum is an index into Teach, InTeach and InTeach2.
        If WKintPrnOptTeach(0).iNum > 0 Then

            For k = 1 To WKintPrnOptTeach(0).iNum
                l = WKintPrnOptTeach(k).iNum
                ' s is the row position within a teacher. The gintTCflg entry equal to s picks
                ' which row kind appears there. The checks run in the order 1, 2, 4, 3, so equal
                ' flag values produce several rows at one position, and a flag matching no s from
                ' 1 to 4 omits that row kind.
                For s = 1 To 4
                    If gintTCflg(1) = s Then

                        'TEACH/CLASS(学年)CASE
                        If s = 1 Then
                            ' Only the row at position 1 carries the teacher's name. If no flag
                            ' equals 1, the teacher's rows have no name field.
                            Write(IFILE, sPH & Trim(Teach(l).strName))
                        Else
                            Write(IFILE, sPH)
                        End If

                        For Youbi = 1 To gintDay
                            For Hour = 1 To gintHour

                                ' Cells whose InTeach2 intHOPT(1) is below 29 use the one-argument
                                ' fstrJL, and the rest use fstrSL with the teacher index and 4.
                                ' The same split is repeated for the other three row kinds.
                                If InTeach2(l).DDHH(Youbi, Hour).intHOPT(1) < 29 Then
                                    strOUT = fstrJL(InTeach(l).DDHH(Youbi, Hour))
                                Else
                                    strOUT = fstrSL(InTeach(l).DDHH(Youbi, Hour), l, 4)
                                End If
                                ' When gintCSVKome is on, any cell whose iOPT.iNM value is above
                                ' 89 is replaced by the marker, whatever the formatter returned.
                                If (gintCSVKome > 0) Then
                                    If Teach(l).iOPT.iNM(Youbi, Hour) > 89 Then
                                        strOUT = sPH & "※"
                                    End If
                                End If

                                Write(IFILE, sPH & Trim(strOUT))
                            Next Hour
                        Next Youbi
                        WriteLine(IFILE, "")
                    End If

                    ' The second row kind uses the fstrJC/fstrSC pair, with the same name and
                    ' marker rules as the first.
                    If gintTCflg(2) = s Then

                        'CLASS(学級)
                        If s = 1 Then
                            Write(IFILE, sPH & Trim(Teach(l).strName))
                        Else
                            Write(IFILE, sPH)
                        End If

                        For Youbi = 1 To gintDay
                            For Hour = 1 To gintHour
                                If InTeach2(l).DDHH(Youbi, Hour).intHOPT(1) < 29 Then
                                    strOUT1 = fstrJC(InTeach(l).DDHH(Youbi, Hour))
                                Else
                                    strOUT1 = fstrSC(InTeach(l).DDHH(Youbi, Hour), l, 4)
                                End If
                                If (gintCSVKome > 0) Then
                                    If Teach(l).iOPT.iNM(Youbi, Hour) > 89 Then
                                        strOUT1 = sPH & "※"
                                    End If
                                End If

                                Write(IFILE, sPH & Trim(strOUT1))
                            Next Hour
                        Next Youbi
                        WriteLine(IFILE, "")
                    End If

                    ' This row kind is tested before gintTCflg(3), so when both flags hold the
                    ' same value this row comes first.
                    If gintTCflg(4) = s Then

                        'RANK(学グループ)
                        If s = 1 Then
                            Write(IFILE, sPH & Trim(Teach(l).strName))
                        Else
                            Write(IFILE, sPH)
                        End If

                        For Youbi = 1 To gintDay
                            For Hour = 1 To gintHour
                                If InTeach2(l).DDHH(Youbi, Hour).intHOPT(1) < 29 Then
                                    strOUT2 = fstrJR(InTeach(l).DDHH(Youbi, Hour))
                                Else
                                    strOUT2 = fstrSR(InTeach(l).DDHH(Youbi, Hour), l, 4)
                                End If
                                If (gintCSVKome > 0) Then
                                    If Teach(l).iOPT.iNM(Youbi, Hour) > 89 Then
                                        strOUT2 = sPH & "※"
                                    End If
                                End If
                                Write(IFILE, sPH & Trim(strOUT2))
                            Next Hour
                        Next Youbi
                        WriteLine(IFILE, "")
                    End If

                    'jirei
                    If gintTCflg(3) = s Then

                        ' The last row kind, keyed on gintTCflg(3), uses fstrJJ/fstrSS.
                        If s = 1 Then
                            Write(IFILE, sPH & Trim(Teach(l).strName))
                        Else
                            Write(IFILE, sPH)
                        End If

                        For Youbi = 1 To gintDay
                            For Hour = 1 To gintHour
                                If InTeach2(l).DDHH(Youbi, Hour).intHOPT(1) < 29 Then
                                    strOUT3 = fstrJJ(InTeach(l).DDHH(Youbi, Hour))
                                Else
                                    strOUT3 = fstrSS(InTeach(l).DDHH(Youbi, Hour), l, 4)
                                End If
                                If (gintCSVKome > 0) Then
                                    If Teach(l).iOPT.iNM(Youbi, Hour) > 89 Then
                                        strOUT3 = sPH & "※"
                                    End If
                                End If
                                Write(IFILE, sPH & Trim(strOUT3))
                            Next Hour
                        Next Youbi
                        WriteLine(IFILE, "")
                    End If
                Next s
            Next k
        End If

        ' The file is closed before the completion message, so the text is fully written when the
        ' user sees it.
        FileClose(IFILE)

        ' The completion message appears only when GBolTextFile is True; otherwise the export
        ' finishes silently.
        If GBolTextFile = True Then
            MsgBox(printEnd, MsgBoxStyle.OkOnly, "終了")
        End If
        Exit Sub
L1:
        ' The exception is captured before FileClose, since the close could otherwise replace the
        ' pending error, and is rethrown unchanged to the caller.
        Dim exWrite As Exception = Err.GetException()
        FileClose(IFILE)
        Throw exWrite

Err_Handler:
        ' Error-handling routine.
        Select Case Err.Number                        ' Evaluate error number.
            Case 53 '-ファイルが見つかりません。
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 55 '-指定されたファイルはすでに開かれています。
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 57 '-デバイス I/O エラーが発生しました。
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 61 '-ディスクの空き容量が足りません。
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 70 '-書き込み禁止です。
                ' Retry clears the error and Resume reruns the failed FileOpen. Cancel falls
                ' through and ends the sub.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71 '-デバイスの準備ができていません
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76 '- パス/ファイル名が存在しません。
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case Else                                ' Handle other situations here... 
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
        End Select

    End Sub

    ''' <summary>
    ''' Draws the page frame, the title and page number, the day labels, and the column headings for
    ''' the page whose first day is Youbi. iNum is the total number of teachers being printed.
    ''' </summary>
    Public Sub prnTeaKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)

        Dim g As Graphics
        Dim i, j, k, Hyousu As Integer
        Dim Cx, Cy As Single
        Dim cx_per, cy_per As Integer

        g = PPEV.Graphics

        Hyousu = 0
        For j = 1 To 4
            ' Converting True gives -1, so subtracting it counts the gintTPflg entries above zero.
            ' For example, flags 1, 0, 2, 0 give Hyousu = 2, the number of sub-rows per teacher
            ' cell.
            Hyousu = Hyousu - CShort(gintTPflg(j) > 0)
        Next j

        ' i is the number of days on this page, capped at gintDay.
        If gintPageYobiSu > gintDay Then
            i = gintDay
        Else
            i = gintPageYobiSu
        End If

        Dim Daisu As Integer
        Dim Teasyu As Integer
        k = iNum  'Teach
        ' Daisu is the page count needed for all teachers, a ceiling division. For example, 23
        ' teachers at 10 per page gives Int(2.3) = 2, and the remainder 3 adds one, for 3.
        Daisu = CInt(Int(k / gintPageTeaSu) - CShort(k Mod gintPageTeaSu > 0))

        ' Teasyu is the number of teacher rows on this page. Using the example above, pages 1 and
        ' 2 get 10 and page 3 gets 23 Mod 10 = 3; page 6 also gets 3 because gintPrintPage cycles
        ' through Daisu. An exact multiple gives a zero remainder, which becomes a full page.
        If gintPageTeaSu > k Then
            Teasyu = k
        Else
            If gintPrintPage Mod Daisu <> 0 Then
                Teasyu = gintPageTeaSu
            Else
                Teasyu = k Mod gintPageTeaSu
                If Teasyu = 0 Then Teasyu = gintPageTeaSu
            End If
        End If

        ' The frame cell width is gintzahyoX * gintLetters + 2 and its height grows with Hyousu.
        ' The frame starts two text rows below the page origin kaishiSNG.
        SenDraw3T(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * Hyousu + 2, i, Teasyu)
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        gBakFontSize = PFont.Size
        ' The font shrinks by 20 percent per step until the title plus 12 characters fits in 80
        ' percent of the page width. For example, a width of 827 and a 20-character title need a
        ' size of 20.675 or less, so a size of 30 goes to 24 and then 19.2.
        Do Until ((PFont.Size * (Len(gstrTitles) + 12)) * 1 <= (PPEV.PageBounds.Width * 0.8))
            ReplacePFontTeaKekaRanM(PFont.Size * 0.8!)
        Loop
        gHEADFontSize = PFont.Size

        ' With gintNNoPage at 0 the fixed heading precedes the title. With it set, the title alone
        ' is drawn only if gintNNoPageN is also set.
        If (gintNNoPage = 0) Then
            g.DrawString("＜先生の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
            g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Margins are in hundredths of an inch and 0.254 converts them to millimetres. The page
        ' number goes four fifths of the way across the width left after that margin.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254

        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG

        ' Both the printer and the non-printer branch draw the page number under the same
        ' condition.
        If gintPrinter = True Then
            If (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0)) Then
                g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0)) Then
                g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

        End If

        ' The size saved in gBakFontSize is restored, so the labels below are drawn at the
        ' original size.
        ReplacePFontTeaKekaRanM(gBakFontSize)

        Dim x As Integer

        Dim cc As Integer

        x = 0
        If gintOBIFLG <= 0 Then
            For cc = Youbi To Youbi + i - 1
                If (cc > gintDay) Then Exit For

                ' Each day label sits inside its day block at cellWidth * (gintHour + 1) / 2. For
                ' example, with a cell width of 32 and 6 periods, the first day is at 112 and the
                ' second at 304.
                PrintXY.X = x * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (gintHour + 1) / 2
                PrintXY.Y = gintzahyoY

                PrintXY = PrintXY + kaishiSNG
                x = x + 1
                ' PrintXY is set just before each call, and the call itself receives only the
                ' graphics and the day number.
                sYoubiDateM(g, cc)
            Next cc

        End If
        PrintXY.X = 1

        ' With more than one sub-row, the heading line moves down one extra text row. Two pen
        ' widths keep it clear of the frame line.
        If Hyousu > 1 Then
            PrintXY.Y = gintzahyoY * 3.0! + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2.0! + PPen.Width * 2
        End If

        PrintXY = PrintXY + kaishiSNG

        Dim I2 As Integer
        ' The name heading is drawn only when gintLetters is above 2. When the heading is
        ' suppressed, full-width spaces are drawn in its place.
        If gintLetters > 2 Then
            ReplacePFontTeaKekaRanM(gBakFontSize)
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                g.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                g.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            ReplacePFontTeaKekaRanM(gBakFontSize)
        End If

        ' The total column follows the i * gintHour period cells plus one more cell. For example,
        ' with i = 5, 6 periods, gintzahyoX = 10 and 3 letters, X = 992 + 11 + 1 = 1004 before the
        ' page offset.
        PrintXY.X = (i * gintHour + 1) * (gintzahyoX * gintLetters + 2) + (gintzahyoX * (gintLetters - 1) + 2) * 0.5! + 1
        PrintXY.X = PrintXY.X + kaishiSNG.Width

        g.DrawString("計", PFont, PBrush, PrintXY.X, PrintXY.Y)

        Dim dDay, dHour As Integer

        For dDay = 1 To i
            For dHour = 1 To gintHour
                ' Each period label is centred on its cell, shifted half a character left. For
                ' example, with a cell width of 32 and gintzahyoX = 10, day 1 period 1 gives 48 -
                ' 5 + 1 = 44.
                PrintXY.X = (dDay - 1) * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (dHour + 0.5) - gintzahyoX / 2 + 1
                If Hyousu > 1 Then
                    PrintXY.Y = gintzahyoY * 3.0! + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2.0! + PPen.Width * 2
                End If
                PrintXY = PrintXY + kaishiSNG
                ' Band numbers are read for the actual day Youbi + dDay - 1, skipping days past
                ' gintDay and zero values. Period names are drawn for all i day blocks.
                If gintOBIFLG > 0 Then
                    If Youbi + dDay - 1 <= gintDay Then
                        j = gintobiNum(Youbi + dDay - 1, dHour)
                        If j > 0 Then
                            g.DrawString(Trim(Str(j)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If
                Else
                    g.DrawString(Trim(gstrHour(dHour)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Next dHour
        Next dDay
    End Sub

    ''' <summary>
    ''' The replacement keeps the family and style and disposes the old Font, so no other code may
    ''' keep using the previous PFont object after this call.
    ''' </summary>
    Private Sub ReplacePFontTeaKekaRanM(ByVal newSize As Single)
        Dim oldFont As Font = PFont
        PFont = New Font(oldFont.FontFamily, newSize, oldFont.Style)
        oldFont.Dispose()
    End Sub

End Module
