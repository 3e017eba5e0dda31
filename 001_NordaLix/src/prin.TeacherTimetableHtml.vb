' Writes an HTML page of timetables for the teachers selected in WKintPrnOptTeach, where entry 0
' holds the count and entries 1 to n hold indexes into 定義.Teach. The page starts with a row of
' links to each teacher's anchor. Then each teacher gets a heading anchor and a days-by-hours
' table whose cells come from four formatting functions, shown or hidden by the gintTPflg
' switches. When more than ten teachers are listed, the link row is repeated at the bottom. A
' failure to open the file is reported in a message box, and some codes offer a retry; a failure
' while writing closes the file and is passed to the caller.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports Microsoft




Partial Module prin

    Public Sub prnTeaKekaDispH()
        Dim strFileName As String
        Dim kfn As Integer
        Dim cnt As Integer
        Dim s As Integer
        Dim TeaNumH As Integer
        Dim Retu As Integer
        Dim i As Integer
        Dim j, jj As Integer
        Dim ii As Integer
        Dim kk As Integer
        Dim pn As Integer
        Dim Sind() As String
        Dim SjiD() As String
        Dim SjiN() As String
        Dim kkukasyu() As String
        Dim strPrnDate() As String
        Dim k As Integer
        Dim t As Integer
        Dim strFilePath As String

        ' With a count of zero the sub returns before any path is asked for or any file is
        ' created.
        If WKintPrnOptTeach(0).iNum = 0 Then Exit Sub
        ' An empty path ends the sub without writing anything.
        strFilePath = MainAndSub.fstrGetPathName(-16, "TeachJikan.html")

        If strFilePath = "" Then
            Exit Sub
        End If
        ' intLetters is the length passed to fstrMoji for the day labels; a setting of 6 is
        ' replaced by 99.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        strFileName = strFilePath

        '文字色変更による印刷２３年１０月１９日より
        kfn = FreeFile()
        ' Only the FileOpen call is routed to SAVE_ERROR. Errors while writing later lines go to L1,
        ' which closes the file and passes them on. A Retry in the handler resumes at this open.
        On Error GoTo SAVE_ERROR
        FileOpen(kfn, strFileName, OpenMode.Output)
        On Error GoTo L1

        PrintLine(kfn, "<html>")
        PrintLine(kfn, "<head>")
        PrintLine(kfn, "<Title>＜先生の授業時間割＞</Title>")
        PrintLine(kfn, "</head>")
        PrintLine(kfn, "<body>")
        PrintLine(kfn, "<font size=" & Chr(34) & 定義.gstrHTMLSize & Chr(34) & ">")
        PrintLine(kfn, "<A NAME=" & Chr(34) & "TOP" & Chr(34) & "></A>")
        Print(kfn, "<p>＜先生の授業時間割＞　" & "<A href=" & Chr(34) & 定義.gstrHTMLHome & Chr(34) & ">戻る</A>" & "<br>")

        ' s counts the links on the current line, and a <p> is written before every eleventh one,
        ' so 23 teachers give groups of 10, 10 and 3.
        s = 0

        TeaNumH = WKintPrnOptTeach(0).iNum
        For cnt = 1 To TeaNumH
            Retu = WKintPrnOptTeach(cnt).iNum
            ' t ends up equal to the number of teachers and later decides whether the bottom link
            ' row is written.
            t = t + 1
            If s >= 10 Then
                PrintLine(kfn, "<p>")
                s = 0
            End If
            s = s + 1
            Print(kfn, "<A href=" & Chr(34) & "#" & VB.Trim(定義.Teach(Retu).strName) & Chr(34) & ">" & VB.Trim(定義.Teach(Retu).strName) & "</A>" & "　")
        Next cnt
        PrintLine(kfn, "<br>")
        ' Holds the day labels in slots 1 to 14; slot 0 is not used.
        strPrnDate = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        For i = 1 To 定義.gintDay
            ' When gintPrintDATE is 1 the labels come from gstrPrintDATE; otherwise the day names
            ' are passed through fstrMoji with intLetters.
            If gintPrintDATE = 1 Then
                strPrnDate(i) = gstrPrintDATE(i)
            Else
                strPrnDate(i) = fstrMoji(定義.gstrDay(i), intLetters, 1)
            End If
        Next i
        ' Splits 90 percent of the table width evenly among the day columns, and Int drops the
        ' fraction. For example, 6 days give 15% each and 7 days give 12%; the hour column takes a
        ' further 5%.
        pn = Int(90 / 定義.gintDay)
        ReDim Sind(16)
        ReDim SjiN(16)
        ReDim SjiD(16)
        ReDim kkukasyu(16)

        For cnt = 1 To WKintPrnOptTeach(0).iNum
            Retu = WKintPrnOptTeach(cnt).iNum
            j = 0
            If 定義.gintTColorFlg = 1 Then
                PrintLine(kfn, "<p>" & "<A NAME=" & Chr(34) & VB.Trim(定義.Teach(Retu).strName) & Chr(34) & ">" & "先生：" & "　" & "<font color=" & fstrRGBbColor(定義.Teach(Retu).lngColor) & ">" & VB.Trim(定義.Teach(Retu).strName) & "</font></A>" & " 　" & "<A href=" & Chr(34) & "#" & "TOP" & Chr(34) & ">TOPへ</A>" & "<br>")
            Else
                PrintLine(kfn, "<p>" & "<A NAME=" & Chr(34) & VB.Trim(定義.Teach(Retu).strName) & Chr(34) & ">" & "先生：" & "　" & VB.Trim(定義.Teach(Retu).strName) & "</A>" & " 　" & "<A href=" & Chr(34) & "#" & "TOP" & Chr(34) & ">TOPへ</A>" & "<br>")
            End If
            PrintLine(kfn, " ")

            ' The header row has an empty corner cell above the hour labels, followed by one
            ' centred label for each day.
            PrintLine(kfn, "<table border width=" & Chr(34) & "95%" & Chr(34) & ";" & " cellpadding = " & Chr(34) & "4" & Chr(34) & " >" & " ")
            PrintLine(kfn, "<tr>")
            PrintLine(kfn, "<td width=" & Chr(34) & "5%" & Chr(34) & ">" & " </td>")
            For jj = 1 To 定義.gintDay
                PrintLine(kfn, "<td width=" & Chr(34) & VB.Trim(Str(pn)) & "%" & Chr(34) & "><font size=" & Chr(34) & 定義.gstrHTMLSize & Chr(34) & "><center>" & VB.Trim(strPrnDate(jj)) & "</center></font></td>")
            Next jj
            PrintLine(kfn, "</tr>")

            For ii = 1 To 定義.gintHour
                ' The four arrays are rebuilt empty for each hour, so a day that no function fills
                ' prints as an empty string. Days 1 to 16 fit.
                sind = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                SjiN = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                SjiD = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                kkukasyu = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                For k = 1 To 定義.gintDay
                    kk = (k - 1) * 8 + ii
                    If 定義.InTeach(Retu).DDHH(k, ii).intNum(0) >= 1 Then
                        j = j + 1
                    End If
                    ' Each formatter gets the teacher's slot from both InTeach and InTeach2 for
                    ' this day and hour, plus the teacher index and the constant 4. The four
                    ' results are kept by day until the row is written.
                    sind(k) = fstrJSLH(定義.InTeach(Retu).DDHH(k, ii), 定義.InTeach2(Retu).DDHH(k, ii), Retu, 4)
                    kkukasyu(k) = fstrJSCH(定義.InTeach(Retu).DDHH(k, ii), 定義.InTeach2(Retu).DDHH(k, ii), Retu, 4)
                    SjiD(k) = fstrJSRH(定義.InTeach(Retu).DDHH(k, ii), 定義.InTeach2(Retu).DDHH(k, ii), Retu, 4)
                    SjiN(k) = fstrJJSSH(定義.InTeach(Retu).DDHH(k, ii), 定義.InTeach2(Retu).DDHH(k, ii), Retu, 4)
                Next
                PrintLine(kfn, "<tr>")
                PrintLine(kfn, "<td><font size=" & Chr(34) & 定義.gstrHTMLSize & Chr(34) & "><center>" & VB.Trim(定義.gstrHour(ii)) & "</center></font></td>")
                For jj = 1 To 定義.gintDay
                    Print(kfn, "<td><font size=" & Chr(34) & 定義.gstrHTMLSize & Chr(34) & ">")

                    ' The cell parts are written in the order of switches 1, 2, 4 and 3. Each of
                    ' the first three parts ends with <br>, and the part for switch 3 is written
                    ' last with no break.
                    If gintTPflg(1) > 0 Then
                        Print(kfn, VB.Trim(sind(jj)) & "<br>")
                    End If

                    If gintTPflg(2) > 0 Then
                        Print(kfn, VB.Trim(kkukasyu(jj)) & "<br>")
                    End If

                    If gintTPflg(4) > 0 Then
                        Print(kfn, VB.Trim(SjiD(jj)) & "<br>")
                    End If

                    If gintTPflg(3) > 0 Then
                        Print(kfn, VB.Trim(SjiN(jj)))
                    End If

                    PrintLine(kfn, "</font></td>")
                Next jj
                PrintLine(kfn, "</tr>")
            Next ii
            PrintLine(kfn, "</table><p>")
            PrintLine(kfn, "<br><p>")
            j = 0
        Next cnt
        ' The bottom link row is written only when there are more than ten teachers, and it is
        ' grouped in tens the same way as the top row.
        If t > 10 Then
            s = 0
            For cnt = 1 To WKintPrnOptTeach(0).iNum
                Retu = WKintPrnOptTeach(cnt).iNum
                If s >= 10 Then
                    PrintLine(kfn, "<p>")
                    s = 0
                End If
                s = s + 1

                Print(kfn, "<A href=" & Chr(34) & "#" & VB.Trim(定義.Teach(Retu).strName) & Chr(34) & ">" & VB.Trim(定義.Teach(Retu).strName) & "</A>" & "　")
            Next cnt
            PrintLine(kfn, "<br>")
        End If

        PrintLine(kfn, "</font>")

        PrintLine(kfn, "</body>")
        PrintLine(kfn, "</html>")
        FileClose(kfn)
        ' The completion message appears only when GBolTextFile is True; the file is written
        ' either way.
        If GBolTextFile = True Then
            MsgBox(printEnd, MsgBoxStyle.OkOnly, "終了")
        End If
        ' Stops the normal path from running on into the error handlers below.
        Exit Sub
L1:
        ' The exception is taken before FileClose runs, so the caller receives the original write
        ' error after the file is closed.
        Dim exWrite As Exception = Err.GetException()
        FileClose(kfn)
        Throw exWrite

SAVE_ERROR:
        ' This handler is reached only by a failed FileOpen. Codes 70, 68 and 71 offer Retry,
        ' which runs the open again; every other code shows a message and ends the sub with no
        ' file written.
        Select Case Err.Number
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                ' Choosing Cancel clears the error and leaves the sub without writing the file.
                Err.Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select
    End Sub


End Module
