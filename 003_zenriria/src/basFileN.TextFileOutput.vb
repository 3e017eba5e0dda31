' Writes three comma-separated text reports of lesson hours to a file the user picks: a per-class
' table of deviations from per-lesson averages, a per-class lesson listing and a per-teacher
' lesson listing. Each routine presets a default file name on both dialogs and asks for a path
' with fstrGetPathName, where an empty path cancels. It then calls subJikanSu, opens the file
' under an error handler, and fills shared arrays with subClsNenRan, subClsNen or subTeaNen for
' each class or teacher whose print flag is 1. Hours are held in tenths, so they are divided by 10
' before output. Each routine ends by closing frmMsg, restoring the cursor and confirming.
Partial Module basFileN







    ''' <summary>
    ''' Builds the deviation table: each selected class's hours per lesson minus that lesson's
    ''' average across classes, plus the same for the total column.
    ''' </summary>
    Public Sub prnCALALLCLSFDF()
        '*****************************************************************
        '*
        '*      機能            { クラス別集計一覧表(クラス別)         }
        '*
        '*****************************************************************

        Dim i3, icc, jyc, CpCnt, i5 As Object
        Dim i2, j2, j4, j5, j6, gcc, l2 As Short
        Dim CSVFILE, CSVPATH, gstrctmp, gstrctmp2 As String

        MdiStartForm.cdlgMdiOpen.FileName = "時数集計一覧表(偏差).txt"
        MdiStartForm.cdlgMdiSave.FileName = "時数集計一覧表(偏差).txt"

        CSVPATH = fstrGetPathName(gconstFilePrint)

        ' An empty path ends the routine before the cursor changes or any file is opened.
        If CSVPATH = "" Then
            Exit Sub
        End If

        ' The hourglass is set before the open, so the error label restores the default cursor.
        SetMousePtr(gintMOUSE_HOURGLASS)

        Call subJikanSu()

        CSVFILE = CSVPATH

        i3 = FreeFile()

        ' Only FileOpen is covered by the handler; after On Error GoTo 0, later errors do not
        ' reach the label.
        On Error GoTo Err_prnCALALLCLSF_Open
        FileOpen(i3, CSVFILE, OpenMode.Output)
        On Error GoTo 0

        ' Allocate space for the array.

        ReDim CalALL(ClassCountMax + 1, LessonNameCount + 1)

        ' Row 0 holds lesson names and column 0 holds class names and totals. Marking cell (0,0)
        ' non-empty makes the average and output loops treat the total column and the header row
        ' as present.
        CalALL(0, 0).iNUM = 0
        CalALL(0, 0).sNAME = "."
        j2 = 0

        l2 = 0
        ' j2 and the shared gintDONE count the classes loaded into CalALL.
        For i2 = 1 To ClassCountMax
            If gintPrnOptClass(i2) = 1 Then
                subClsNenRan(i2)

                j2 = j2 + 1
                gintDONE = gintDONE + 1
            End If
        Next

        ReDim LessonAverages(LessonNameCount + 1)

        ' For each column, only classes with a positive count go into the average, so classes
        ' without that lesson do not lower it. For example, 350 and 300 give 35.0 and 30.0, which
        ' average to 32.5.
        For j5 = 0 To LessonNameCount
            ClassHoursSum = 0
            ClassHoursCount = 0
            ClassHoursAverage = 0

            For i5 = 1 To ClassCountMax

                If CalALL(0, j5).sNAME <> "" Then

                    CpCnt = CalALL(i5, j5).iCNT

                    If CpCnt > 0 Then

                        ClassHoursSum = ClassHoursSum + CpCnt / 10
                        ClassHoursCount = ClassHoursCount + 1
                    End If

                End If

            Next

            ' With no contributing class, the entry stays 0 from the ReDim, so deviations in that
            ' column equal the raw hours.
            If ClassHoursCount > 0 Then
                LessonAverages(j5) = ClassHoursSum / ClassHoursCount
            End If

        Next

        ' l2 counts lesson columns whose header iNUM is positive.
        For j5 = 1 To LessonNameCount
            If CalALL(0, j5).iNUM > 0 Then
                l2 = l2 + 1
            End If
        Next

        j4 = 0
        gstrctmp = (PeriodStart & "/" & PeriodStartDay)
        gstrctmp2 = (PeriodEnd & "/" & PeriodEndDay)
        ' ﾍｯﾀﾞｰ部の出力
        WriteLine(i3, "＜年間授業実績一覧表(偏差)＞", TAB(), TAB(), "計算期間", " ( ", gstrctmp, " から ", gstrctmp2, "まで )")
        ' 空白行
        WriteLine(i3, "")

        j6 = 0
        gcc = 0
        ' A row is written only for entries with a name in column 0, which includes header row 0.
        For jyc = 0 To ClassCountMax
            If CalALL(jyc, 0).sNAME <> "" Then
                gcc = gcc + 1
                j4 = 0
                For icc = 0 To LessonNameCount
                    ' ﾌﾟﾘｰﾝﾄ出力
                    If (icc = 0) Then
                        If (jyc = 0) Then
                            ' The header row starts with a blank cell and the total label, and the
                            ' following cells write the lesson names.
                            Write(i3, "　", " 合 計 ")
                        Else
                            ' A negative result already carries its minus sign from the format.
                            ' Other results get a literal plus: 35.0 - 32.5 gives "+2.5", 30.0 -
                            ' 32.5 gives "-2.5" and zero gives "+0.0".
                            If CalALL(jyc, icc).iCNT / 10 - LessonAverages(0) < 0 Then
                                Write(i3, CalALL(jyc, icc).sNAME, Trim(Format((CalALL(jyc, icc).iCNT / 10 - LessonAverages(0)), "####0.0")))
                            Else
                                Write(i3, CalALL(jyc, icc).sNAME, Trim(Format((CalALL(jyc, icc).iCNT / 10 - LessonAverages(0)), "+####0.0")))
                            End If
                        End If
                        j4 = j4 + 1
                    Else

                        ' Columns with no lesson name in row 0 are skipped in every row, so data
                        ' cells stay under their headers.
                        If CalALL(0, icc).sNAME <> "" Then

                            If (jyc = 0) Or (icc = 0) Then
                                Write(i3, CalALL(jyc, icc).sNAME)
                            Else
                                If CalALL(jyc, icc).iCNT / 10 - LessonAverages(icc) < 0 Then
                                    Write(i3, Trim(Format((CalALL(jyc, icc).iCNT / 10 - LessonAverages(icc)), "####0.0")))
                                Else
                                    Write(i3, Trim(Format((CalALL(jyc, icc).iCNT / 10 - LessonAverages(icc)), "+####0.0")))
                                End If
                            End If
                            j4 = j4 + 1
                        End If

                    End If
                Next
                ' A WriteLine with no values ends the record that the preceding Write calls built.
                WriteLine(i3)
            End If
        Next

        FileClose(i3)
        '*****************************************************************
        '       ﾒｯｾｰｼﾞ表示の消去
        '*****************************************************************
        With frmMsg
            ' Stops the timer and hides and closes the progress message form.
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With


        SetMousePtr(gintMOUSE_DEFAULT)

        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", MsgBoxStyle.OkOnly, "出力終了")

        Exit Sub

