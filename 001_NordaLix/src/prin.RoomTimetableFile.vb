' Writes a room timetable to a comma-delimited text file. For each selected room it writes the
' room name, a row of day headings, up to four rows per period and a count of occupied slots.
' Rooms are taken in the order listed in WKintPrnOptRoom and are filtered by the FLG of
' gintPrnOptRoom. Cell text comes from InRoom and InRoom2 for each day and period. gintRCflg
' decides which of the four rows appear and in what order, and open errors offer a message or a
' retry while write errors close the file and are rethrown.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin
	
	'------< 2004/5/18 Add(s) >------------------
	'------------------------------------------
	
	Public Sub prnRomKekaDispF()
        Dim strFullPath As String

        'ファイル交換用教室時間割データを書き込む
        Dim i, j, iDD, iHH As Integer
        Dim k, intDCnt As Integer,
        StrLine0(), StrLine1(), StrLine2(), StrLine3() As String, StrOutputpRoom() As String

        ' An empty path from fstrGetPathName ends the routine before any file is opened, so
        ' nothing is written.
        strFullPath = fstrGetPathName(-8, "教室時間割.txt")
        If strFullPath = "" Then
            Exit Sub
        End If

        ' intLetters copies gintLetters, except that 6 becomes 99; it is not read again within
        ' this routine.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        '<<2008.12.28Modify End>>---------------------------------------------------------------
        '指定されたファイルに書き込む
        Dim WpathFileName As String = strFullPath
        ' FreeFile supplies an unused file number, which FileOpen, every Write and WriteLine call,
        ' and both FileClose calls share.
        Dim WfileNum As Integer = FreeFile()

        ' Only FileOpen is covered by ErrorHandler. Because of this, a Resume after Retry runs the
        ' open again. Errors raised by the later writes go to WriteErrorHandler, which closes the
        ' file and passes the error on.
        On Error GoTo ErrorHandler
        FileOpen(WfileNum, WpathFileName, OpenMode.Output)
        On Error GoTo WriteErrorHandler

        WriteLine(WfileNum, "＜教室の授業時間割＞")

        ' Each row array has 17 slots (indices 0 to 16); slot 0 stays blank and days fill slots 1
        ' to gintDay.
        ReDim StrLine0(16)
        ReDim StrLine1(16)
        ReDim StrLine2(16)
        ReDim StrLine3(16)

        StrOutputpRoom = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        ' WKintPrnOptRoom(0).iNum holds the count, and entries 1 to that count give room indices
        ' into gintPrnOptRoom, Room, InRoom and InRoom2. A room whose FLG is not 1 produces no
        ' output at all.
        For k = 1 To WKintPrnOptRoom(0).iNum
            i = WKintPrnOptRoom(k).iNum
            If gintPrnOptRoom(i).FLG = 1 Then
                intDCnt = 0
                WriteLine(WfileNum, " ")
                WriteLine(WfileNum, "教室名", " " & Trim(
                Room(i).strName))  '2004/05/21
                ' Day headings come from gstrCSVDATE when gintCSVDATE is 1, otherwise from
                ' gstrDay; every room overwrites the same slots 1 to gintDay.
                For iVbArrayIdx As Integer = 1 To gintDay step 1 '2004/07/14 gintRoomUse⇒gintDay
                    '----< 2008.12.28 Modify(s) >---------------------------------------
                    If gintCSVDATE = 1 Then
                        StrOutputpRoom(iVbArrayIdx) = gstrCSVDATE(iVbArrayIdx)
                    Else
                        StrOutputpRoom(iVbArrayIdx) = gstrDay(iVbArrayIdx)
                    End If
                    '----< 2008.12.28 Modify(e) >---------------------------------------
                Next
                ' Only headings 1 to 12 are written, after a blank first field that lines up with
                ' the period-label column of the rows below.
                WriteLine(WfileNum, " ", StrOutputpRoom(1), StrOutputpRoom(2),  '2004/05/31 )の後に,追加
                  StrOutputpRoom(3), StrOutputpRoom(4), StrOutputpRoom(5), StrOutputpRoom(6), StrOutputpRoom(7),
                  StrOutputpRoom(8), StrOutputpRoom(9), StrOutputpRoom(10), StrOutputpRoom(11), StrOutputpRoom(12))
                For iDD = 1 To gintHour  '----programming standard(2.3)合併と教科が重複するから時間にChange 2004/03/22
                    ' Fresh arrays for each period make an unfilled day slot blank instead of
                    ' keeping the previous period's text.
                    StrLine0 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    StrLine1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    StrLine2 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    StrLine3 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    For iVbArrayIdx As Integer = 1 To gintDay step 1 '2004/07/14 gintRoomUse⇒gintDay
                        iHH = (iVbArrayIdx - 1) * 8 + iDD  '2004/12/09
                        ' A slot counts as used when intNum(0) is at least 1; a room used in 3
                        ' periods on day 1 and 2 periods on day 2 gets a total of 5.
                        If InRoom(i).DDHH(iVbArrayIdx, iDD).intNum(0) >= 1 Then
                            intDCnt = intDCnt + 1
                        End If
                        If InRoom2(i).DDHH(iVbArrayIdx, iDD).intHOPT(1) < 29 Or 1 Then
                            ' The four builders each receive the cell from InRoom and InRoom2, the
                            ' room index i and 2, and fill one row array per day.
                            StrLine0(iVbArrayIdx) = fstrJSL(InRoom(i).DDHH(iVbArrayIdx, iDD), InRoom2(i).DDHH(iVbArrayIdx, iDD), i, 2)   '教科名     '2010.06.17 一覧修正
                            StrLine2(iVbArrayIdx) = fstrJSC(InRoom(i).DDHH(iVbArrayIdx, iDD), InRoom2(i).DDHH(iVbArrayIdx, iDD), i, 2)   '担当者名'2010.06.17 一覧修正
                            StrLine1(iVbArrayIdx) = fstrJST(InRoom(i).DDHH(iVbArrayIdx, iDD), InRoom2(i).DDHH(iVbArrayIdx, iDD), i, 2)   '諸留意事項'2010.06.17 一覧修正
                            StrLine3(iVbArrayIdx) = fstrJJSS(InRoom(i).DDHH(iVbArrayIdx, iDD), InRoom2(i).DDHH(iVbArrayIdx, iDD), i, 2)   '2010.06.17 一覧修正
                        End If
                    Next
                    ' j=1　教科 合併
                    ' j=2　留意
                    ' j=3　担任者 取消
                    ' j=4　Comment
                    For j = 1 To 4
                        ' At step j, every row whose gintRCflg entry equals j is written. For
                        ' example, with gintRCflg(1..4) = 2,1,4,3, step 1 writes StrLine1, step 2
                        ' StrLine0, step 3 StrLine2 and step 4 StrLine3. A row whose entry is
                        ' outside 1 to 4 is never written, and rows sharing an entry are written
                        ' together in the order tested here.
                        If gintRCflg(1) = j Then
                            If j = 1 Then
                                ' Write leaves the record open, so the WriteLine fields follow on
                                ' the same row. Only the row placed at step 1 carries the period
                                ' label from gstrHour; the others start with a blank field.
                                Write(WfileNum, gstrHour(iDD))
                            Else
                                Write(WfileNum, " ")
                            End If
                            WriteLine(WfileNum, StrLine0(1), StrLine0(2),
                              StrLine0(3), StrLine0(4), StrLine0(5), StrLine0(6), StrLine0(7),
                              StrLine0(8), StrLine0(9), StrLine0(10), StrLine0(11), StrLine0(12))
                        End If
                        If gintRCflg(2) = j Then
                            If j = 1 Then
                                Write(WfileNum, gstrHour(iDD))
                            Else
                                Write(WfileNum, " ")
                            End If
                            WriteLine(WfileNum, StrLine1(1), StrLine1(2),
                              StrLine1(3), StrLine1(4), StrLine1(5), StrLine1(6), StrLine1(7),
                              StrLine1(8), StrLine1(9), StrLine1(10), StrLine1(11), StrLine1(12))
                        End If

                        If gintRCflg(4) = j Then
                            If j = 1 Then
                                Write(WfileNum, gstrHour(iDD))
                            Else
                                Write(WfileNum, " ")
                            End If
                            WriteLine(WfileNum, StrLine2(1), StrLine2(2),
                              StrLine2(3), StrLine2(4), StrLine2(5), StrLine2(6), StrLine2(7),
                              StrLine2(8), StrLine2(9), StrLine2(10), StrLine2(11), StrLine2(12))
                        End If
                        If gintRCflg(3) = j Then
                            If j = 1 Then
                                Write(WfileNum, gstrHour(iDD))
                            Else
                                Write(WfileNum, " ")
                            End If
                            WriteLine(WfileNum, StrLine3(1), StrLine3(2),
                              StrLine3(3), StrLine3(4), StrLine3(5), StrLine3(6), StrLine3(7),
                              StrLine3(8), StrLine3(9), StrLine3(10), StrLine3(11), StrLine3(12))
                        End If

                    Next j

                Next

                ' The total closes the room's block, and intDCnt is reset so the next room starts
                ' from zero.
                WriteLine(WfileNum, "合計時間", intDCnt, " 時間")
                intDCnt = 0
            End If
        Next k
        ' The file is closed before the message box, and On Error GoTo 0 keeps later errors out of
        ' both handlers.
        FileClose(WfileNum) '2005.11.16
        On Error GoTo 0
        ' The completion message appears only when GBolTextFile is True.
        If GBolTextFile = True Then
            MsgBox(printEnd, MsgBoxStyle.OKOnly, "終了")
        End If
        Exit Sub
WriteErrorHandler:
        ' The exception is taken before FileClose so that the error rethrown to the caller is the
        ' one raised by the write. FileClose makes sure the file number is released first.
        Dim exWrite As Exception = Err.GetException()
        FileClose(WfileNum)
        Throw exWrite
ErrorHandler:

        ' Each case shows a message and clears Err, and control then reaches End Sub; no file is
        ' open at this point, so nothing needs closing.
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
                            ' Retry clears the error, and Resume runs FileOpen again; Cancel falls
                            ' through and the routine ends without writing.
                            If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                                Err.Clear()
                                Resume
                            End If
                            Err.Clear()
                        Case 68, 71
                            If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                                Err.Clear()
                                Resume
                            End If
                            Err.Clear()
                        Case 75, 76
                            MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                            Err.Clear()
                        ' Any error number not listed above gets a general save-failure message
                        ' and the routine ends.
                        Case Else
                            '「その他のエラーの場合」
                            MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。",
                                   MsgBoxStyle.Exclamation, "エラー")
                            Err.Clear()
        End Select
	End Sub
End Module
