' Writes the class timetable out in two forms: a comma-separated text file and an HTML page. Both
' routines get a target path from fstrGetPathName and stop if it is empty. They then walk the
' class indexes listed in WKintPrnOptClass, where entry 0 holds the count, and for each class
' flagged in gintPrnOptClass they emit a day-by-hour grid built from the InClass and InClass2
' cells. They share one error pattern: a failing FileOpen is reported by message box with an
' optional retry, while any later write failure closes the file and is rethrown to the caller.
Option Strict Off
Option Explicit On

Partial Module prin
    '************* 画面プリントの修正（準備）
    '2012/10/25
    Public Sub prnClsKekaDispF()
        ' Text export: for each flagged class, writes a name line, a day header line, then up to
        ' four lines per hour (one per cell part, ordered by gintCCflg), and finally the count of
        ' filled slots.
        Dim i As String
        Dim intFile As Int32
        Dim strENT As String
        Dim i2的中回数のカウント用 As Int32
        Dim shudou As Int32

        Dim k As Int32
        Dim j As Int32
        Dim j2 As Int32
        Dim z As Int32
        Dim strstripdDI(16) As String
        Dim strstripdHH(16) As String
        Dim strstripdST(16) As String
        Dim strstripdRO(16) As String

        ' Slot 0 is never printed; the header prints slots 1 to 12, so any day past gintDay prints
        ' as an empty column because its slot keeps its initial empty value.
        Dim stryobi2() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}     '12/06/11

        Dim gomi As Int32

        ' An empty path ends the export before any file is opened, so nothing is written and no
        ' message is shown.
        i = fstrGetPathName(-8, "クラス時間割.txt")
        If i = "" Then Exit Sub

        'UPDATE 2010/02/19s
        intLetters = gintLetters
        ' A letter setting of 6 becomes 99; the HTML routine applies the same mapping before
        ' passing intLetters to fstrMoji.
        If intLetters = 6 Then
            intLetters = 99
        End If
        'UPDATE 2010/02/19e

        strENT = i       '1行目：CSV DATA OF TEXT
        intFile = FreeFile()
        ' Only FileOpen runs under PrintErr; once the file is open, the handler switches to L1 so
        ' write errors close the file instead of being retried.
        On Error GoTo PrintErr
        Call FileOpen(intFile, strENT, OpenMode.Output)
        On Error GoTo L1
        ' WriteLine quotes each string argument, separates arguments with commas and ends the
        ' line, whereas Write emits one field and a comma without ending it, so an hour label and
        ' its row share one CSV line.
        Call WriteLine(intFile, "＜クラスの授業時間割＞")                               'UPDATE 2010/04/07
        ' Clears every slot, 0 to 16, once, so columns past gintDay stay empty for all classes;
        ' the per-hour clear only touches 1 to gintDay.
        For i2的中回数のカウント用 = 0 To 16
            strstripdDI(i2的中回数のカウント用) = ""
            strstripdHH(i2的中回数のカウント用) = ""
            strstripdST(i2的中回数のカウント用) = ""
            strstripdRO(i2的中回数のカウント用) = ""
        Next

        '---------------------------------------------------
        '12/04/25係に改造時のワーク作成
        '---------------------------------------------------
        Dim FirstOne As Int32

        ' Entry 0 holds how many classes are listed; entries 1 to k each hold a class index used
        ' for Class_Renamed, InClass, InClass2 and gintPrnOptClass alike.
        If WKintPrnOptClass(0).iNum > 0 Then
            k = WKintPrnOptClass(0).iNum
            ' The For bound is evaluated once on entry, so reusing k as the day counter inside the
            ' loop does not change how many classes are visited.
            For FirstOne = 1 To k
                j = WKintPrnOptClass(FirstOne).iNum
                If gintPrnOptClass(j).FLG = 1 Then
                    ' gomi counts this class's filled slots over all days and hours and is written
                    ' as the total after the grid.
                    gomi = 0
                    'UPDATE 2010/02/14s
                    Call WriteLine(intFile, " ")
                    'UPDATE 2010/02/14e
                    Call WriteLine(intFile, "クラス名 ", sPH & Trim(Class_Renamed(j).strName))   'UPDATE 2010/04/07
                    ' The day header uses the CSV date labels when gintCSVDATE is 1 and the day
                    ' names otherwise.
                    For z = 1 To gintDay
                        If gintCSVDATE = 1 Then    'UPDATE 2012/06/18 
                            stryobi2(z) = gstrCSVDATE(z)    'UPDATE 2012/11/18 
                        Else
                            stryobi2(z) = gstrDay(z)
                        End If
                    Next
                    '表題印刷
                    Call WriteLine(intFile, " ", stryobi2(1), stryobi2(2), stryobi2(3), stryobi2(4), stryobi2(5), stryobi2(6), stryobi2(7), stryobi2(8), stryobi2(9), stryobi2(10), stryobi2(11), stryobi2(12))
                    '---------------------------------------------------
                    For j2 = 1 To gintHour
                        For z = 1 To gintDay
                            strstripdDI(z) = ""
                            strstripdHH(z) = ""
                            strstripdST(z) = ""
                            strstripdRO(z) = ""
                        Next
                        For k = 1 To gintDay
                            shudou = (k - 1) * 8 + j2
                            ' A slot counts toward the total when its intNum(0) is at least 1; for
                            ' example, 27 filled slots in a 5-day, 6-hour grid give the line
                            ' "合計時間",27," 時間".
                            If InClass(j).DDHH(k, j2).intNum(0) >= 1 Then
                                gomi = gomi + 1
                            End If
                            ' The value of intHOPT(1) in the InClass2 cell selects the formatter
                            ' set: below 29 the fstrJ* functions take the InClass cell alone;
                            ' otherwise the fstrS* functions also get the class index and 1.
                            If InClass2(j).DDHH(k, j2).intHOPT(1) < 29 Then
                                strstripdDI(k) = fstrJL(InClass(j).DDHH(k, j2))
                                strstripdHH(k) = fstrJT(InClass(j).DDHH(k, j2))
                                strstripdST(k) = fstrJR(InClass(j).DDHH(k, j2))
                                strstripdRO(k) = fstrJJ(InClass(j).DDHH(k, j2))
                            Else
                                strstripdDI(k) = fstrSL(InClass(j).DDHH(k, j2), j, 1)
                                strstripdHH(k) = fstrST(InClass(j).DDHH(k, j2), j, 1)
                                strstripdST(k) = fstrSR(InClass(j).DDHH(k, j2), j, 1)
                                strstripdRO(k) = fstrSS(InClass(j).DDHH(k, j2), j, 1)
                            End If
                        Next

                        ' Each gintCCflg entry gives the output position (1 to 4) of one part:
                        ' entry 1 for DI, 2 for HH, 4 for ST and 3 for RO. Only the part at
                        ' position 1 is prefixed with the hour label. For example, with flags
                        ' 2,1,4,3 the HH line comes first with the label, then DI, RO and ST. A
                        ' flag outside 1 to 4 omits that part, and two parts with the same flag
                        ' both print in code order.
                        For z = 1 To 4
                            If gintCCflg(1) = z Then
                                If z = 1 Then
                                    Call Write(intFile, gstrHour(j2))
                                Else
                                    Call Write(intFile, " ")
                                End If
                                Call WriteLine(intFile, strstripdDI(1), strstripdDI(2), strstripdDI(3), strstripdDI(4), strstripdDI(5), _
                                        strstripdDI(6), strstripdDI(7), strstripdDI(8), strstripdDI(9), strstripdDI(10), strstripdDI(11), strstripdDI(12))
                            End If
                            If gintCCflg(2) = z Then
                                If z = 1 Then
                                    Call Write(intFile, gstrHour(j2))
                                Else
                                    Call Write(intFile, " ")
                                End If
                                Call WriteLine(intFile, strstripdHH(1), strstripdHH(2), strstripdHH(3), strstripdHH(4), strstripdHH(5), _
                                        strstripdHH(6), strstripdHH(7), strstripdHH(8), strstripdHH(9), strstripdHH(10), strstripdHH(11), strstripdHH(12))
                            End If
                            '受持

                            If gintCCflg(4) = z Then
                                If z = 1 Then
                                    Call Write(intFile, gstrHour(j2))
                                Else
                                    Call Write(intFile, " ")
                                End If
                                Call WriteLine(intFile, strstripdST(1), strstripdST(2), strstripdST(3), strstripdST(4), strstripdST(5), _
                                        strstripdST(6), strstripdST(7), strstripdST(8), strstripdST(9), strstripdST(10), strstripdST(11), strstripdST(12))
                            End If
                            '室
                            If gintCCflg(3) = z Then
                                If z = 1 Then
                                    Call Write(intFile, gstrHour(j2))
                                Else
                                    Call Write(intFile, " ")
                                End If
                                Call WriteLine(intFile, strstripdRO(1), strstripdRO(2), strstripdRO(3), strstripdRO(4), strstripdRO(5), _
                                        strstripdRO(6), strstripdRO(7), strstripdRO(8), strstripdRO(9), strstripdRO(10), strstripdRO(11), strstripdRO(12))
                            End If

                        Next
                    Next
                    ' The total line closes each class block; gomi is then reset so the next class
                    ' counts from zero.
                    Call WriteLine(intFile, "合計時間", gomi, " 時間")
                    gomi = 0
                End If
            Next
        End If
        ' Only the success path reaches this close; failures after opening close the file in L1.
        Call FileClose(intFile)
        If GBolTextFile Then
            Call MsgBox(printEnd, MsgBoxStyle.ApplicationModal, "終了")
        End If
        Exit Sub
