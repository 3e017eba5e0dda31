' Writes a teacher timetable overview to a text file the user picks, in comma-delimited
' Write/WriteLine records. It first prints a title line, then a day row and a period row, both
' spanning gintDay × gintHour columns. After that it prints up to four rows per entry of
' WKPrnTable: lesson, class, room and the per-slot name, each filled cell by cell from sPTEAJCRLT.
' Which rows appear, and in what order, depends on gintTCflg. Column text depends on gintCSVRYAKU,
' gintLetters and gintCSVKome. File errors jump to a shared handler, which can retry some of them
' and always tries to close the file.
Partial Module prin2

    ''' <summary>
    ''' Takes no arguments and reads only global settings and tables. It returns silently if the
    ''' save dialog gives back an empty path.
    ''' </summary>
    Public Sub prnTeaKekaRanFA()

        Dim strFILE_PATH As String  '保存ファイル名
        Dim intFile As Integer      'ファイル番号（FreeFile）

        Dim strPrint As String 'プリントの文字列

        Dim dw1 As Integer
        Dim strW1 As String
        Dim strW2 As String
        Dim strW3 As String

        Dim r1 As tblCRLTStar '授業情報 

        '保存ファイル名指定ダイアログ
        strFILE_PATH = MainAndSub.fstrGetPathName(-8, "先生一覧.txt")
        If strFILE_PATH = "" Then Exit Sub

        'ファイルオープン
        sPTEAJCount(WKintPrnOptTeach)
        intLetters = gintLetters
        ' A setting of 6 is mapped to 99 in intLetters. The cell text below is cut with
        ' gintLetters itself.
        If gintLetters = 6 Then intLetters = 99

        ' The handle comes from FreeFile and is closed on both the normal path and the error path.
        ' Errors raised before the next line, such as in the dialog or the count step, are not
        ' caught by ERR_PRINT_PROC.
        intFile = FreeFile()

        'エラートラップ
        On Error GoTo ERR_PRINT_PROC

        ' OpenMode.Output creates the file or overwrites an existing one.
        FileOpen(intFile, strFILE_PATH, OpenMode.Output)


        WriteLine(intFile, "＜先生の授業時間割一覧＞")

        '曜日の行を印刷"
        Dim strArray(255) As String

        ' The array has 256 slots, indices 0 to 255, so gintDay * gintHour must not exceed 255.
        ' Slot 0 is never written.
        strArray = {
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


        '表示順で曜日を設定 2020.2.4
        For daCnt = 1 To gintDay

            If gintCSVDATE = 1 Then
                ' The label goes in the first column of each day's block. For example, with
                ' gintHour = 6, day 2 lands in slot 1 + 1*6 = 7, and slots 8 to 12 stay blank.
                strArray(1 + (daCnt - 1) * gintHour) = gstrCSVDATE(daCnt)
            Else
                strArray(1 + (daCnt - 1) * gintHour) = gstrDay(daCnt)
            End If
        Next daCnt

        ' The day row is printed only in this mode. In the other mode the numbered period row
        ' below stands alone as the header.
        If gintOBIFLG <= 0 Then

            ' The leading blank fills the first column, which in data rows holds the teacher name
            ' or sPH.
            Write(intFile, " ")   '２０２１０８０３追加
            For w1 = 1 To gintDay * gintHour
                Write(intFile, strArray(w1))
            Next w1

            WriteLine(intFile, "")  '２０２１０８０３追加
        End If

        '２０２１０７３１追加 
        strArray = {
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


        '２０２１０７３１ ＭＯＤ始
        '曜日 限 第１限、第２限、昼、第４限、第５限、第６限 の日ごとに｛月｝｛火｝｛水｝｛木｝｛金} に変更
        If gintOBIFLG <= 0 Then

            Write(intFile, " ")   '２０２１０８０３追加
            ' Period labels repeat once per day, so the columns line up with the day row above.
            For dCnt = 1 To gintDay

                For tCnt = 1 To gintHour

                    Write(intFile, gstrHour(tCnt))
                Next tCnt
            Next dCnt
        Else
            Write(intFile, " ")   '２０２１０８０３追加
            For dCnt = 1 To gintDay

                For tCnt = 1 To gintHour

                    ' Str puts a leading space before positive numbers, which Trim removes. Slots
                    ' whose number is zero or less print a single blank.
                    Dim intobiNum As Integer = gintobiNum(dCnt, tCnt)
                    If intobiNum > 0 Then

                        Write(intFile, Trim(Str(intobiNum)))
                    Else
                        Write(intFile, " ")
                    End If

                Next tCnt
            Next dCnt
        End If

        '２０２１０７３１ ＭＯＤ終

        WriteLine(intFile, "")  '２０２１０８０３追加


        'クラスの行間
        '２０２１０７３０追加
        If WKPrnTable(0).iNum > 0 Then

            '１明細ずつｆｏｒループで回す
            For w2 = 1 To WKPrnTable(0).iNum

                ' Each entry carries the Teach index used for the name cell and for the iNM
                ' lookup.
                dw1 = WKPrnTable(w2).iNum

                ' The four row kinds are tested against t1 = 1..4, so each gintTCflg value sets
                ' the position of its row. A flag outside 1..4 means that row is never printed.
                ' Rows whose flags are equal come out in the fixed order lesson, class, room,
                ' per-slot name.
                For t1 = 1 To 4


                    '校時平印刷かチェック
                    If gintTCflg(1) = t1 Then
                        ' The teacher name appears only on the row printed when t1 = 1, and only
                        ' for entries whose iCNT is 1. Every other row starts with sPH alone, so
                        ' if no flag equals 1 the name is never printed.
                        If t1 = 1 And WKPrnTable(w2).iCNT = 1 Then '２０２１０８１６
                            Write(intFile, sPH & Trim(Teach(dw1).strName))
                        Else
                            Write(intFile, sPH)
                            '２０２１０８０３追加
                        End If
                        For dCnt = 1 To gintDay
                            For tCnt = 1 To gintHour

                                '日・時指定での授業データの取得
                                sPTEAJCRLT(dCnt, tCnt, WKPrnTable(w2), r1)

                                ' Only the values 0, 1 and 2 assign strW1. They choose strName,
                                ' strName1 or strName2 of the lesson, cut by fstrMoji to
                                ' gintLetters.
                                Select Case gintCSVRYAKU

                                    Case 0
                                        strW1 = fstrMoji(Lesson(r1.intL).strName, gintLetters, 1)
                                    Case 1
                                        strW1 = fstrMoji(Lesson(r1.intL).strName1, gintLetters, 1)
                                    Case 2
                                        strW1 = fstrMoji(Lesson(r1.intL).strName2, gintLetters, 1)
                                End Select
                                If gintCSVKome > 0 Then
                                    ' When marking is on, an iNM value above 89 replaces the cell
                                    ' with sPH followed by "※", whatever lesson is there. For
                                    ' example, 90 gives the mark and 89 keeps the name. Non-empty
                                    ' names get the sPH prefix, and empty cells stay empty.
                                    If Teach(dw1).iOPT.iNM(dCnt, tCnt) > 89 Then
                                        strW1 = sPH & "※"
                                    Else
                                        If strW1 <> "" Then
                                            strW1 = sPH & strW1
                                        End If
                                    End If
                                End If
                                ' One field is written per slot, so each row has gintDay *
                                ' gintHour fields after the name column.
                                Write(intFile, strW1)
                            Next tCnt
                        Next dCnt
                        WriteLine(intFile, "") '２０２１０１０７ 追加
                    End If
                    '学年平印刷かチェック 
                    If gintTCflg(2) = t1 Then
                        If t1 = 1 And WKPrnTable(w2).iCNT = 1 Then '２０２１０８１６
                            Write(intFile, sPH & Trim(Teach(dw1).strName))
                        Else
                            Write(intFile, sPH)
                            '２０２１０８０３追加
                        End If
                        For dCnt = 1 To gintDay
                            For tCnt = 1 To gintHour
                                '日・時指定での授業データの取得
                                sPTEAJCRLT(dCnt, tCnt, WKPrnTable(w2), r1)

                                Select Case gintCSVRYAKU

                                    Case 0
                                        ' Same selection as the lesson row, but from the class
                                        ' table by r1.intC. The marking and prefix rules also
                                        ' match.
                                        strW2 = fstrMoji(Class_Renamed(r1.intC).strName, gintLetters, 1)
                                    Case 1
                                        strW2 = fstrMoji(Class_Renamed(r1.intC).strName1, gintLetters, 1)
                                    Case 2
                                        strW2 = fstrMoji(Class_Renamed(r1.intC).strName2, gintLetters, 1)
                                End Select
                                If gintCSVKome > 0 Then
                                    If Teach(dw1).iOPT.iNM(dCnt, tCnt) > 89 Then
                                        strW2 = sPH & "※"
                                    Else
                                        If strW2 <> "" Then
                                            strW2 = sPH & strW2
                                        End If
                                    End If
                                End If
                                Write(intFile, strW2)
                            Next tCnt
                        Next dCnt
                        WriteLine(intFile, "") '２０２１０１０７ 追加
                    End If

                    '教室平印刷かチェック 
                    If gintTCflg(4) = t1 Then

                        ' Room row: same name-column rule, with cells taken from Room by r1.intR.
                        If t1 = 1 And WKPrnTable(w2).iCNT = 1 Then '２０２１０８１６
                            Write(intFile, sPH & Trim(Teach(dw1).strName))
                        Else
                            Write(intFile, sPH)
                            '２０２１０８０３追加
                        End If


                        For dCnt = 1 To gintDay
                            For tCnt = 1 To gintHour
                                '日・時指定での授業データの取得
                                sPTEAJCRLT(dCnt, tCnt, WKPrnTable(w2), r1)

                                Select Case gintCSVRYAKU

                                    Case 0
                                        strW3 = fstrMoji(Room(r1.intR).strName, gintLetters, 1)
                                    Case 1
                                        strW3 = fstrMoji(Room(r1.intR).strName1, gintLetters, 1)
                                    Case 2
                                        strW3 = fstrMoji(Room(r1.intR).strName2, gintLetters, 1)

                                End Select
                                If gintCSVKome > 0 Then
                                    '２０２１０７３１変更 
                                    If Teach(dw1).iOPT.iNM(dCnt, tCnt) > 89 Then
                                        strW3 = sPH & "※"

                                    Else
                                        If strW3 <> "" Then
                                            strW3 = sPH & strW3
                                        End If
                                    End If
                                End If
                                Write(intFile, strW3)
                            Next tCnt
                        Next dCnt
                        WriteLine(intFile, "") '２０２１０１０７ 追加
                    End If

                    'コマ単位での印刷 (Teach-->teach 2020.1.25)
                    If gintTCflg(3) = t1 Then

                        If t1 = 1 And WKPrnTable(w2).iCNT = 1 Then '２０２１０８１６
                            Write(intFile, sPH & Trim(Teach(dw1).strName))
                        Else
                            Write(intFile, sPH)
                            '２０２１０８０３追加
                        End If
                        For dCnt = 1 To gintDay
                            For tCnt = 1 To gintHour

                                '日・時指定での授業データの取得
                                sPTEAJCRLT(dCnt, tCnt, WKPrnTable(w2), r1)
                                ' Unlike the other three rows, this one uses r1.sName directly, so
                                ' gintCSVRYAKU has no effect on it.
                                strPrint = fstrMoji(r1.sName, gintLetters, 1)
                                If gintCSVKome > 0 Then
                                    '２０２１０７３１変更 
                                    If Teach(dw1).iOPT.iNM(dCnt, tCnt) > 89 Then
                                        strPrint = sPH & "※"
                                    Else
                                        If strPrint <> "" Then
                                            strPrint = sPH & strPrint
                                        End If
                                    End If
                                End If

                                Write(intFile, strPrint)
                            Next tCnt
                        Next dCnt
                        WriteLine(intFile, "") '２０２１０１０７ 追加
                    End If
                Next t1
            Next w2
        End If


        'ファイルクローズ
        FileClose(intFile)
        ' The end-of-print message is shown only when GBolTextFile is set. The file is written
        ' either way.
        If GBolTextFile Then
            MsgBox(printEnd, , "終了")
        End If

        ' Stops normal flow from falling into the error handler below.
        Exit Sub


        'エラー処理
ERR_PRINT_PROC:

        ' Most codes show a message and clear the error, after which the procedure goes on to
        ' close the file and return.
        Select Case Err.Number

            Case 53
                '　エラー番号53 指定されたファイルが見つかりません。
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55
                '　エラー番号55 指定されたファイルが使用中か、指定したフォルダが見つかりません。
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57
                '　エラー番号57 デバイス　I/O エラーが起こりました。 
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61
                '　エラー番号61 ディスクの空き容量が不足しています。
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70
                '　ディスクは書き込み禁止になっています。
                If MsgBox("ディスクに書き込みできません。", CType(MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, MsgBoxStyle), "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    ' Resume re-runs the statement that failed, so choosing Retry repeats the
                    ' write or open after the user clears the cause. Choosing Cancel falls through
                    ' to the close.
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                '　エラー番号68、71 CD - ROMドライブにCD - ROMが入っていません。
                If MsgBox("ディスクの準備ができていません。", CType(MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, MsgBoxStyle), "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    ' Same retry behaviour as code 70, for a drive that is not ready.
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                'エラー番号75、76 パスおよびパスまたはファイル名が無効です。
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select
        ' Errors are ignored from here on, so closing a handle that may never have been opened
        ' cannot raise a second error.
        On Error Resume Next
        FileClose(intFile)

    End Sub

End Module
