' Writes a set of framed HTML pages showing the weekly timetable of each selected room. After the
' user picks a target path, the routine writes a frameset file there. It then writes a menu page
' numbered 000 and one page per flagged room, numbered from 001, in the same folder. Both the menu
' loop and the page loop walk the same ordered room list with the same flag test, so menu link N
' opens page N. Each page fills a day-by-hour table from the room's two schedule grids and the
' shared display flags.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Module prin

    Public Sub prnRomKekaDispHFr()
        Dim intFl As Integer
        Dim strPATH As String
        Dim strNAME As String
        Dim strEXT As String
        Dim strNAMEF As String
        Dim strEXTF As String
        Dim strF As Object
        Dim strFilePathF As String
        Dim maxEXT As Integer
        Dim intRecx As Integer
        Dim strHTMLNAME As String
        Dim WKintRecx As Integer
        Dim intRecy As Integer
        Dim intRecy2 As Integer
        Dim intDiv As Integer

        Dim wkI As Integer

        Dim intRoomFlg As Integer

        Dim intHourNo As Integer
        Dim intDayNo As Integer
        Dim intCellNo As Integer

        ' An empty result means no path was chosen, so nothing is written.
        strPATH = fstrGetPathName(-16, "RoomJikan.html")
        If strPATH = "" Then Exit Sub
        ' strNAME is used below as the output folder and strEXT as the bare file name.
        Call SeparatePathAndFileName(strPATH, strNAME, strEXT)

        ' Only the first and last dot-separated pieces are kept: "RoomJikan.html" gives
        ' "RoomJikan" and "html", while "a.b.html" gives "a" and "html" and drops the middle part.
        strF = Split(strEXT, ".", 100, CompareMethod.Text)

        maxEXT = UBound(strF)
        strNAMEF = strF(0)
        strEXTF = strF(maxEXT)


        intLetters = gintLetters
        ' A letter setting of 6 becomes 99, and that value is later passed to fstrMoji as the
        ' length for day names.
        If gintLetters = 6 Then
            intLetters = 99
        End If
        '週間時間割フレーム

        'INDEX
        strFilePathF = strPATH

        intFl = FreeFile()
        ' Only the FileOpen call is covered. A failed write goes to L1, which closes the file and
        ' raises the error again instead of showing a message box.
        On Error GoTo errPrnRomKekaDispHFr
        FileOpen(intFl, strFilePathF, OpenMode.Output)

        On Error GoTo L1

        PrintLine(intFl, "<html>")
        PrintLine(intFl, "<head>")
        PrintLine(intFl, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(intFl, "</head>")
        PrintLine(intFl, "</head>")

        ' The frameset splits the window into a 15% menu column and a main column. Links in the
        ' menu open in the frame named mainA.
        PrintLine(intFl, "<frameset cols=" & Chr(34) & "15%,*" & Chr(34) & " framespacing=" & Chr(34) & "1" & Chr(34) & " border=" & Chr(34) & "1" & Chr(34) & " frameborder=" & Chr(34) & "2" & Chr(34) & " > ")

        PrintLine(intFl, "  <frame name=" & Chr(34) & "menu" & Chr(34) & " target=" & Chr(34) & "mainA" & Chr(34) & " src=" & Chr(34) & strNAMEF & "000" & "." & strEXTF & Chr(34) & "scrolling=" & Chr(34) & "auto" & Chr(34) & " > ")
        ' The main frame first shows page 001, the first flagged room's page. When no room is
        ' flagged, this routine writes no such file.
        PrintLine(intFl, "  <frame name=" & Chr(34) & "mainA" & Chr(34) & " target=" & Chr(34) & "_self" & Chr(34) & " src=" & Chr(34) & strNAMEF & "001" & "." & strEXTF & Chr(34) & "scrolling=" & Chr(34) & "auto" & Chr(34) & " > ")

        PrintLine(intFl, "</frameset>")
        PrintLine(intFl, "</html>")
        FileClose(intFl)


        'Index0

        strFilePathF = strNAME & "\" & strNAMEF & "000" & "." & strEXTF
        intFl = FreeFile()
        On Error GoTo errPrnRomKekaDispHFr
        FileOpen(intFl, strFilePathF, OpenMode.Output)

        On Error GoTo L1

        PrintLine(intFl, "<html>")
        PrintLine(intFl, "<head>")
        PrintLine(intFl, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(intFl, "</head>")
        PrintLine(intFl, "<body>")

        PrintLine(intFl, "<font size=" & Chr(34) & gstrHTMLSize & Chr(34) & ">")

        PrintLine(intFl, "<p>＜教室の授業時間割＞<br></p>")

        ' The back link uses target _top, so it replaces the whole frameset and not just the menu
        ' frame.
        Print(intFl, "　" & "<A href=" & Chr(34) & gstrHTMLHome & Chr(34) & "target=" & Chr(34) & "_top" & Chr(34) & ">戻る</A><br>" & "<p>")

        intRecx = 0
        strHTMLNAME = ""
        ' WKintPrnOptRoom(0).iNum holds the list length, and entries 1 onward hold room indexes in
        ' print order.
        For WKintRecx = 1 To WKintPrnOptRoom(0).iNum

            intRoomFlg = WKintPrnOptRoom(WKintRecx).iNum
            If gintPrnOptRoom(intRoomFlg).FLG = 1 Then
                intRecx = intRecx + 1
                ' The menu numbers only flagged rooms, 1 upward in list order, as the pages do.
                PrintLine(intFl, "<A href=" & Chr(34) & strNAMEF & Right("000" & Trim(intRecx), 3) & "." & strEXTF & Chr(34) & " target=" & Chr(34) & "mainA" & Chr(34) & ">" & Trim(Room(intRoomFlg).strName) & "</A><br>")
            End If
        Next WKintRecx
        PrintLine(intFl, "<br>")
        Print(intFl, "　" & "<A href=" & Chr(34) & gstrHTMLHome & Chr(34) & "target=" & Chr(34) & "_top" & Chr(34) & ">戻る</A><br>" & "<p>")

        PrintLine(intFl, "</font>")

        PrintLine(intFl, "</body>")
        PrintLine(intFl, "</html>")

        FileClose(intFl)


        'Index1

        intRecx = 0
        strHTMLNAME = ""

        Dim strDayExcel() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ' Day headers come from the print dates when gintPrintDATE is 1, and otherwise from the
        ' day names cut by fstrMoji to intLetters. The array has slots 0 to 14, and slot 0 stays
        ' unused.
        For wkI = 1 To gintDay
            If gintPrintDATE = 1 Then
                strDayExcel(wkI) = gstrPrintDATE(wkI)
            Else
                strDayExcel(wkI) = fstrMoji(gstrDay(wkI), intLetters, 1)
            End If
        Next wkI

        ' The days share 90% of the table width beside the 5% hour column. For example, 5 days
        ' give 18% each, and 7 days give Int(12.857), which is 12%.
        intDiv = Int(90 / gintDay)

        Dim strJSLH(16) As String '1授業時間に該当するデータ
        Dim strJJSSH(16) As String '1授業時間に該当するコースデータ
        Dim strJSTH(16) As String '1授業時間に該当する科目データ
        Dim strJSCH(16) As String '1授業時間に該当するコマデータ


        For WKintRecx = 1 To WKintPrnOptRoom(0).iNum

            intRoomFlg = WKintPrnOptRoom(WKintRecx).iNum

            ' Skipping with the same FLG test as the menu loop keeps intRecx, and so the page
            ' number, in step with the menu's numbering.
            If gintPrnOptRoom(intRoomFlg).FLG <> 1 Then GoTo nextWKintRecx

            intRecx = intRecx + 1

            ' The number is padded to three digits: 7 becomes "0007" and then "007", which matches
            ' the menu href.
            strFilePathF = strNAME & "\" & strNAMEF & Right("000" & Trim(intRecx), 3) & "." & strEXTF

            intFl = FreeFile()
            On Error GoTo errPrnRomKekaDispHFr
            FileOpen(intFl, strFilePathF, OpenMode.Output)

            On Error GoTo L1

            PrintLine(intFl, "<html>")
            PrintLine(intFl, "<head>")
            PrintLine(intFl, "<Title>＜教室の授業時間割＞</Title>")
            PrintLine(intFl, "</head>")
            PrintLine(intFl, "<body>")

            PrintLine(intFl, "<font size=" & Chr(34) & gstrHTMLSize & Chr(34) & ">")

            '開始の際の割り当てデータ数確認用
            intRecy = 0

            ' When gintRColorFlg is 1, the room name is wrapped in a font tag coloured from the
            ' room's lngColor.
            If gintRColorFlg = 1 Then
                PrintLine(intFl, "<p>教室：" & "　" & "<font color=" & fstrRGBbColor(Room(intRoomFlg).lngColor) & ">" & Trim(Room(intRoomFlg).strName) & "</font><br>")
            Else
                PrintLine(intFl, "<p>教室：" & "　" & Trim(Room(intRoomFlg).strName) & "<br>")
            End If

            PrintLine(intFl, " ")

            PrintLine(intFl, "<table " & "border " & "width=" & Chr(34) & "95%" & Chr(34) & "; cellpadding = " & Chr(34) & "4" & Chr(34) & " > ")

            PrintLine(intFl, "<tr>")
            PrintLine(intFl, "<td" & " width=" & Chr(34) & "5%" & Chr(34) & "> " & "</td>")
            For intRecy2 = 1 To gintDay
                PrintLine(intFl, "<td" & " width=" & Chr(34) & Trim(Str(intDiv)) & "%" & Chr(34) & "><font size=" & Chr(34) & gstrHTMLSize & Chr(34) & "><center>" & Trim(strDayExcel(intRecy2)) & "</center></font></td>")
            Next intRecy2
            PrintLine(intFl, "</tr>")

            For intHourNo = 1 To gintHour
                ' The four per-day text arrays are rebuilt for every hour, so a cell never shows
                ' text left over from the previous row.
                strJSLH = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                strJJSSH = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                strJSTH = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                strJSCH = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                For intDayNo = 1 To gintDay
                    intCellNo = ((intDayNo - 1) * 8) + intHourNo

                    If InRoom(intRoomFlg).DDHH(intDayNo, intHourNo).intNum(0) >= 1 Then

                        intRecy = intRecy + 1
                    End If

                    ' Each cell's four texts are built from the same day and hour slot in both
                    ' InRoom and InRoom2 for this room, with mode 2 passed to every builder.
                    strJSLH(intDayNo) = fstrJSLH(InRoom(intRoomFlg).DDHH(intDayNo, intHourNo), InRoom2(intRoomFlg).DDHH(intDayNo, intHourNo), intRoomFlg, 2)
                    strJSCH(intDayNo) = fstrJSCH(InRoom(intRoomFlg).DDHH(intDayNo, intHourNo), InRoom2(intRoomFlg).DDHH(intDayNo, intHourNo), intRoomFlg, 2)
                    strJSTH(intDayNo) = fstrJSTH(InRoom(intRoomFlg).DDHH(intDayNo, intHourNo), InRoom2(intRoomFlg).DDHH(intDayNo, intHourNo), intRoomFlg, 2)
                    strJJSSH(intDayNo) = fstrJJSSH(InRoom(intRoomFlg).DDHH(intDayNo, intHourNo), InRoom2(intRoomFlg).DDHH(intDayNo, intHourNo), intRoomFlg, 2)

                Next intDayNo

                PrintLine(intFl, "<tr>")
                PrintLine(intFl, "<td>" & "<font size=" & Chr(34) & gstrHTMLSize & Chr(34) & "><center>" & Trim(gstrHour(intHourNo)) & "</center></font></td>")
                ' Each display flag that is set adds one text in a fixed order. The first three
                ' texts end in a line break and the last does not.
                For intRecy2 = 1 To gintDay
                    Print(intFl, "<td>" & "<font size=" & Chr(34) & gstrHTMLSize & Chr(34) & ">")
                    '授業
                    If gintRPflg(1) > 0 Then Print(intFl, Trim(strJSLH(intRecy2)) & "<br>")
                    '学生
                    If gintRPflg(2) > 0 Then Print(intFl, Trim(strJSTH(intRecy2)) & "<br>")
                    '先生
                    If gintRPflg(4) > 0 Then Print(intFl, Trim(strJSCH(intRecy2)) & "<br>")
                    'コメント
                    If gintRPflg(3) > 0 Then Print(intFl, Trim(strJJSSH(intRecy2)))
                    PrintLine(intFl, "</font>" & "</td>")
                Next intRecy2
                PrintLine(intFl, "</tr>")
            Next intHourNo

            PrintLine(intFl, "</table>" & "<p>")

            PrintLine(intFl, "<br>" & "<p>")

            intRecy = 0

            PrintLine(intFl, "</font>")
            PrintLine(intFl, "</body>")
            PrintLine(intFl, "</html>")

            FileClose(intFl)

' Unflagged rooms jump here, so no file is opened or closed for them.
nextWKintRecx:
        Next WKintRecx
        ' The completion message appears only when GBolTextFile is True.
        If GBolTextFile = True Then
            MsgBox(printEnd, MsgBoxStyle.OkOnly, "終了")
        End If
' Exit Sub keeps the normal path from falling into the handlers below.
Exit Sub
L1:
        ' The exception is taken before the file is closed and then rethrown, so the caller sees
        ' the write failure after the handle has been released.
        Dim exWrite As Exception = Err.GetException()
        FileClose(intFl)
        Throw exWrite

errPrnRomKekaDispHFr:
        With Err()
            ' Each known error number shows its own message and clears Err, and control then
            ' leaves the routine. No later file is written, and files already written stay in
            ' place.
            Select Case .Number
                Case 53
                    MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
                Case 55
                    MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
                Case 57
                    MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
                Case 61
                    MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
                Case 70
                    ' Retry clears Err, and Resume re-runs the FileOpen that failed with the same
                    ' path. Cancel ends the run like the other cases.
                    If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                        Call .Clear()
                        Resume
                    Else
                        Call .Clear()
                    End If
                Case 68, 71
                    ' Errors 68 and 71 offer the same Retry or Cancel choice as error 70.
                    If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                        Call .Clear()
                        Resume
                    Else
                        Call .Clear()
                    End If
                Case 75, 76
                    MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
                Case Else
                    MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                    Call .Clear()
            End Select
        End With
    End Sub
End Module
