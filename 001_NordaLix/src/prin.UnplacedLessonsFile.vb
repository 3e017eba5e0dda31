' Exports the lessons that could not be placed (the NOKORI table, whose element 0 holds the count)
' to a text file whose path comes from fstrGetPathName. Both routines walk the same rows and pick
' the same columns. prnNokoriKekaF writes each field itself through the shared GObjTextWriter.
' prnNokoriKekaF2 opens a numbered file with FileOpen and lets the runtime WriteLine quote and
' separate the fields. Each row takes names from Sentaku or JUGYO, then from Teach, Lesson,
' Class_Renamed and Room through the row's stored indexes, and gintprnRYAKU chooses which name
' field is read. A failed open has its own handler that shows a message and can retry, while any
' later error closes the file and is rethrown to the caller.
Partial Module prin
    ''' <summary>
    ''' Writes the unplaced lessons as quoted, comma-separated lines in the encoding of the other
    ''' text outputs (Shift-JIS on Japanese Windows). An empty path from the dialog means nothing
    ''' is written. The column names follow gintprnRYAKU: 0 uses
    ''' strName, 1 uses strName1, 2 uses strName2.
    ''' </summary>
    Public Sub prnNokoriKekaF()

        Dim intIndex As Integer
        Dim strPath, strFlName As String
        Dim strFileName As String
        Dim s As Integer

        ' Default file name offered to fstrGetPathName; the file actually written is whatever path
        ' it returns.
        strFlName = "残り駒.txt"

        strPath = fstrGetPathName(-8, strFlName)

        If strPath = "" Then Exit Sub   'キャンセル押下

        strFileName = strPath   '130422

        ' 結果をテキストファイルに書き込み
        On Error GoTo GerrorE        '130422
        ' Passing False overwrites any existing file. Only this open is covered by GerrorE. Errors
        ' while writing go to L1, which closes the file and passes the error on to the caller.
        GObjTextWriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.Default)
        On Error GoTo L1

        GObjTextWriter.WriteLine("＜残り駒＞")
        GObjTextWriter.WriteLine("""授業ＩＤ"",""選択授業"",""先生名"",""科目名"",""クラス名"",""教室名""")

        ' NOKORI(0).intNum holds the row count, and rows start at index 1. With a count of 0 the
        ' loop is skipped, and the file still gets the header and the total line.
        For intIndex = 1 To NOKORI(0).intNum
            '選択授業の回避 130805
            Select Case gintprnRYAKU
                Case 0
                    ' Ktype 1 marks a selected lesson: intNum indexes Sentaku, intJnum picks its
                    ' entry in JName, and the Sentaku name fills the second column. Any other
                    ' Ktype reads intNum as an index into JUGYO and writes a single space as the
                    ' second column.
                    If NOKORI(intIndex).Ktype = 1 Then
                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum) & """,""" &
                                                Sentaku(NOKORI(intIndex).intNum).strName & """,""" &
                                                Teach(NOKORI(intIndex).intT).strName & """,""" & Lesson(NOKORI(intIndex).intL).strName & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName & """,""" & Room(NOKORI(intIndex).intR).strName & """")
                    Else
                        ' For a JUGYO lesson X with teacher T, subject L, class C and room R, this
                        ' writes "X"," ","T","L","C","R", with each field in double quotes and
                        ' comma-separated. Fields are not trimmed, so any padding in the stored
                        ' names reaches the file.
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(intIndex).intNum).strName & ""","" "",""" &
                                                Teach(NOKORI(intIndex).intT).strName & """,""" & Lesson(NOKORI(intIndex).intL).strName & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName & """,""" & Room(NOKORI(intIndex).intR).strName & """")
                    End If
                ' Same layout as case 0, but reads strName1 from Teach, Lesson, Class_Renamed and
                ' Room. The Sentaku and JUGYO names stay strName in every case.
                Case 1
                    If NOKORI(intIndex).Ktype = 1 Then
                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum) & """,""" &
                                                Sentaku(NOKORI(intIndex).intNum).strName & """,""" &
                                                Teach(NOKORI(intIndex).intT).strName1 & """,""" & Lesson(NOKORI(intIndex).intL).strName1 & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName1 & """,""" & Room(NOKORI(intIndex).intR).strName1 & """")
                    Else
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(intIndex).intNum).strName & ""","" "",""" &
                                                Teach(NOKORI(intIndex).intT).strName1 & """,""" & Lesson(NOKORI(intIndex).intL).strName1 & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName1 & """,""" & Room(NOKORI(intIndex).intR).strName1 & """")
                    End If
                ' Same layout again, reading strName2 from the four lookup tables.
                Case 2
                    If NOKORI(intIndex).Ktype = 1 Then
                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum) & """,""" &
                                                Sentaku(NOKORI(intIndex).intNum).strName & """,""" &
                                                Teach(NOKORI(intIndex).intT).strName2 & """,""" & Lesson(NOKORI(intIndex).intL).strName2 & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName2 & """,""" & Room(NOKORI(intIndex).intR).strName2 & """")
                    Else
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(intIndex).intNum).strName & ""","" "",""" &
                                                Teach(NOKORI(intIndex).intT).strName2 & """,""" & Lesson(NOKORI(intIndex).intL).strName2 & """,""" &
                                                Class_Renamed(NOKORI(intIndex).intC).strName2 & """,""" & Room(NOKORI(intIndex).intR).strName2 & """")
                    End If
            End Select
            s = s + 1
        Next
        ' The total is taken from gintNOKORI as it stands rather than from NOKORI(0).intNum.
        GObjTextWriter.WriteLine("""残り駒の総合計数"",""" & CStr(gintNOKORI) & """")
        GObjTextWriter.Close()      '130422
        ' The completion message appears only when GBolTextFile is set, and the file is already
        ' closed either way.
        If GBolTextFile Then MsgBox(printEnd, , "終了")
        Exit Sub         '130422
L1:
        ' Err.GetException recovers the exception behind the current error, so it can be rethrown
        ' after the writer is closed and no open handle is left on the target file.
        Dim exWrite As Exception = Err.GetException()
        GObjTextWriter.Close()
        Throw exWrite

GerrorE:            '130422
        ' Reached only when the open fails. Each case shows a message and clears the error, and
        ' the sub then ends without output and without raising anything to the caller.
        Select Case Err.Number      '130422

            Case 53     '130422
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55     '130422
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57     '130422
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61     '130422
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70     '130422
                ' Retry runs Resume, which re-executes the failing statement, the StreamWriter
                ' open. Cancel clears the error and the sub ends.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71     '130422
                ' Same retry-or-cancel choice as above, here for a disk that is not ready.
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76     '130422
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else       '130422
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select      '130422

    End Sub
    ''' <summary>
    ''' Writes the same unplaced-lesson list as prnNokoriKekaF, offering the same default file name.
    ''' It uses the Visual Basic file-number functions instead of the shared StreamWriter, so
    ''' quoting and separators come from the runtime WriteLine.
    ''' </summary>
    Public Sub prnNokoriKekaF2()      '131219

        Dim intIndex, iintPtr As Integer
        Dim strPath, strFlName As String
        Dim strFileName As String
        Dim s As Integer                        ' 070322

        strFlName = "残り駒.txt"

        strPath = fstrGetPathName(-8, strFlName)

        If strPath = "" Then Exit Sub   'キャンセル押下

        strFileName = strPath   '130422

        ' 結果をテキストファイルに書き込み
        iintPtr = FreeFile()        '130422
        On Error GoTo GerrorF        '130422
        ' OpenMode.Output replaces any existing file. Only this open goes to GerrorF; later write
        ' errors go to L1, which closes the file and passes the error on to the caller.
        FileOpen(iintPtr, strFileName, OpenMode.Output)     '130422
        On Error GoTo L1

        WriteLine(iintPtr, "＜残り駒＞")
        ' The runtime WriteLine wraps each string argument in quotes and separates arguments with
        ' commas, so this header matches the hand-quoted header of prnNokoriKekaF.
        WriteLine(iintPtr, "授業ＩＤ", "選択授業", "先生名", "科目名", "クラス名", "教室名")

        For intIndex = 1 To NOKORI(0).intNum
            '選択授業の回避 130805
            Select Case gintprnRYAKU
                Case 0
                    If NOKORI(intIndex).Ktype = 1 Then
                        ' Unlike prnNokoriKekaF, every name passes through Trim, so leading and
                        ' trailing spaces are dropped before WriteLine quotes it.
                        WriteLine(iintPtr, Trim(Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum)), Trim(Sentaku(NOKORI(intIndex).intNum).strName), Trim(Teach(NOKORI(intIndex).intT).strName), Trim(Lesson(NOKORI(intIndex).intL).strName),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName), Trim(Room(NOKORI(intIndex).intR).strName))
                    Else
                        ' The literal space is written as a quoted single space, matching the
                        ' blank second column that prnNokoriKekaF writes for non-selected lessons.
                        WriteLine(iintPtr, Trim(JUGYO(NOKORI(intIndex).intNum).strName), " ", Trim(Teach(NOKORI(intIndex).intT).strName), Trim(Lesson(NOKORI(intIndex).intL).strName),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName), Trim(Room(NOKORI(intIndex).intR).strName))
                    End If
                Case 1
                    If NOKORI(intIndex).Ktype = 1 Then
                        WriteLine(iintPtr, Trim(Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum)), Trim(Sentaku(NOKORI(intIndex).intNum).strName), Trim(Teach(NOKORI(intIndex).intT).strName1), Trim(Lesson(NOKORI(intIndex).intL).strName1),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName1), Trim(Room(NOKORI(intIndex).intR).strName1))
                    Else
                        WriteLine(iintPtr, Trim(JUGYO(NOKORI(intIndex).intNum).strName), " ", Trim(Teach(NOKORI(intIndex).intT).strName1), Trim(Lesson(NOKORI(intIndex).intL).strName1),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName1), Trim(Room(NOKORI(intIndex).intR).strName1))
                    End If
                Case 2
                    If NOKORI(intIndex).Ktype = 1 Then
                        WriteLine(iintPtr, Trim(Sentaku(NOKORI(intIndex).intNum).JName(NOKORI(intIndex).intJnum)), Trim(Sentaku(NOKORI(intIndex).intNum).strName), Trim(Teach(NOKORI(intIndex).intT).strName2), Trim(Lesson(NOKORI(intIndex).intL).strName2),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName2), Trim(Room(NOKORI(intIndex).intR).strName2))
                    Else
                        WriteLine(iintPtr, Trim(JUGYO(NOKORI(intIndex).intNum).strName), " ", Trim(Teach(NOKORI(intIndex).intT).strName2), Trim(Lesson(NOKORI(intIndex).intL).strName2),
                                         Trim(Class_Renamed(NOKORI(intIndex).intC).strName2), Trim(Room(NOKORI(intIndex).intR).strName2))
                    End If
            End Select
            s = s + 1
        Next

        ' gintNOKORI is passed as a number, and WriteLine writes numbers without quotes. A total
        ' of 5 therefore ends the line as ,5 here, while prnNokoriKekaF writes ,"5".
        WriteLine(iintPtr, "残り駒の総合計数", gintNOKORI)    '051110
        FileClose(iintPtr)
        If GBolTextFile Then MsgBox(printEnd, , "終了")
        Exit Sub            '130422
L1:
        Dim exWrite As Exception = Err.GetException()
        ' The file number is released before rethrowing, so it is not left open for a later call.
        FileClose(iintPtr)
        Throw exWrite

GerrorF:            '130422
        ' Same handling as GerrorE. Only the FileOpen reaches this handler, and Retry in the disk
        ' cases runs that FileOpen again.
        Select Case Err.Number      '130422

            Case 53     '130422
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55     '130422
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57     '130422
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61     '130422
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70     '130422
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71     '130422
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76     '130422
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else       '130422
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
        End Select      '130422
    End Sub
End Module
