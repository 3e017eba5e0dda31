' Writes the subject timetable list to a text file whose path comes from fstrGetPathName, in one
' of two layouts. prnLsnKekaRanF puts one row per selected subject and kind of entry, with every
' day and period across the columns. prnLsnKekaRanTF puts one row per day, period and kind, with
' the selected subjects across the columns. Both read the selection from WKintPrnOptLesson, where
' element 0 holds the count and elements 1 to that count hold indexes into Lesson, InLesson and
' InLesson2; gintLCflg decides which of four kinds of cell text appear and in what order. Both end
' in the same error handler, which reports the failure, offers a retry for some errors and closes
' the file.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Module prin2

    '********** prnLsnKekaRanF *************************
    Sub prnLsnKekaRanF()

        Dim strFileName As String
        Dim i As Integer
        Dim FileNum As Integer
        Dim strOut As String
        Dim j, k, m, n, iL As Integer
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim s4 As String
        ' The size given here does not matter, because strDay is always re-dimensioned before it
        ' is read.
        Dim strDay(255) As String
        Dim jj, kk As Integer

        ' An empty path ends the routine before the error handler is armed and before any file is
        ' opened, so nothing is written.
        strFileName = fstrGetPathName(-8, "科目一覧" & ".txt")
        If strFileName = "" Then
            Exit Sub
        End If
        ' intLetters is not declared in this routine, so this is shared state that stays set after
        ' it returns; it is set before any cell is formatted, and the value 6 is mapped to 99.
        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99
        strOut = strFileName

        ' FileOpen comes after On Error, so failures when opening, such as a bad path or a file in
        ' use, reach err_pr as well as failures while writing.
        FileNum = FreeFile
        ' エラー処理の開始
        On Error GoTo err_pr

        ' Write and WriteLine produce comma-separated fields with strings in double quotes, and
        ' WriteLine ends the record, so each row of the list is one line of a comma-delimited
        ' file.
        FileOpen(FileNum, strOut, OpenMode.Output)

        '***** ファイル書き込み

        WriteLine(FileNum, "＜科目の授業時間割一覧＞")
        ' strDay is rebuilt with indices 0 to gintDay * gintHour. Only the first period column of each day gets a
        ' label and the rest stay empty. With gintHour = 6, day 3 lands at index 1 + 2 * 6 = 13.
        ' This size covers this fill and the header loop below.
        ReDim strDay(gintDay * gintHour)
        ' The day label comes from gstrCSVDATE when gintCSVDATE is 1, otherwise from gstrDay.
        For i = 1 To gintDay
            If gintCSVDATE = 1 Then
                strDay(1 + (i - 1) * gintHour) = gstrCSVDATE(i)
            Else
                strDay(1 + (i - 1) * gintHour) = gstrDay(i)
            End If
        Next i

        '20060722　大阪マニュアル準拠（小学校算数で、上、下、上下といった表記）
        If gintOBIFLG <= 0 Then
            ' This day header row is written only when band numbering is off. The leading blank
            ' cell sits above the row-label column. With gintDay = 5 and gintHour = 6 it writes 30
            ' cells, with labels in cells 1, 7, 13, 19 and 25.
            Write(FileNum, " ")
            For i = 1 To gintDay * gintHour
                Write(FileNum, strDay(i))
            Next i
            WriteLine(FileNum, "")
        End If
        '20060722　大阪マニュアル準拠（小学校算数で、上、下、上下といった表記）
        ReDim strDay(16 * 2 - 1)

        ' The second header always has one cell per day and period. With band numbering on, each
        ' cell shows the number from gintobiNum, or a blank when that number is zero or less.
        ' Otherwise the period labels from gstrHour repeat for each day.
        Write(FileNum, " ")
        For jj = 1 To gintDay
            For kk = 1 To gintHour
                If gintOBIFLG > 0 Then
                    iL = gintobiNum(jj, kk)
                    If iL > 0 Then
                        Write(FileNum, Trim(Str(iL)))
                    Else
                        Write(FileNum, " ")
                    End If
                Else
                    Write(FileNum, gstrHour(kk))
                End If
            Next kk
        Next jj
        WriteLine(FileNum, "")

        ' Element 0 of WKintPrnOptLesson holds the number of selected subjects, so with none
        ' selected only the two header rows are written.
        If WKintPrnOptLesson(0).iNum > 0 Then
            For j = 1 To WKintPrnOptLesson(0).iNum
                k = WKintPrnOptLesson(j).iNum
                ' m is an output position from 1 to 4. Each slot of gintLCflg whose value equals m
                ' gets one row here. For example, with slots 1, 2 and 4 set to 1, 2 and 3 and slot
                ' 3 set to 0, each subject gets three rows, and slot 3 never prints because 0
                ' matches no position.
                For m = 1 To 4
                    If gintLCflg(1) = m Then
                        ' The subject name goes only on a row placed at position 1. If no slot
                        ' holds 1, none of that subject's rows names it, and if two slots hold 1,
                        ' both rows carry it.
                        If m = 1 Then
                            Write(FileNum, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(FileNum, sPH)
                        End If
                        For i = 1 To gintDay
                            For n = 1 To gintHour
                                ' InLesson2 is tested, but InLesson for the same subject, day and
                                ' period is formatted. Values below 29 use the fstrJ formatter; 29
                                ' and above use the fstrS formatter, which also takes the subject
                                ' index and 2.
                                If InLesson2(k).DDHH(i, n).intHOPT(1) < 29 Then
                                    s1 = fstrJT(InLesson(k).DDHH(i, n))

                                Else
                                    s1 = fstrST(InLesson(k).DDHH(i, n), k, 2)
                                End If
                                Write(FileNum, s1)
                            Next n
                        Next i
                        WriteLine(FileNum, "")
                    End If

                    ' Each slot is tested independently against m, so two slots holding the same
                    ' position each write their own row at that position.
                    If gintLCflg(2) = m Then
                        If m = 1 Then
                            Write(FileNum, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(FileNum, sPH)
                        End If
                        For i = 1 To gintDay
                            For n = 1 To gintHour
                                If InLesson2(k).DDHH(i, n).intHOPT(1) < 29 Then
                                    s2 = fstrJC(InLesson(k).DDHH(i, n))
                                Else
                                    s2 = fstrSC(InLesson(k).DDHH(i, n), k, 2)
                                End If
                                Write(FileNum, s2)
                            Next n
                        Next i
                        WriteLine(FileNum, "")
                    End If

                    ' Slot 4 is tested before slot 3, so when both hold the same position, the
                    ' fstrJR/fstrSR row comes before the fstrJJ/fstrSS row.
                    If gintLCflg(4) = m Then
                        If m = 1 Then
                            Write(FileNum, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(FileNum, sPH)
                        End If
                        For i = 1 To gintDay
                            For n = 1 To gintHour
                                If InLesson2(k).DDHH(i, n).intHOPT(1) < 29 Then
                                    s3 = fstrJR(InLesson(k).DDHH(i, n))
                                Else
                                    s3 = fstrSR(InLesson(k).DDHH(i, n), k, 2)
                                End If
                                Write(FileNum, s3)
                            Next n
                        Next i
                        WriteLine(FileNum, "")
                    End If

                    If gintLCflg(3) = m Then
                        If m = 1 Then
                            Write(FileNum, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(FileNum, sPH)
                        End If
                        For i = 1 To gintDay
                            For n = 1 To gintHour
                                If InLesson2(k).DDHH(i, n).intHOPT(1) < 29 Then
                                    s4 = fstrJJ(InLesson(k).DDHH(i, n))
                                Else
                                    s4 = fstrSS(InLesson(k).DDHH(i, n), k, 2)
                                End If
                                Write(FileNum, s4)
                            Next n
                        Next i
                        WriteLine(FileNum, "")
                    End If
                Next m
            Next j
        End If

        ' 終了処理
        FileClose(FileNum)

        ' The completion message appears only when GBolTextFile is True; otherwise the routine
        ' ends silently.
        If GBolTextFile = True Then MsgBox(printEnd, , "終了")
        Exit Sub
        '20050915 1-63-66 保存先指定のメッセージ追加
err_pr:
        ' Each case shows a message and clears the error. Only 70 and 68/71 offer a retry, and
        ' every path that does not retry falls through to the closing step after End Select.
        Select Case Err.Number

            ' ファイルが存在しない場合
            Case 53
                MsgBox("指定されたファイルが見つかりません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' ファイルが使用中の場合
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' デバイス I/O
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' ディスクの容量不足
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            Case 70
                ' Resume runs the failing statement again, whether that was FileOpen or a Write.
                ' Choosing Cancel clears the error and goes on to close the file.
                If MsgBox("ディスクに書き込みできません。", vbExclamation Or vbRetryCancel, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            ' ディスクの準備ができていない
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", vbExclamation Or vbRetryCancel, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            ' パスまたはファイルがない
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

        End Select
        ' Any error from closing is ignored here, for example when FileOpen itself failed and the
        ' file number was never opened.
        On Error Resume Next
        FileClose(FileNum)


    End Sub

    ''' <summary>
    ''' Writes the same list with rows and columns swapped. After one header row of subject names,
    ''' each day and period gets one row per slot of gintLCflg whose value is 1 to 4. The first cell
    ''' labels the row, and each following cell is one subject's entry, in WKintPrnOptLesson order.
    ''' </summary>
    Sub prnLsnKekaRanTF()

        Dim strFileName As String
        Dim i As Integer
        Dim FileNum As Integer
        Dim strOut As String
        Dim j, k, m, n, iL As Integer
        Dim ss1 As String
        Dim ss2 As String
        Dim ss3 As String
        Dim ss4 As String
        Dim jj, kk As Integer
        Dim iTemps As Integer

        ' The path lookup, the intLetters mapping and the file opening follow the same rules as in
        ' prnLsnKekaRanF.
        strFileName = fstrGetPathName(-8, "科目一覧" & ".txt")
        If strFileName = "" Then
            Exit Sub
        End If
        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99
        strOut = strFileName

        FileNum = FreeFile
        ' エラー処理の開始
        On Error GoTo err_pr

        FileOpen(FileNum, strOut, OpenMode.Output)

        '***** ファイル書き込み
        WriteLine(FileNum, "＜科目の授業時間割一覧＞")
        ' The header holds this label cell and then one sPH-prefixed name per selected subject.
        ' With no subject selected, it has only this cell, and the data rows carry only their
        ' label cells.
        Write(FileNum, "科目名 ")

        For j = 1 To WKintPrnOptLesson(0).iNum
            k = WKintPrnOptLesson(j).iNum
            Write(FileNum, sPH & Trim(Lesson(k).strName))
        Next
        WriteLine(FileNum, "")

        ' The rows run through all periods of day 1, then day 2, and so on. jj and kk carry the
        ' day and period into the array lookups below.
        For iTemps = 1 To gintDay
            For i = 1 To gintHour
                jj = iTemps
                kk = i
                n = (jj - 1) * 8 + kk

                ' Positions work as in prnLsnKekaRanF: a slot of gintLCflg whose value is outside
                ' 1 to 4 adds no rows, and slot 4 is tested before slot 3 at each position.
                For m = 1 To 4
                    If gintLCflg(1) = m Then
                        ' The label cell is written only on the position-1 row of each day and
                        ' period, so each block of rows is named once. With band numbering on, it
                        ' is the number from gintobiNum, or a blank when that number is zero or
                        ' less. Otherwise it is the day label and the period label joined by a
                        ' space, with gstrCSVDATE used in place of gstrDay when gintCSVDATE is 1.
                        If gintOBIFLG > 0 Then
                            If (gintobiNum(jj, kk) > 0) And (m = 1) Then
                                Write(FileNum, Trim(Str(gintobiNum(jj, kk))))
                            Else
                                Write(FileNum, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileNum, Trim(gstrCSVDATE(iTemps)) & " " & Trim(gstrHour(i)))
                                Else
                                    Write(FileNum, Trim(gstrDay(iTemps)) & " " & Trim(gstrHour(i)))
                                End If
                            Else
                                Write(FileNum, " ")
                            End If
                        End If

                        ' j is reused as the subject counter. That is possible because the header
                        ' loop that used it has finished.
                        For j = 1 To WKintPrnOptLesson(0).iNum
                            k = WKintPrnOptLesson(j).iNum
                            ' The choice of formatter for each cell uses the same test as in
                            ' prnLsnKekaRanF: below 29 on intHOPT(1) gives fstrJT, otherwise
                            ' fstrST with the subject index and 2.
                            If InLesson2(k).DDHH(jj, kk).intHOPT(1) < 29 Then
                                ss1 = fstrJT(InLesson(k).DDHH(jj, kk))
                            Else
                                ss1 = fstrST(InLesson(k).DDHH(jj, kk), k, 2)
                            End If
                            Write(FileNum, ss1)
                        Next j
                        WriteLine(FileNum, "")
                    End If

                    ' This block and the two after it repeat the label and cell logic of the
                    ' slot-1 block, changing only the pair of formatter functions.
                    If gintLCflg(2) = m Then
                        '20060722　大阪マニュアル準拠（小学校算数で、上、下、上下といった表記）
                        If gintOBIFLG > 0 Then
                            If (gintobiNum(jj, kk) > 0) And (m = 1) Then
                                Write(FileNum, Trim(Str(gintobiNum(jj, kk))))
                            Else
                                Write(FileNum, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileNum, Trim(gstrCSVDATE(iTemps)) & " " & Trim(gstrHour(i)))
                                Else
                                    Write(FileNum, Trim(gstrDay(iTemps)) & " " & Trim(gstrHour(i)))
                                End If
                            Else
                                Write(FileNum, " ")
                            End If
                        End If

                        For j = 1 To WKintPrnOptLesson(0).iNum
                            k = WKintPrnOptLesson(j).iNum
                            If InLesson2(k).DDHH(jj, kk).intHOPT(1) < 29 Then
                                ss2 = fstrJC(InLesson(k).DDHH(jj, kk))
                            Else
                                ss2 = fstrSC(InLesson(k).DDHH(jj, kk), k, 2)
                            End If
                            Write(FileNum, ss2)
                        Next j
                        WriteLine(FileNum, "")
                    End If

                    If gintLCflg(4) = m Then
                        '20060722　大阪マニュアル準拠（小学校算数で、上、下、上下といった表記）
                        If gintOBIFLG > 0 Then
                            If (gintobiNum(jj, kk) > 0) And (m = 1) Then
                                Write(FileNum, Trim(Str(gintobiNum(jj, kk))))
                            Else
                                Write(FileNum, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileNum, Trim(gstrCSVDATE(iTemps)) & " " & Trim(gstrHour(i)))
                                Else
                                    Write(FileNum, Trim(gstrDay(iTemps)) & " " & Trim(gstrHour(i)))
                                End If
                            Else
                                Write(FileNum, " ")
                            End If
                        End If
                        For j = 1 To WKintPrnOptLesson(0).iNum
                            k = WKintPrnOptLesson(j).iNum
                            If InLesson2(k).DDHH(jj, kk).intHOPT(1) < 29 Then
                                ss3 = fstrJR(InLesson(k).DDHH(jj, kk))
                            Else
                                ss3 = fstrSR(InLesson(k).DDHH(jj, kk), k, 2)
                            End If
                            Write(FileNum, ss3)
                        Next j
                        WriteLine(FileNum, "")
                    End If

                    If gintLCflg(3) = m Then
                        '20060722　大阪マニュアル準拠（小学校算数で、上、下、上下といった表記）
                        If gintOBIFLG > 0 Then
                            If (gintobiNum(jj, kk) > 0) And (m = 1) Then
                                Write(FileNum, Trim(Str(gintobiNum(jj, kk))))
                            Else
                                Write(FileNum, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FileNum, Trim(gstrCSVDATE(iTemps)) & " " & Trim(gstrHour(i)))
                                Else
                                    Write(FileNum, Trim(gstrDay(iTemps)) & " " & Trim(gstrHour(i)))
                                End If
                            Else
                                Write(FileNum, " ")
                            End If
                        End If

                        For j = 1 To WKintPrnOptLesson(0).iNum
                            k = WKintPrnOptLesson(j).iNum
                            If InLesson2(k).DDHH(jj, kk).intHOPT(1) < 29 Then
                                ss4 = fstrJJ(InLesson(k).DDHH(jj, kk))
                            Else
                                ss4 = fstrSS(InLesson(k).DDHH(jj, kk), k, 2)
                            End If
                            Write(FileNum, ss4)
                        Next j
                        WriteLine(FileNum, "")
                    End If
                Next m
            Next i
        Next iTemps

        ' 終了処理
        FileClose(FileNum)

        ' As in prnLsnKekaRanF, the completion message depends on GBolTextFile.
        If GBolTextFile = True Then MsgBox(printEnd, , "終了")
        Exit Sub
        '20050915 1-63-66 保存先指定のメッセージ追加
err_pr:
        ' This handler matches the one in prnLsnKekaRanF case for case, including the retry
        ' through Resume for 70, 68 and 71.
        Select Case Err.Number

            ' ファイルが存在しない場合
            Case 53
                MsgBox("指定されたファイルが見つかりません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' ファイルが使用中の場合
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' デバイス I/O
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            ' ディスクの容量不足
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            Case 70
                If MsgBox("ディスクに書き込みできません。", vbExclamation Or vbRetryCancel, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            ' ディスクの準備ができていない
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", vbExclamation Or vbRetryCancel, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            ' パスまたはファイルがない
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation Or MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()

        End Select
        ' Errors are suppressed so that closing a file number that was never opened cannot raise a
        ' second error.
        On Error Resume Next
        FileClose(FileNum)


    End Sub

End Module
