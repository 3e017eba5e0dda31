' Writes a comma-delimited text file listing each room's timetable. It writes a title, then a row
' of day labels (left out when repeat-band counts are shown), then a row of hour labels or band
' counts. After that, each entry in WKPrnTable gets up to four rows of lesson, teacher, class and
' sName cells, one cell per day and hour. Each cell's values come from sPROMJCRLT, which is called
' with the shared working record tblCRLTWK, and names are shortened by PRIN.fstrMoji. File and
' disk errors are reported in a message box, some with a retry choice, and the file is closed
' whether writing succeeds or fails.
Option Strict Off
Option Explicit On
Partial Module prin2
    Public Sub prnRomKekaRanFA()

        Dim i, on1, is1, in1, ob As String
        Dim j, iL As Integer
        Dim iD1, iH1, iX As Integer
        Dim i1, i2, iLC, iRC As Integer

        ' One working record serves every cell: it is passed to sPROMJCRLT for each day and hour,
        ' and its fields are read right after that call.
        Dim tblCRLTWK As tblCRLTStar
        tblCRLTWK = New tblCRLTStar

        '    ＣＳＶファイル名・パス取得モードを***に設定
        prin.CSVMODE = basMJ.CSVPRNFA351M '教室一覧.txt
        ' The path is looked up for the mode set just above. An empty result leaves the routine
        ' before any file is opened or the error handler is set.
        i = MainAndSub.fstrGetPathName(prin.CSVMODE, prin.strFilePAth)

        If i = "" Then
            Exit Sub
        End If

        ' WKPrnTable is read only after this call, and its element 0 holds the number of entries
        ' to print.
        Call sPROMJCount(WKintPrnOptRoom)

        intLetters = prin.gintLetters '20170215

        ' A letter setting of 6 becomes 99 in intLetters, but the cell text below is shortened
        ' with prin.gintLetters.
        If prin.gintLetters = 6 Then
            intLetters = 99
        End If
        ' From here on, any runtime error jumps to prnKekaEnd, including one raised while the file
        ' is being opened.
        On Error GoTo prnKekaEnd

        ' FreeFile gives an unused file number, and j is used for every write and for both closing
        ' calls.
        j = FreeFile()

        FileOpen(j, i, OpenMode.Output)
        WriteLine(j, "＜教室の授業時間割一覧＞")

        '印字２段目


        Dim strDayHour(255) As String


        ' Only slots 0 to 17 are cleared before the day labels go in, while the header reads slots
        ' 1 to gintDay*gintHour.
        strDayHour(0) = ""
        strDayHour(1) = ""
        strDayHour(2) = ""
        strDayHour(3) = ""
        strDayHour(4) = ""
        strDayHour(5) = ""
        strDayHour(6) = ""
        strDayHour(7) = ""
        strDayHour(8) = ""
        strDayHour(9) = ""

        strDayHour(10) = ""
        strDayHour(11) = ""
        strDayHour(12) = ""
        strDayHour(13) = ""
        strDayHour(14) = ""
        strDayHour(15) = ""
        strDayHour(16) = ""
        strDayHour(17) = ""


        ' Each day's label goes in the first hour slot of that day, at 1+(day-1)*gintHour, and the
        ' other slots of that day stay blank. With 6 hours, days 1, 2 and 3 land in slots 1, 7 and
        ' 13.
        For i1 = 1 To 定義.gintDay

            ' When gintCSVDATE is 1 the label is the day's date from gstrCSVDATE, otherwise the
            ' day name from gstrDay.
            If prin.gintCSVDATE = 1 Then '曜日日付選択

                strDayHour(1 + (i1 - 1) * 定義.gintHour) = prin.gstrCSVDATE(i1) '日付

            Else

                strDayHour(1 + (i1 - 1) * 定義.gintHour) = 定義.gstrDay(i1) '曜日

            End If

        Next

        ' When band counts are shown, the day-label row is skipped and the file goes straight to
        ' the count row.
        If prin.gintOBIFLG > 0 Then '繰り返し帯回数表示  '' 20190403 D21
        Else
            ' The leading blank fills the first column, which holds the room names in the data
            ' rows, so the labels line up over the cells.
            Write(j, " ")

            For i1 = 1 To (定義.gintDay * 定義.gintHour)
                Write(j, strDayHour(i1))
            Next
            WriteLine(j, "")

        End If
        '******************************************************************
        strDayHour(0) = ""
        strDayHour(1) = ""
        strDayHour(2) = ""
        strDayHour(3) = ""
        strDayHour(4) = ""
        strDayHour(5) = ""
        strDayHour(6) = ""
        strDayHour(7) = ""
        strDayHour(8) = ""
        strDayHour(9) = ""

        strDayHour(10) = ""
        strDayHour(11) = ""
        strDayHour(12) = ""
        strDayHour(13) = ""
        strDayHour(14) = ""
        strDayHour(15) = ""
        strDayHour(16) = ""
        strDayHour(17) = ""
        strDayHour(18) = ""
        strDayHour(19) = ""

        strDayHour(20) = ""
        strDayHour(21) = ""
        strDayHour(22) = ""
        strDayHour(23) = ""
        strDayHour(24) = ""
        strDayHour(25) = ""
        strDayHour(26) = ""
        strDayHour(27) = ""
        strDayHour(28) = ""
        strDayHour(29) = ""

        strDayHour(30) = ""
        strDayHour(31) = ""
        strDayHour(32) = ""
        strDayHour(33) = ""
        strDayHour(34) = ""
        strDayHour(35) = ""
        strDayHour(36) = ""
        strDayHour(37) = ""
        strDayHour(38) = ""
        strDayHour(39) = ""

        strDayHour(40) = ""
        strDayHour(41) = ""
        strDayHour(42) = ""
        strDayHour(43) = ""
        strDayHour(44) = ""
        strDayHour(45) = ""
        strDayHour(46) = ""
        strDayHour(47) = ""
        strDayHour(48) = ""
        strDayHour(49) = ""

        strDayHour(50) = ""
        strDayHour(51) = ""
        strDayHour(52) = ""
        strDayHour(53) = ""
        strDayHour(54) = ""
        strDayHour(55) = ""
        strDayHour(56) = ""
        strDayHour(57) = ""
        strDayHour(58) = ""
        strDayHour(59) = ""

        strDayHour(60) = ""
        strDayHour(61) = ""
        strDayHour(62) = ""
        strDayHour(63) = ""
        strDayHour(64) = ""
        strDayHour(65) = ""
        strDayHour(66) = ""
        strDayHour(67) = ""
        strDayHour(68) = ""
        strDayHour(69) = ""

        strDayHour(70) = ""
        strDayHour(71) = ""
        strDayHour(72) = ""
        strDayHour(73) = ""
        strDayHour(74) = ""
        strDayHour(75) = ""
        strDayHour(76) = ""
        strDayHour(77) = ""
        strDayHour(78) = ""
        strDayHour(79) = ""

        strDayHour(80) = ""
        strDayHour(81) = ""
        strDayHour(82) = ""
        strDayHour(83) = ""
        strDayHour(84) = ""
        strDayHour(85) = ""
        strDayHour(86) = ""
        strDayHour(87) = ""
        strDayHour(88) = ""
        strDayHour(89) = ""

        strDayHour(90) = ""
        strDayHour(91) = ""
        strDayHour(92) = ""
        strDayHour(93) = ""
        strDayHour(94) = ""
        strDayHour(95) = ""
        strDayHour(96) = ""
        strDayHour(97) = ""
        strDayHour(98) = ""
        strDayHour(99) = ""

        strDayHour(100) = ""
        strDayHour(101) = ""
        strDayHour(102) = ""
        strDayHour(103) = ""
        strDayHour(104) = ""
        strDayHour(105) = ""
        strDayHour(106) = ""
        strDayHour(107) = ""
        strDayHour(108) = ""
        strDayHour(109) = ""

        strDayHour(110) = ""
        strDayHour(111) = ""
        strDayHour(112) = ""
        strDayHour(113) = ""
        strDayHour(114) = ""
        strDayHour(115) = ""
        strDayHour(116) = ""
        strDayHour(117) = ""
        strDayHour(118) = ""
        strDayHour(119) = ""

        ' The second header row also starts with a blank and then has one value per day and hour.
        Write(j, " ")

        For iD1 = 1 To 定義.gintDay '" "
            For iH1 = 1 To 定義.gintHour '" "
                If (prin.gintOBIFLG > 0) Then '繰り返し帯回数表示
                    ' Str puts a leading space before a positive number, so LTrim strips it. A
                    ' count of zero or less gives a blank cell.
                    iX = prin.gintobiNum(iD1, iH1) '' 20190403 D21
                    If iX > 0 Then
                        Write(j, LTrim(Str(iX)))
                    Else
                        Write(j, " ")
                    End If
                Else
                    Write(j, 定義.gstrHour(iH1))
                End If
            Next
        Next


        WriteLine(j, "")
        ' Entries 1 to the count in element 0 are printed. A count of zero or less writes no room
        ' rows at all.
        If WKPrnTable(0).iNum > 0 Then
            For iLC = 1 To WKPrnTable(0).iNum '' 20190403 D21
                ' The entry's iNum indexes 定義.Room and supplies the room name.
                iL = WKPrnTable(iLC).iNum
                ' A row type is written in the pass equal to its gintRCflg value: index 1 is
                ' lessons, 2 teachers, 4 classes and 3 sName. For example, if gintRCflg(2)=1 and
                ' gintRCflg(1)=2, teachers come before lessons. Equal flags put several rows in
                ' the same pass, and a flag outside 1 to 4 is never written.
                For iRC = 1 To 4
                    If gintRCflg(1) = iRC Then
                        ' The room name appears only on the row written in pass 1, and only when
                        ' the entry's iCNT is 1. Every other row starts with sPH alone.
                        If (iRC = 1 And WKPrnTable(iLC).iCNT = 1) Then

                            Write(j, sPH & Trim$(定義.Room(iL).strName))

                        Else

                            Write(j, sPH)
                        End If
                        For i1 = 1 To 定義.gintDay
                            For i2 = 1 To 定義.gintHour
                                ' This refreshes tblCRLTWK for this day, hour and entry before its
                                ' lesson index is read.
                                Call sPROMJCRLT(i1, i2, WKPrnTable(iLC), tblCRLTWK)

                                ' The 0, 1 or 2 setting picks strName, strName1 or strName2, and
                                ' the result is cut by fstrMoji using prin.gintLetters.
                                Select Case gintCSVRYAKU
                                    Case 0 '略称無し

                                        is1 = PRIN.fstrMoji(定義.Lesson(tblCRLTWK.intL).strName, prin.gintLetters, 1)
                                    Case 1 '略称あり

                                        is1 = PRIN.fstrMoji(定義.Lesson(tblCRLTWK.intL).strName1, prin.gintLetters, 1)

                                    Case 2

                                        is1 = PRIN.fstrMoji(定義.Lesson(tblCRLTWK.intL).strName2, prin.gintLetters, 1)
                                End Select

                                ' sPH is put before non-empty text only, so empty slots stay empty
                                ' cells.
                                If is1 <> "" Then
                                    is1 = sPH & is1
                                End If
                                Write(j,  is1 )
                            Next
                        Next
                        ' This ends the row after its leading cell and gintDay*gintHour cells.
                        WriteLine(j, "")
                    End If

                    If gintRCflg(2) = iRC Then
                        If (iRC = 1 And WKPrnTable(iLC).iCNT = 1) Then

                            Write(j, sPH & Trim$(定義.Room(iL).strName))

                        Else

                            Write(j, sPH)
                        End If
                        For i1 = 1 To 定義.gintDay
                            For i2 = 1 To 定義.gintHour
                                ' The same refresh is done again for the teacher row, since each
                                ' row pass calls sPROMJCRLT on its own.
                                Call sPROMJCRLT(i1, i2, WKPrnTable(iLC), tblCRLTWK)
                                Select Case gintCSVRYAKU
                                    Case 0 '略称無し

                                        ob = PRIN.fstrMoji(定義.Teach(tblCRLTWK.intT).strName, prin.gintLetters, 1)
                                    Case 1 '略称あり

                                        ob = PRIN.fstrMoji(定義.Teach(tblCRLTWK.intT).strName1, prin.gintLetters, 1)
                                    Case 2

                                        ob = PRIN.fstrMoji(定義.Teach(tblCRLTWK.intT).strName2, prin.gintLetters, 1)
                                End Select


                                If ob <> "" Then
                                    ob = sPH & ob
                                End If
                                Write(j,  ob )
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                    If gintRCflg(4) = iRC Then
                        If (iRC = 1 And WKPrnTable(iLC).iCNT = 1) Then

                            Write(j, sPH & Trim$(定義.Room(iL).strName))

                        Else

                            Write(j, sPH)
                        End If
                        For i1 = 1 To 定義.gintDay
                            For i2 = 1 To 定義.gintHour
                                Call sPROMJCRLT(i1, i2, WKPrnTable(iLC), tblCRLTWK)
                                Select Case gintCSVRYAKU
                                    Case 0 '略称無し

                                        ' The class row follows the lesson pattern but reads the
                                        ' class index intC from the working record.
                                        on1 = PRIN.fstrMoji(定義.Class_Renamed(tblCRLTWK.intC).strName, prin.gintLetters, 1)
                                    Case 1 '略称あり

                                        on1 = PRIN.fstrMoji(定義.Class_Renamed(tblCRLTWK.intC).strName1, prin.gintLetters, 1)

                                    Case 2

                                        on1 = PRIN.fstrMoji(定義.Class_Renamed(tblCRLTWK.intC).strName2, prin.gintLetters, 1)
                                End Select

                                If on1 <> "" Then
                                    on1 = sPH & on1
                                End If

                                Write(j, on1 )
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                    If gintRCflg(3) = iRC Then
                        If (iRC = 1 And WKPrnTable(iLC).iCNT = 1) Then

                            Write(j, sPH & Trim$(定義.Room(iL).strName))

                        Else

                            Write(j, sPH)
                        End If
                        For i1 = 1 To 定義.gintDay
                            For i2 = 1 To 定義.gintHour
                                Call sPROMJCRLT(i1, i2, WKPrnTable(iLC), tblCRLTWK)
                                ' The sName row takes its text straight from the working record,
                                ' with no choice of short name.
                                in1 = PRIN.fstrMoji(tblCRLTWK.sName, prin.gintLetters, 1)

                                If in1 <> "" Then
                                    in1 = sPH & in1
                                End If

                                Write(j, in1 )
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                Next
            Next
        End If

        FileClose(j)

        ' The completion message appears only when GBolTextFile is set.
        If GBolTextFile Then
            MsgBox(printEnd, , "終了")
        End If

        ' Leaving here keeps the normal path out of the error handler below.
        Exit Sub
prnKekaEnd:
        ' These are Visual Basic runtime codes: 53 file not found, 55 file already open, 57 device
        ' I/O error, 61 disk full, 70 permission denied, 68 and 71 device unavailable or not
        ' ready, 75 and 76 path errors.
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
                ' Choosing Retry resumes at the statement that failed. Cancel clears the error and
                ' falls through to the closing call.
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
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select

        ' Any error from the closing call is ignored, so the file number is released if it was
        ' open and nothing is raised if it was not.
        On Error Resume Next
        FileClose(j)

    End Sub

End Module
