' Writes a class timetable as a set of linked HTML files: a two-column frameset index at the
' chosen path, a menu page numbered 000, and one page per flagged class numbered from 001. Each
' file is opened, written and closed through the same file-number variable before the next one is
' opened. The menu pass and the page pass walk WKintPrnOptClass in the same order and count only
' entries whose gintPrnOptClass FLG is 1, so menu link NNN points at the page written for the same
' class. Any file error jumps to one shared handler, which reports it and ends the procedure.
Option Strict Off
Option Explicit On
Partial Module prin

    '2005/06/14 add-s
    '2005/06/14 add-e

Public Sub prnClsKekaDispHFr()
        Dim PrintFileName As String
        Dim FreeNo As Integer, pw As Integer
        Dim BUF As String, WK As String, i As Integer, m, flg As Integer
        Dim pathname As String, drivename, dirname, filename As String
        Dim WkExtension As Object, Extension As String, Extension2 As String
        Dim AmpM As String
        Dim ii As Integer
        Dim jj As Integer
        Dim bb As Integer
        Dim cc As Integer
        Dim tt As Integer
        Dim OneWidth As Integer

        Dim hh As Integer
        Dim dd As Integer
        Dim iii As Integer
        Dim strTmp() As String

        Dim TargetNo As Integer
        Dim BUFMei() As String

        Dim YYmei() As String

        Dim YYmei2() As String

        Dim YYmei3() As String

        Dim YYmei4() As String

        ' An empty path from fstrGetPathName ends the procedure with nothing written.
        PrintFileName = fstrGetPathName(-16, "ClassJikan.html")
        If PrintFileName = "" Then
            Exit Sub
        End If

        Call SeparatePathAndFileName(PrintFileName, dirname, filename)

        ' The name is split at every dot, with the first piece as the stem and the last as the
        ' extension. For example, ClassJikan.html gives ClassJikan000.html for the menu and
        ' ClassJikan001.html onward for class pages. Any middle pieces of a name with several dots
        ' are dropped.
        WkExtension = Split(filename, ".", 100, CompareMethod.Text)
        bb = UBound(WkExtension)
        Extension = WkExtension(0)
        Extension2 = WkExtension(bb)

        ' intLetters is the letter count passed to fstrMoji for day names; a setting of 6 is
        ' replaced by 99.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        '雛形ファイルのオープン
        WK = PrintFileName
        FreeNo = FreeFile()
        ' Opening and writing the index file are trapped here.
        On Error GoTo ERR_Renamed
        FileOpen(FreeNo, WK, OpenMode.Output)

        'ファイル書きこみ
        PrintLine(FreeNo, "<html>")
        PrintLine(FreeNo, "<head>")
        PrintLine(FreeNo, "<Title>＜クラスの授業時間割＞</Title>")
        PrintLine(FreeNo, "</head>")
        ' The left frame shows the menu and sends its links to the right frame, which opens on
        ' page 001, the first flagged class.
        PrintLine(FreeNo, "<frameset cols=""15%,*"" framespacing=""1"" border=""1"" frameborder=""2"" > ")
        PrintLine(FreeNo, "  <frame name=""menu"" target=""mainA"" src=""" & Extension & "000." & Extension2 & """scrolling=""auto"" > ")
        PrintLine(FreeNo, "  <frame name=""mainA"" target=""_self"" src=""" & Extension & "001." & Extension2 & """scrolling=""auto"" > ")   '2011/06/28 add
        PrintLine(FreeNo, "</frameset>")
        PrintLine(FreeNo, "</html>")
        'ファイル書きこみ

        FileClose(FreeNo)

        '  ***左の表示メニュー***
        WK = dirname & "\" & Extension & "000." & Extension2
        FreeNo = FreeFile()
        On Error GoTo ERR_Renamed
        FileOpen(FreeNo, WK, OpenMode.Output)

        'ファイル書きこみ
        PrintLine(FreeNo, "<html>")
        PrintLine(FreeNo, "<head>")
        PrintLine(FreeNo, "<Title>＜クラスの授業時間割＞</Title>")
        PrintLine(FreeNo, "</head>")

        PrintLine(FreeNo, "<body>")
        PrintLine(FreeNo, "<font size=""" & gstrHTMLSize & """>")
        PrintLine(FreeNo, "<p>＜クラスの授業時間割＞<br></p>")

        ' The return link to gstrHTMLHome appears above and below the class list and targets _top,
        ' so it replaces the whole frameset.
        Print(FreeNo, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")    '2011/06/28 add

        cc = 0
        WK = ""
        ' Entry 0 of WKintPrnOptClass holds the count, and entries 1 onward give the class index m
        ' used in gintPrnOptClass, Class_Renamed, InClass and InClass2.
        For bb = 1 To WKintPrnOptClass(0).iNum

            m = WKintPrnOptClass(bb).iNum
            ' Link numbers count only entries whose FLG is 1, as the pages below do.
            If gintPrnOptClass(m).FLG = 1 Then
                cc = cc + 1
                ' Right of "000" plus the count pads it to three digits, so 7 becomes 007.
                PrintLine(FreeNo, "<A href=""" & Extension & Right("000" & Trim(cc), 3) & "." & Extension2 & """ target=""mainA"">" & Trim(Class_Renamed(m).strName) & "</A><br>")
            End If
        Next

        PrintLine(FreeNo, "<br>")
        Print(FreeNo, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")    '2011/06/28 add

        PrintLine(FreeNo, "</font>")
        PrintLine(FreeNo, "</body>")
        PrintLine(FreeNo, "</html>")

        'ファイル書きこみ

        FileClose(FreeNo)

        ' ***右の表示メニュー***

        cc = 0          '固有
        WK = ""
        ' Fifteen slots, with index 0 unused, hold the headings for days 1 to gintDay. These are
        ' the print dates when gintPrintDATE is 1, otherwise day names shortened by fstrMoji.
        strTmp = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        For ii = 1 To gintDay
            If gintPrintDATE = 1 Then
                strTmp(ii) = gstrPrintDATE(ii)
            Else
                strTmp(ii) = fstrMoji(gstrDay(ii), intLetters, 1)
            End If
        Next

        'DOT数（タイトル１セル）
        tt = Int(90 / gintDay)

        ReDim YYmei(16)
        ReDim YYmei2(16)
        ReDim YYmei3(16)
        ReDim YYmei4(16)

        For bb = 1 To WKintPrnOptClass(0).iNum

            m = WKintPrnOptClass(bb).iNum

            'ファイルを開く
            If gintPrnOptClass(m).FLG = 1 Then

                cc = cc + 1

                ' The page name uses the same stem, counter and extension as its menu link.
                WK = dirname & "\" & Extension & Right("000" & Trim(cc), 3) & "." & Extension2
                FreeNo = FreeFile()
                On Error GoTo ERR_Renamed
                FileOpen(FreeNo, WK, OpenMode.Output)

                'ファイル書きこみ
                PrintLine(FreeNo, "<html>")
                PrintLine(FreeNo, "<head>")
                PrintLine(FreeNo, "<Title>＜クラスの授業時間割＞</Title>")
                PrintLine(FreeNo, "</head>")
                PrintLine(FreeNo, "<body>")
                PrintLine(FreeNo, "<font size=""" & gstrHTMLSize & """>")

                '2005/03/31 add-s
                jj = 0
                ' When gintCColorFlg is 1, the class name is wrapped in a font colour built from
                ' the class colour by fstrRGBbColor.
                If gintCColorFlg = 1 Then
                    PrintLine(FreeNo, "<p>クラス：　<font color=" & fstrRGBbColor(Class_Renamed(m).lngColor) & ">" & Trim(Class_Renamed(m).strName) & "</font><br>")
                Else
                    PrintLine(FreeNo, "<p>クラス：　" & Trim(Class_Renamed(m).strName) & "<br>")    '2011/07/20 change
                End If
                '2005/03/31 add-e

                PrintLine(FreeNo, " ")
                PrintLine(FreeNo, "<table border width=""95%""; cellpadding = ""4"" > ")
                PrintLine(FreeNo, "<tr>")
                PrintLine(FreeNo, "<td width=""5%""> </td>")

                For ii = 1 To gintDay

                    PrintLine(FreeNo, "<td width=""" & Trim(Str(tt)) & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(strTmp(ii)) & "</center></font></td>")

                Next

                PrintLine(FreeNo, "</tr>")

                ' One table row is written for each hour from 1 to gintHour, with one cell per
                ' day.
                For dd = 1 To gintHour

                    ' The four text arrays are rebuilt empty for every hour row so no text carries
                    ' over from the previous row; 17 slots cover days 1 to 16.
                    YYmei = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    YYmei2 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    YYmei3 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    YYmei4 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For hh = 1 To gintDay

                        iii = (hh - 1) * 8 + dd

                        If InClass(m).DDHH(hh, dd).intNum(0) >= 1 Then
                            jj = jj + 1
                        End If

                        '2005/06/23 add-s

                        YYmei(hh) = fstrJSLH(InClass(m).DDHH(hh, dd), InClass2(m).DDHH(hh, dd), m, 1)
                        YYmei2(hh) = fstrJSTH(InClass(m).DDHH(hh, dd), InClass2(m).DDHH(hh, dd), m, 1)
                        YYmei3(hh) = fstrJSRH(InClass(m).DDHH(hh, dd), InClass2(m).DDHH(hh, dd), m, 1)
                        YYmei4(hh) = fstrJJSSH(InClass(m).DDHH(hh, dd), InClass2(m).DDHH(hh, dd), m, 1)

                    Next

                    PrintLine(FreeNo, "<tr>")
                    ' The first cell of each row is the hour label from gstrHour.
                    PrintLine(FreeNo, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(gstrHour(dd)) & "</center></font></td>")

                    For hh = 1 To gintDay

                        Print(FreeNo, "<td><font size=""" & gstrHTMLSize & """>")

                        '2005/03/31 add-s
                        If gintCPflg(1) > 0 Then
                            Print(FreeNo, Trim(YYmei(hh)) & "<br>")
                        End If

                        If gintCPflg(2) > 0 Then
                            Print(FreeNo, Trim(YYmei2(hh)) & "<br>")
                        End If

                        If gintCPflg(4) > 0 Then
                            Print(FreeNo, Trim(YYmei3(hh)) & "<br>")
                        End If

                        '2005/06/23 add-s

                        If gintCPflg(3) > 0 Then
                            Print(FreeNo, Trim(YYmei4(hh)))
                        End If

                        '2005/06/23 add-e

                        PrintLine(FreeNo, "</font></td>")

                    Next

                    PrintLine(FreeNo, "</tr>")

                Next dd

                PrintLine(FreeNo, "</table><p>")

                '** フッター追加　　2003/05/15
                PrintLine(FreeNo, "<br><p>")

                PrintLine(FreeNo, "</font>")
                PrintLine(FreeNo, "</body>")
                PrintLine(FreeNo, "</html>")

                'ファイル書きこみ
                jj = 0
                ' The class page is closed before the next flagged class reuses FreeNo.
                FileClose(FreeNo)

            End If

        Next bb

        ' The completion message appears only when GBolTextFile is set, and only after every page
        ' has been written.
        If GBolTextFile Then
            MsgBox(printEnd, Title:="終了")
        End If

        Exit Sub

        ' ***エラー処理***
ERR_Renamed:

        ' Errors from any FileOpen or write land here. For codes 68, 71 and 70, choosing Retry
        ' runs Resume, which repeats the failed statement; any other choice clears the error.
        Select Case Err().Number
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", vbExclamation + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then Resume
                Err().Clear()
            Case 70
                If MsgBox("ディスクに書き込みできません。", vbExclamation + vbRetryCancel, "エラー") = MsgBoxResult.Retry Then Resume
                Err().Clear()
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err().Clear()
        End Select
        ' FreeNo holds the number last taken from FreeFile, so this closes the file being written
        ' when the error occurred. The procedure then ends, and any later class pages are not
        ' written.
        FileClose(FreeNo)
End Sub

End Module