' This label is reached only when FileOpen fails.
Err_prnCALALLCLSF_Open:

        SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", MsgBoxStyle.OkOnly, "オープンエラー")
        Err.Clear()


    End Sub
    ''' <summary>
    ''' Writes a block per selected class: the class name, a header, then one row per lesson with
    ''' teacher, hours and hours divided by 35. Returns False on a cancelled path or a failed open,
    ''' and True otherwise.
    ''' </summary>
    Public Function prnCALCLSF() As Boolean
        '*****************************************************************
        '*
        '*      機能            { クラスの時数プライマリーデータ作成         }
        '*
        '*****************************************************************

        Dim CSVFILE, CSVPATH, gstrctmp, gstrctmp2 As String
        Dim gbytNum, icc, hcc As Short
        Dim i3 As Object
        Dim sTotal As Double

        MdiStartForm.cdlgMdiOpen.FileName = "クラスの時数.txt"
        MdiStartForm.cdlgMdiSave.FileName = "クラスの時数.txt"

        CSVPATH = fstrGetPathName(gconstFilePrint)

        If CSVPATH = "" Then
            prnCALCLSF = False
            Exit Function
        End If

        Call subJikanSu()

        CSVFILE = CSVPATH


        i3 = FreeFile()


        On Error GoTo Err_prnCALFILE_Open
        FileOpen(i3, CSVFILE, OpenMode.Output)
        On Error GoTo 0


        gstrctmp = (PeriodStart & "/" & PeriodStartDay)
        gstrctmp2 = (PeriodEnd & "/" & PeriodEndDay)
        ' ﾍｯﾀﾞｰ部の出力
        WriteLine(i3, "＜クラスの年間授業実績＞", TAB(), TAB(), "計算期間", " ( ", gstrctmp, " から ", gstrctmp2, "まで )")
        ' 空白行
        WriteLine(i3, "")


        ' The hourglass is set after the open, so the error path leaves the cursor as it was.
        SetMousePtr(gintMOUSE_HOURGLASS)

        ' gbytNum is non-zero only after a block has been written, so each later block first
        ' writes the previous block's total and a blank line.
        gbytNum = 0
        For icc = 1 To ClassCountMax
            If gintPrnOptClass(icc) = 1 Then
                Call subClsNen(icc)
                If (gbytNum) <> 0 Then
                    gbytNum = gbytNum + 1
                    WriteLine(i3, "合計時間", Format(sTotal, "#,##0.0"))
                    WriteLine(i3, " ")
                    sTotal = 0
                End If
                gbytNum = gbytNum + 2
                WriteLine(i3, "クラス名", Trim(strCname(icc)))
                gbytNum = gbytNum + 1
                WriteLine(i3, "科目名", "先生名", "授業実績時数", "授業時数/35h")

                ' Name fields are converted to strings and trimmed of padding. For example,
                ' intTimes 700 prints as 70.0 hours and 2.0 in the /35h column.
                For hcc = 1 To ClassLessonMax
                    WriteLine(i3, Trim(New String(ClassLessons(hcc).strLname)), Trim(New String(ClassLessons(hcc).strTname)), Format(ClassLessons(hcc).intTimes / 10, "#,##0.0"), Format(ClassLessons(hcc).intTimes / 350, "#,##0.0"))
                Next

                ' Entry 0 carries the class total, which is held until the next block starts or
                ' the loop ends.
                sTotal = ClassLessons(0).intTimes / 10

                gintDONE = gintDONE + 1

            End If

        Next

        ' The last block's total is written here; with no class selected, this prints 0.0.
        WriteLine(i3, "合計時間", Format(sTotal, "#,##0.0"))

        sTotal = 0
        '*****************************************************************
        '       ﾒｯｾｰｼﾞ表示の消去
        '*****************************************************************
        With frmMsg
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With


        SetMousePtr(gintMOUSE_DEFAULT)

        FileClose(i3)

        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", MsgBoxStyle.OkOnly, "出力終了")

        prnCALCLSF = True

        Exit Function

Err_prnCALFILE_Open:

        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", MsgBoxStyle.OkOnly, "オープンエラー")
        Err.Clear()
        prnCALCLSF = False

    End Function
    ''' <summary>
    ''' Same layout as prnCALCLSF, but it walks the teachers flagged in gintPrnOptTeach and fills
    ''' TeacherLessonRecords through subTeaNen. The second column is the class name instead of the
    ''' teacher name.
    ''' </summary>
    Public Function prnCALTEAF() As Boolean
        '*****************************************************************
        '*
        '*      機能            { 先生の時数プライマリーデータ作成         }
        '*
        '*****************************************************************

        Dim CSVFILE, CSVPATH, gstrctmp, gstrctmp2 As String
        Dim gbytNum, icc, hcc As Short
        Dim i3 As Object
        Dim sTotal As Double

        MdiStartForm.cdlgMdiOpen.FileName = "先生の時数.txt"
        MdiStartForm.cdlgMdiSave.FileName = "先生の時数.txt"

        CSVPATH = fstrGetPathName(gconstFilePrint)

        If CSVPATH = "" Then
            prnCALTEAF = False
            Exit Function
        End If

        Call subJikanSu()

        CSVFILE = CSVPATH

        i3 = FreeFile()

        On Error GoTo Err_prnCALTEAF_Open
        FileOpen(i3, CSVFILE, OpenMode.Output)
        On Error GoTo 0


        gstrctmp = (PeriodStart & "/" & PeriodStartDay)
        gstrctmp2 = (PeriodEnd & "/" & PeriodEndDay)
        ' ﾍｯﾀﾞｰ部の出力
        WriteLine(i3, "＜先生の年間授業実績＞", TAB(), TAB(), "計算期間", " ( ", gstrctmp, " から ", gstrctmp2, "まで )")
        ' 空白行
        WriteLine(i3, "")


        SetMousePtr(gintMOUSE_HOURGLASS)

        gbytNum = 0
        For icc = 1 To TeacherCount
            If gintPrnOptTeach(icc) = 1 Then
                Call subTeaNen(icc)
                If (gbytNum) <> 0 Then
                    gbytNum = gbytNum + 1
                    WriteLine(i3, "合計時間", Format(sTotal, "#,##0.0"))
                    WriteLine(i3, " ")
                    sTotal = 0
                End If
                gbytNum = gbytNum + 2

                WriteLine(i3, "先生名", Trim(strTname(icc)))

                gbytNum = gbytNum + 1
                WriteLine(i3, "科目名", "クラス名", "授業実績時数", "授業時数/35h")

                ' gintTeajyuKMAX bounds the rows of the current teacher, and entry 0 again holds
                ' the total.
                For hcc = 1 To gintTeajyuKMAX
                    WriteLine(i3, Trim(New String(TeacherLessonRecords(hcc).strLname)), Trim(New String(TeacherLessonRecords(hcc).strCname)), Format(TeacherLessonRecords(hcc).intTimes / 10, "#,##0.0"), Format(TeacherLessonRecords(hcc).intTimes / 350, "#,##0.0"))
                Next

                sTotal = TeacherLessonRecords(0).intTimes / 10

                gintDONE = gintDONE + 1

            End If

        Next

        WriteLine(i3, "合計時間", Format(sTotal, "#,##0.0"))

        sTotal = 0
        '*****************************************************************
        '       ﾒｯｾｰｼﾞ表示の消去
        '*****************************************************************
        With frmMsg
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With


        SetMousePtr(gintMOUSE_DEFAULT)

        FileClose(i3)

        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", MsgBoxStyle.OkOnly, "出力終了")

        prnCALTEAF = True

        Exit Function

Err_prnCALTEAF_Open:

        ' Returns False without changing the cursor, which is still in its earlier state because
        ' the hourglass is set only after the open.
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", MsgBoxStyle.OkOnly, "オープンエラー")
        Err.Clear()
        prnCALTEAF = False

    End Function
End Module
