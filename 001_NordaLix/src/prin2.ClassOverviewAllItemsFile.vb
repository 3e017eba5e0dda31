' Writes a class-by-class timetable as a comma-delimited text file, with quoted fields, using the
' VB file I/O functions Write and WriteLine. There are up to two header rows, day labels and then
' period or band labels. After them, each class gets up to four rows, for subject, teacher, room
' and class name. Their order comes from gintCCflg. Every cell is filled by calling sPCLSJCRLT,
' which loads the shared WK record for one class, day and hour before a name is looked up. File
' errors are turned into messages, some of which offer a retry.
Partial Module prin2

#Region "クラス別授業時間割表"
    Public Sub prnClsKekaRanFA()
        Dim strwork, strT, strR As String
        Dim wCLS As String

        Dim WK As tblCRLTStar
        WK = New tblCRLTStar

        Dim strFile As String
        ' An empty path from fstrGetPathName means no file was chosen, so the routine leaves
        ' before any file is opened.
        strFile = MainAndSub.fstrGetPathName(-8, "クラス一覧.txt")
        If strFile = "" Then Exit Sub
        ' The data section depends on WKPrnTable, which holds its entry count at index 0 and the
        ' class entries at 1 and above.
        Call sPCLSJCount(WKintPrnOptClass) '出力クラス数

        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99

        Dim x, i, j, k, iHE As Integer
        Dim FileNumber As Integer
        Dim strPrnSP() As String
        Dim [iF] As Integer

        Dim strFname As String
        strFname = strFile
        ' The error handler is set only after this point, so a failure during the path lookup is
        ' not handled here.
        FileNumber = FreeFile()
        On Error GoTo ERR_Renamed
        FileOpen(FileNumber, strFname, OpenMode.Output)

        WriteLine(FileNumber, "＜クラスの授業時間割一覧＞")

        'ヘッダー部
        ReDim strPrnSP(255)
        ' The array has 256 slots, indexes 0 to 255, and the header reads indexes 1 to
        ' gintDay*gintHour, so that product must stay at 255 or below.
        strPrnSP = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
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

        ' Each day label goes in the first period slot of its day block, and the other slots stay
        ' blank. For example, with gintHour = 6, day 1 lands at 1, day 2 at 7 and day 3 at 13.
        For i = 1 To gintDay
            If gintCSVDATE = 1 Then
                strPrnSP(1 + (i - 1) * gintHour) = gstrCSVDATE(i)
            Else
                strPrnSP(1 + (i - 1) * gintHour) = gstrDay(i)
            End If
        Next i
        ' The day label row is written only when band mode is off.
        If gintOBIFLG <= 0 Then
            ' The leading blank field fills the first column, where data rows hold the class name
            ' or sPH.
            Write(FileNumber, " ")
            For j = 1 To gintDay * gintHour
                Write(FileNumber, strPrnSP(j))
            Next
            WriteLine(FileNumber, "")
        End If


        'ヘッダー部　ここまで

        'データ部　項目毎　クラス数だけループ
        strPrnSP = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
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

        ' The second header row starts here and has one field per day and period, in the same
        ' order as the data cells.
        Write(FileNumber, " ")


        For i = 1 To gintDay
            For iHE = 1 To gintHour
                ' In band mode, each cell shows its band number from gintobiNum, or a blank when
                ' the number is 0 or less.
                If gintOBIFLG > 0 Then
                    '帯に組むフラグを持ってたら
                    k = gintobiNum(i, iHE)
                    If k > 0 Then
                        Write(FileNumber, Trim(Str(k)))
                    Else
                        Write(FileNumber, " ")
                    End If
                Else
                    Write(FileNumber, gstrHour(iHE))
                End If
            Next iHE
        Next i
        WriteLine(FileNumber, "")

        If WKPrnTable(0).iNum > 0 Then
            For i = 1 To WKPrnTable(0).iNum
                ' x indexes Class_Renamed and is used only for the class name label.
                x = WKPrnTable(i).iNum

                ' j is a row position from 1 to 4. Subject, teacher, class name and room are
                ' written at the position given by gintCCflg(1), (2), (3) and (4). For example,
                ' flags (2,1,4,3) give teacher, subject, room, then class name. A flag outside 1
                ' to 4 never matches, so that row is left out.
                For j = 1 To 4
                    If gintCCflg(1) = j Then
                        '教科書き込み
                        If j = 1 And WKPrnTable(i).iCNT = 1 Then
                            Write(FileNumber, sPH & Trim(Class_Renamed(x).strName))
                        Else
                            Write(FileNumber, sPH)
                        End If

                        For [iF] = 1 To gintDay
                            For iHE = 1 To gintHour
                                ' Each call refills WK with the lesson, teacher and room indexes
                                ' and sName for this cell. Each row block calls it again for the
                                ' same cell.
                                Call sPCLSJCRLT([iF], iHE, WKPrnTable(i), WK) 'TBLCLSに授業時間インデックス書込

                                ' gintCSVRYAKU selects the name form: 0 uses strName, 1 uses
                                ' strName1 and 2 uses strName2.
                                Select Case gintCSVRYAKU

                                    Case 0
                                        strwork = fstrMoji(Lesson(WK.intL).strName, gintLetters, 1)
                                    Case 1
                                        strwork = fstrMoji(Lesson(WK.intL).strName1, gintLetters, 1)
                                    Case 2
                                        strwork = fstrMoji(Lesson(WK.intL).strName2, gintLetters, 1)
                                End Select

                                ' sPH is added only to non-empty names, so a free period stays an
                                ' empty field.
                                If Not strwork = "" Then
                                    strwork = (sPH & strwork)
                                End If

                                Write(FileNumber, strwork)
                            Next iHE
                        Next [iF]
                        WriteLine(FileNumber, "")


                    End If
                    ' The teacher row has the same layout as the subject row but reads Teach
                    ' through WK.intT.
                    If gintCCflg(2) = j Then

                        If j = 1 And WKPrnTable(i).iCNT = 1 Then
                            Write(FileNumber, sPH & Trim(Class_Renamed(x).strName))
                        Else
                            Write(FileNumber, sPH)
                        End If

                        For [iF] = 1 To gintDay
                            For iHE = 1 To gintHour
                                Call sPCLSJCRLT([iF], iHE, WKPrnTable(i), WK) 'TBLCLSに授業時間インデックス書込

                                Select Case gintCSVRYAKU

                                    Case 0
                                        strT = fstrMoji(Teach(WK.intT).strName, gintLetters, 1)
                                    Case 1
                                        strT = fstrMoji(Teach(WK.intT).strName1, gintLetters, 1)
                                    Case 2
                                        strT = fstrMoji(Teach(WK.intT).strName2, gintLetters, 1)
                                End Select

                                If Not strT = "" Then
                                    strT = (sPH & strT)
                                End If

                                Write(FileNumber, strT)
                            Next iHE
                        Next [iF]
                        WriteLine(FileNumber, "")

                    End If
                    ' The room row is placed by gintCCflg(4) and reads Room through WK.intR.
                    If gintCCflg(4) = j Then
                        If j = 1 And WKPrnTable(i).iCNT = 1 Then
                            Write(FileNumber, sPH & Trim(Class_Renamed(x).strName))
                        Else
                            Write(FileNumber, sPH)
                        End If

                        For [iF] = 1 To gintDay
                            For iHE = 1 To gintHour
                                Call sPCLSJCRLT([iF], iHE, WKPrnTable(i), WK) 'TBLCLSに授業時間インデックス書込

                                Select Case gintCSVRYAKU

                                    Case 0
                                        strR = fstrMoji(Room(WK.intR).strName, gintLetters, 1)
                                    Case 1
                                        strR = fstrMoji(Room(WK.intR).strName1, gintLetters, 1)
                                    Case 2
                                        strR = fstrMoji(Room(WK.intR).strName2, gintLetters, 1)
                                End Select

                                If Not strR = "" Then
                                    strR = (sPH & strR)
                                End If

                                Write(FileNumber, strR)
                            Next iHE
                        Next [iF]
                        WriteLine(FileNumber, "")
                    End If

                    ' The class row uses WK.sName as it is, with no choice of name form, and is
                    ' placed by gintCCflg(3).
                    If gintCCflg(3) = j Then
                        If j = 1 And WKPrnTable(i).iCNT = 1 Then
                            Write(FileNumber, sPH & Trim(Class_Renamed(x).strName))
                        Else
                            Write(FileNumber, sPH)
                        End If


                        For [iF] = 1 To gintDay
                            For iHE = 1 To gintHour
                                Call sPCLSJCRLT([iF], iHE, WKPrnTable(i), WK) 'TBLCLSに授業時間インデックス書込
                                wCLS = fstrMoji(WK.sName, gintLetters, 1)

                                If Not wCLS = "" Then
                                    wCLS = (sPH & wCLS)
                                End If

                                Write(FileNumber, wCLS)
                            Next iHE
                        Next [iF]
                        WriteLine(FileNumber, "")
                    End If

                Next j

            Next i
        End If
        'データ部　ここまで

        FileClose(FileNumber)

        ' The completion message appears only when GBolTextFile is True.
        If GBolTextFile = True Then
            MsgBox(printEnd, , "終了")
        End If
        Exit Sub

ERR_Renamed:

        ' Each file error number is mapped to its own message. Apart from the retry cases, the
        ' routine then closes the file and returns.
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
                ' For error 70, choosing Retry clears the error and Resume runs the failed
                ' statement again, such as FileOpen or a Write. Choosing Cancel falls through to
                ' the close.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume '繰り返す
                End If
                Err.Clear()
            ' Errors 68 and 71 offer the same retry as error 70.
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume '繰り返す
                End If
                Err.Clear()
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select
        ' Resume Next stops FileClose from entering the handler again when the file was never
        ' opened or is already in a failed state.
        On Error Resume Next '複数発生時に無視して先に進む
        FileClose(FileNumber)
        Exit Sub
    End Sub
#End Region

End Module