' A write error after opening lands here; the exception is captured before FileClose so closing
' cannot overwrite it, then it is rethrown to the caller.
L1:
        Dim exWrite As Exception = Err.GetException()
        FileClose(intFile)
        Throw exWrite

' Every case ends the routine with no content written. Only codes 70, 68 and 71 offer Retry, where
' Resume re-runs the FileOpen that failed; Cancel falls through to the end.
PrintErr:
        '------------------------- ERR -----------------------------
        Select Case Err().Number
            Case 53
                Call MsgBox("指定されたファイルが見つかりません。", 48, "エラー")
                Call Err().Clear()
            Case 55
                Call MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Call Err().Clear()
            Case 57
                Call MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Call Err().Clear()
            Case 61
                Call MsgBox("ディスクの空き容量が不足しています。", 48, "エラー")
                Call Err().Clear()
            Case 70
                If MsgBox("ディスクに書き込みできません。", 48 + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Call Err().Clear()
                    Resume
                End If
                Call Err().Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", 48 + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Call Err().Clear()
                    Resume
                End If
                Call Err().Clear()
            Case 75, 76
                Call MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", 48, "エラー")
                Call Err().Clear()
            Case Else
                Call MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", 48, "エラー")
                Call Err().Clear()
        End Select
    End Sub

    '2012/09/25　新規作成　クラス授業時間割（HTML）
    Public Sub prnClsKekaDispH()
        ' HTML export: writes a page with a top link index, one anchored table per flagged class,
        ' and a repeated link index at the bottom when more than ten classes are listed.
        Dim i As String
        Dim intFile As Int32
        Dim strENT As String
        Dim shudou As Int32

        Dim k As Int32
        Dim j As Int32
        Dim j2 As Int32
        Dim z As Int32
        Dim strstripd1(14) As String

        Dim gomi As Int32

        Dim iMoji As Int32
        Dim smei As Int32       '2012/10/01

        '---------------------------------------------------
        '12/09/25係に改造時のワーク作成
        '---------------------------------------------------
        Dim FirstOne As Int32

        ' As with the text export, an empty path ends the routine before anything is opened.
        i = fstrGetPathName(-16, "ClassJikan.html")
        If i = "" Then Exit Sub

        'UPDATE 2010/02/19s
        intLetters = gintLetters
        If intLetters = 6 Then
            intLetters = 99
        End If
        'UPDATE 2010/02/19e

        strENT = i
        intFile = FreeFile()
        ' As in the text export, only FileOpen goes to PrintErr, and Retry re-runs FileOpen.
        On Error GoTo PrintErr
        Call FileOpen(intFile, strENT, OpenMode.Output)
        On Error GoTo L1
        '表題の印字
        Call PrintLine(intFile, "<html>")
        Call PrintLine(intFile, "<head>")
        Call PrintLine(intFile, "<Title>＜クラスの授業時間割＞</Title>")                  '2012/10/01
        Call PrintLine(intFile, "</head>")
        Call PrintLine(intFile, "<body>")
        ' The font size set here wraps the whole body and is closed just before </body>.
        Call PrintLine(intFile, "<font size=""" & gstrHTMLSize & """>")  'ADD 2007/06/02
        ' This anchor is the target of each class heading's "TOPへ" link.
        Call PrintLine(intFile, "<A NAME=""TOP""></A>")
        Call Print(intFile, "<p>＜クラスの授業時間割＞　<A href=""" & gstrHTMLHome & """>戻る</A><br>")   '2012/10/01
        '---------------------------------------------------
        'クラス名とリンクの印字
        '---------------------------------------------------
        Dim 改行判定 As String
        Dim 係数 As Int32
        Dim 改行数 As Int32

        係数 = 0
        改行判定 = ""
        ' The top index lists every class in WKintPrnOptClass without checking gintPrnOptClass
        ' FLG, so a link can point to a class that gets no table. 改行数 counts these entries for the
        ' bottom-index test.
        If WKintPrnOptClass(0).iNum > 0 Then
            k = WKintPrnOptClass(0).iNum
            For FirstOne = 1 To k
                j = WKintPrnOptClass(FirstOne).iNum

                改行数 = 改行数 + 1

                ' A new paragraph starts after 10 links or when strZoku1 differs from the previous
                ' class's. For example, 12 classes sharing one strZoku1 give links 1–10, then a
                ' paragraph break, then 11–12.
                If 係数 >= 10 Or 改行判定 <> Class_Renamed(j).strZoku1 Then
                    Call PrintLine(intFile, "<p>")
                    係数 = 0
                End If
                係数 = 係数 + 1
                改行判定 = Class_Renamed(j).strZoku1
                ' Names are trimmed here and in the class headings, so each href matches its NAME
                ' anchor exactly.
                Call Print(intFile, "<A href=""#" & Trim(Class_Renamed(j).strName) & """>" & Trim(Class_Renamed(j).strName) & "</A>　")
            Next
        End If
        Call PrintLine(intFile, "<br>")
        '---------------------------------------------------
        For z = 0 To 14
            strstripd1(z) = ""      '添字が０の場合は、文字数だけで判断するので表題は印字すること　12/07/10
        Next
        '表題印刷用
        For z = 1 To 定義.gintDay
            ' Day headers use gstrPrintDATE when gintPrintDATE is 1; otherwise day names are
            ' shaped by fstrMoji using intLetters.
            If gintPrintDATE = 1 Then
                strstripd1(z) = gstrPrintDATE(z)
            Else
                strstripd1(z) = fstrMoji(定義.gstrDay(z), intLetters, 1)
            End If
        Next
        ' The day columns share 90% of the width. For example, 6 days give Int(90/6)=15%, so 6×15
        ' plus the 5% hour column is 95%; with 7 days, Int(12.857)=12%, for 89% in total.
        iMoji = Int(90 / 定義.gintDay)      'UPDATE 2012/03/06
        '---------------------------------------------------
        'タイトル用
        '---------------------------------------------------
        Dim BBK(16) As String
        Dim BBT(16) As String
        Dim BBS(16) As String
        Dim BBJJ(16) As String

        If WKintPrnOptClass(0).iNum > 0 Then
            k = WKintPrnOptClass(0).iNum
            '---------------------------------------------------
            'タイトル名と表の印字
            '---------------------------------------------------
            For FirstOne = 1 To k
                j = WKintPrnOptClass(FirstOne).iNum
                ' Only classes whose FLG is 1 get a table; the same check filters the bottom
                ' index.
                If gintPrnOptClass(j).FLG = 1 Then
                    gomi = 0    'UPDATE 2012/03/06
                    ' When gintCColorFlg is 1, the class name is coloured with fstrRGBbColor of
                    ' its lngColor. That branch uses Print, so its line is ended by the PrintLine
                    ' that follows, while the other branch ends its own line.
                    If 定義.gintCColorFlg = 1 Then
                        Call Print(intFile, "<p><A NAME=""" & Trim(Class_Renamed(j).strName) & """>クラス：　<font color=" & fstrRGBbColor(定義.Class_Renamed(j).lngColor) & ">" & Trim(Class_Renamed(j).strName) & "</font></A> 　<A href=""#TOP"">TOPへ</A><br>　")
                    Else
                        'UPDATE 2010/02/14s
                        Call PrintLine(intFile, "<p><A NAME=""" & Trim(Class_Renamed(j).strName) & """>クラス：　" & Trim(Class_Renamed(j).strName) & "</A> 　<A href=""#TOP"">TOPへ</A><br>")  'UPDATE 2010/04/07
                    End If
                    Call PrintLine(intFile, " ")
                    Call PrintLine(intFile, "<table border width=""95%""; cellpadding = ""4"" > ")
                    Call PrintLine(intFile, "<tr>")
                    ' Empty top-left cell above the hour labels.
                    Call PrintLine(intFile, "<td width=""5%""> </td>")
                    For smei = 1 To 定義.gintDay
                        '12/07/10 　カナ印字対応
                        Call PrintLine(intFile, "<td width=""" & Trim(Str(iMoji)) & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(strstripd1(smei)) & "</center></font></td>")
                    Next
                    Call PrintLine(intFile, "</tr>")

                    For j2 = 1 To 定義.gintHour
                        ' Clears only days 1 to gintDay before refilling them for this hour.
                        For z = 1 To 定義.gintDay
                            BBK(z) = ""
                            BBT(z) = ""
                            BBS(z) = ""
                            BBJJ(z) = ""
                        Next
                        For z = 1 To 定義.gintDay
                            shudou = (z - 1) * 8 + j2
                            If InClass(j).DDHH(z, j2).intNum(0) >= 1 Then
                                gomi = gomi + 1
                            End If

                            ' Each cell's four parts are built from both the InClass and InClass2
                            ' cells. BBS comes from fstrJSTH and BBT from fstrJSRH, so they are
                            ' paired with gintCPflg 2 and 4 below.
                            BBK(z) = fstrJSLH(InClass(j).DDHH(z, j2), InClass2(j).DDHH(z, j2), j, 1)
                            BBS(z) = fstrJSTH(InClass(j).DDHH(z, j2), InClass2(j).DDHH(z, j2), j, 1)
                            BBT(z) = fstrJSRH(InClass(j).DDHH(z, j2), InClass2(j).DDHH(z, j2), j, 1)
                            BBJJ(z) = fstrJJSSH(InClass(j).DDHH(z, j2), InClass2(j).DDHH(z, j2), j, 1)
                        Next
                        '---------------------------------------------------
                        '改行
                        '---------------------------------------------------

                        Call PrintLine(intFile, "<tr>")
                        Call PrintLine(intFile, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(gstrHour(j2)) & "</center></font></td>")                            ' 列
                        For smei = 1 To 定義.gintDay
                            Call Print(intFile, "<td><font size=""" & gstrHTMLSize & """>")
                            '---------------------------------------------------
                            'プリント出力オプションによる印字可否の判断。
                            '0はなし予定とする。初期値は0
                            '---------------------------------------------------
                            If gintCPflg(1) > 0 Then
                                Call Print(intFile, Trim(BBK(smei)) & "<br>")
                            End If
                            If gintCPflg(2) > 0 Then
                                Call Print(intFile, Trim(BBS(smei)) & "<br>")
                            End If
                            If gintCPflg(4) > 0 Then
                                Call Print(intFile, Trim(BBT(smei)) & "<br>")
                            End If
                            If gintCPflg(3) > 0 Then
                                Call Print(intFile, Trim(BBJJ(smei)))
                            End If
                            ' Closes the cell that was opened with Print, so each cell ends on its
                            ' own line.
                            Call PrintLine(intFile, "</font></td>")                            ' 列
                        Next
                        Call PrintLine(intFile, "</tr>")
                    Next
                    Call PrintLine(intFile, "</table><p>")
                    Call PrintLine(intFile, "<br><p>")
                    gomi = 0
                End If
            Next
        End If
        ' The bottom index is written only when more than 10 classes were listed. It repeats the
        ' top grouping rules but skips classes whose FLG is not 1, so every link here has a
        ' matching table anchor.
        If 改行数 > 10 Then
            係数 = 0
            改行判定 = ""
            If WKintPrnOptClass(0).iNum > 0 Then
                k = WKintPrnOptClass(0).iNum
                For FirstOne = 1 To k
                    j = WKintPrnOptClass(FirstOne).iNum
                    If gintPrnOptClass(j).FLG = 1 Then
                        If 係数 >= 10 Or 改行判定 <> Class_Renamed(j).strZoku1 Then
                            Call PrintLine(intFile, "<p>")
                            係数 = 0
                        End If
                        係数 = 係数 + 1
                        改行判定 = Class_Renamed(j).strZoku1
                        Call Print(intFile, "<A href=""#" & Trim(Class_Renamed(j).strName) & """>" & Trim(Class_Renamed(j).strName) & "</A>　")
                    End If
                Next
                Call PrintLine(intFile, "<br>")
            End If
        End If

        ' Closes the font, body and html tags opened at the top, in reverse order.
        Call PrintLine(intFile, "</font>")
        Call PrintLine(intFile, "</body>")
        Call PrintLine(intFile, "</html>")
        Call FileClose(intFile)
        '12/07/02
        If GBolTextFile Then
            Call MsgBox(printEnd, MsgBoxStyle.ApplicationModal, "終了")
        End If
        Exit Sub
' As in the text export, a write error after opening closes the file and the captured exception
' goes to the caller.
L1:
        Dim exWrite As Exception = Err.GetException()
        FileClose(intFile)
        Throw exWrite

' Same messages and Retry behaviour as the text export; after any case the routine ends without
' writing the page.
PrintErr:
        '------------------------- ERR -----------------------------
        Select Case Err().Number
            Case 53
                Call MsgBox("指定されたファイルが見つかりません。", 48, "エラー")
                Call Err().Clear()
            Case 55
                Call MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Call Err().Clear()
            Case 57
                Call MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Call Err().Clear()
            Case 61
                Call MsgBox("ディスクの空き容量が不足しています。", 48, "エラー")
                Call Err().Clear()
            Case 70
                If MsgBox("ディスクに書き込みできません。", 48 + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Call Err().Clear()
                    Resume
                End If
                Call Err().Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", 48 + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Call Err().Clear()
                    Resume
                End If
                Call Err().Clear()
            Case 75, 76
                Call MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", 48, "エラー")
                Call Err().Clear()
            Case Else
                Call MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", 48, "エラー")
                Call Err().Clear()
        End Select
    End Sub
End Module
