' Writes an HTML page of room timetables: a link index of the listed rooms, one table per flagged
' room with days as columns and periods as rows, and a second link index at the end when the list
' is long. Rooms come from WKintPrnOptRoom, whose element 0 holds the count and whose later
' elements hold indexes into Room, InRoom, InRoom2 and gintPrnOptRoom. Each cell's text is built
' by four helpers from the matching InRoom and InRoom2 slots, and gintRPflg decides which of those
' parts appear. Open failures are reported in message boxes, while write failures close the file
' and are rethrown.
Imports System.Math


Partial Module prin


    Public Sub prnRomKekaDispH()

        Dim strHD As String
        Dim intFN As Integer
        Dim strFN As String
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim cc As Integer
        Dim WKstrJS() As String
        Dim WKstrJY() As String
        Dim WKstrST() As String
        Dim i As Integer
        Dim WKwidth As Integer
        Dim cntX As Integer

        Dim WKstrOldZoku1 As String
        Dim ZW As Integer
        Dim WKcnt As Integer

        Dim WKstrJST() As String
        Dim WKstrJSC() As String

        ' -1 =========== Update　2006/04/03  =============================
        Const arg As Integer = -16
        '-----------------------------------------------------------------

        strHD = fstrGetPathName(arg, "RoomJikan.html")
        '------------------------------------------ Update 2005.03.26 For Ver1.10
        If strHD = "" Then
            ' An empty path from the helper ends the sub before any file is opened.
            Exit Sub
        End If
        '---------------------------------------------------------------------------
        '文字数指定　大　→　全角
        intLetters = gintLetters
        ' Setting 6 is mapped to 99 before it is passed to fstrMoji for the day headings.
        If gintLetters = 6 Then
            intLetters = 99
        End If
        '---------------------------------------------------------------------------
        strFN = strHD
        ' The number from FreeFile must be released by FileClose on both the normal path and the
        ' write-error path.
        intFN = FreeFile()
        ' -1 =========== Update 2006/04/03 ===================================================
        On Error GoTo L0
        '---------------------------------------------------------------------------
        FileOpen(intFN, strFN, OpenMode.Output)
        ' From here on, write errors go to L1, which closes the file and passes the error on.
        On Error GoTo L1
        '---------------------------------------------------------------------------
        PrintLine(intFN, "<html>")
        PrintLine(intFN, "<head>")
        PrintLine(intFN, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(intFN, "</head>")
        PrintLine(intFN, "<body>")
        PrintLine(intFN, "<font size=""" & gstrHTMLSize & """>")

        PrintLine(intFN, "<A NAME=""TOP""></A>")
        Print(intFN, "<p>＜教室の授業時間割＞　" & "<A href=""" & gstrHTMLHome & """>戻る</A><br>")
        ' kk counts the links on the current line. A new paragraph starts after 10 links or when
        ' strZoku1 changes from the previous room. For example, 12 rooms sharing one strZoku1
        ' break before the 11th.
        kk = 0
        WKstrOldZoku1 = ""
        For ii = 1 To WKintPrnOptRoom(0).iNum
            jj = WKintPrnOptRoom(ii).iNum
            ' cntX counts every listed room, whatever its FLG is, and decides whether the closing
            ' index is written.
            cntX = cntX + 1
            If kk >= 10 Or WKstrOldZoku1 <> Room(jj).strZoku1 Then
                PrintLine(intFN, "<p>")
                kk = 0
            End If
            kk = kk + 1
            WKstrOldZoku1 = Room(jj).strZoku1
            Print(intFN, "<A href=""" & "#" & Trim$(Room(jj).strName) & """>" & Trim$(Room(jj).strName) & "</A>　")
        Next ii
        PrintLine(intFN, "<br>")

        ' Fifteen slots are created and only indexes 1 to gintDay are filled, so this holds up to
        ' 14 days.
        WKstrJST = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        For jj = 1 To gintDay
            If gintPrintDATE = 1 Then
                WKstrJST(jj) = gstrPrintDATE(jj)
            Else
                WKstrJST(jj) = fstrMoji(gstrDay(jj), intLetters, 1)
            End If
        Next jj
        ' Int truncates. With 6 days each column gets 15%, which with the 5% label column adds up
        ' to the table's 95%. With 7 days each gets 12%, and the columns add up to less.
        WKwidth = Int(90 / gintDay)

        ReDim WKstrJS(16), WKstrJY(16), WKstrST(16), WKstrJSC(16)
        For cc = 1 To WKintPrnOptRoom(0).iNum
            jj = WKintPrnOptRoom(cc).iNum
            ' Only rooms whose FLG is 1 get an anchored section and table. The top index still
            ' lists every room.
            If gintPrnOptRoom(jj).FLG = 1 Then
                kk = 0

                ' When room colouring is on, the room name is wrapped in a font tag whose colour
                ' comes from the room's lngColor.
                If gintRColorFlg = 1 Then
                    PrintLine(intFN, "<p><A NAME=""" & Trim$(Room(jj).strName) & """>教室：　" & "<font color=" & fstrRGBbColor(Room(jj).lngColor) & ">" & Trim$(Room(jj).strName) & "</font></A> " & "　" & "<A href=""" & "#" & "TOP" & """>" & "TOPへ" & "</A>" & "<br>")
                Else
                    PrintLine(intFN, "<p><A NAME=""" & Trim$(Room(jj).strName) & """>教室：　" & Trim$(Room(jj).strName) & "</A> " & "　" & "<A href=""" & "#" & "TOP" & """>" & "TOPへ" & "</A>" & "<br>")
                End If

                PrintLine(intFN, " ")

                PrintLine(intFN, "<table border width=" & """" & "95%" & """" & "; cellpadding = " & """" & "4" & """ > ")
                PrintLine(intFN, "<tr>")
                PrintLine(intFN, "<td width=" & """" & "5%" & """" & "> " & "</td>")
                For i = 1 To gintDay
                    PrintLine(intFN, "<td width=" & """" & Trim$(Str$(WKwidth)) & "%""" & "><font size=""" & gstrHTMLSize & """><center>" & Trim$(WKstrJST(i)) & "</center></font></td>")
                Next i

                PrintLine(intFN, "</tr>")
                For ZW = 1 To gintHour
                    ' Each period starts from fresh empty arrays, so text from the previous period
                    ' never carries into a cell left empty.
                    WKstrJS = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    WKstrJY = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    WKstrST = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    WKstrJSC = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For ii = 1 To gintDay
                        WKcnt = (ii - 1) * 8 + ZW
                        If InRoom(jj).DDHH(ii, ZW).intNum(0) >= 1 Then
                            kk = kk + 1
                        End If
                        ' All four helpers get the same pair of slots for day ii and period ZW,
                        ' the room index and mode 2.
                        WKstrJS(ii) = fstrJSLH(InRoom(jj).DDHH(ii, ZW), InRoom2(jj).DDHH(ii, ZW), jj, 2)
                        WKstrJSC(ii) = fstrJSCH(InRoom(jj).DDHH(ii, ZW), InRoom2(jj).DDHH(ii, ZW), jj, 2)
                        WKstrST(ii) = fstrJSTH(InRoom(jj).DDHH(ii, ZW), InRoom2(jj).DDHH(ii, ZW), jj, 2)
                        WKstrJY(ii) = fstrJJSSH(InRoom(jj).DDHH(ii, ZW), InRoom2(jj).DDHH(ii, ZW), jj, 2)

                    Next ii
                    PrintLine(intFN, "<tr>")
                    PrintLine(intFN, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim$(gstrHour(ZW)) & "</center></font></td>")
                    For i = 1 To gintDay
                        Print(intFN, "<td>" & "<font size=""" & gstrHTMLSize & """>")
                        ' Parts are written in the order of flags 1, 2, 4, then 3. Each is
                        ' followed by a line break except the flag-3 part, which always ends the
                        ' cell.
                        If gintRPflg(1) > 0 Then
                            Print(intFN, Trim$(WKstrJS(i)) & "<br>")
                        End If

                        If gintRPflg(2) > 0 Then
                            Print(intFN, Trim$(WKstrST(i)) & "<br>")
                        End If
                        If gintRPflg(4) > 0 Then
                            Print(intFN, Trim$(WKstrJSC(i)) & "<br>")
                        End If

                        If gintRPflg(3) > 0 Then
                            Print(intFN, Trim$(WKstrJY(i)))
                        End If
                        PrintLine(intFN, "</font></td>")
                    Next i
                    PrintLine(intFN, "</tr>")
                Next ZW
                PrintLine(intFN, "</table><p>")
                PrintLine(intFN, "<br><p>")
                kk = 0
            End If
        Next cc
        '   編集　最後にもうひとつリンクに切り出し
        If cntX > 10 Then
            kk = 0
            WKstrOldZoku1 = ""
            For cc = 1 To WKintPrnOptRoom(0).iNum
                jj = WKintPrnOptRoom(cc).iNum
                If gintPrnOptRoom(jj).FLG = 1 Then
                    If kk >= 10 Or WKstrOldZoku1 <> Room(jj).strZoku1 Then
                        PrintLine(intFN, "<p>")
                        kk = 0
                    End If
                    kk = kk + 1
                    WKstrOldZoku1 = Room(jj).strZoku1
                    Print(intFN, "<A href=""" & "#" & Trim$(Room(jj).strName) & """>" & Trim$(Room(jj).strName) & "</A>　")
                End If
            Next cc
            PrintLine(intFN, "<br>")
        End If
        PrintLine(intFN, "</font>")
        PrintLine(intFN, "</body>")
        PrintLine(intFN, "</html>")

        ' The file is closed before the message so the page is complete when the user sees it.
        FileClose(intFN)
        If GBolTextFile Then
            MsgBox(printEnd, MsgBoxStyle.OkOnly, "終了")
        End If
        Exit Sub
L1:
        ' The error is taken from Err before the file is closed and is rethrown afterwards, so the
        ' caller sees the write failure.
        Dim exWrite As Exception = Err.GetException()
        FileClose(intFN)
        Throw exWrite
' This is reached only when FileOpen fails, so no file is open here. Every branch shows a message
' and clears the error; unless Retry is chosen, the sub then ends without writing anything.
L0:
        ' These are Visual Basic runtime error numbers raised by FileOpen.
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
                ' YesNo (4) Or RetryCancel (5) gives 5, so the box shows Retry and Cancel. Retry
                ' clears the error and Resume runs FileOpen again with L0 still active. Cancel
                ' clears the error and ends the sub.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.YesNo Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()    ' Err.Clear オブジェクトをクリアします。
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.YesNo Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()    ' Err.Clear オブジェクトをクリアします。
            ' Codes 75 and 76 cover bad or missing paths.
            Case 75, 76  '  DIR の不正値
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            ' Any other code gets a general message, and the sub ends without writing.
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select

    End Sub

End Module
