' Builds the annual per-class, per-subject lesson-hour table, then either prints it as deviations
' from each subject's average across classes or writes the raw totals to a comma-separated text
' file. Both paths run subJikanSu, rebuild CalALL, and fill one row for each class selected in
' gintPrnOptClass through subClsNenRan. CONFprncal does this rebuild for the file path, and the
' print routine repeats it inline. Row 0 of CalALL is the header holding subject names, and column
' 0 holds each class's name and total. Counts are stored in tenths and divided by 10 for output.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module basFileN
	'集計用
	
	' ===========================================================================*
	'  関 数 名 : prnCALALLCLSDF
	'  機能説明 :「53學級別 年間授業時数」偏差値     20160805
	' ===========================================================================*
	Public Sub prnCALALLCLSDF()
		Dim CM As Object 'floatにしようとしたところ、objectでないとグレー文字。int等にすると黒で反応するがdefine中に宣言があるため※x68
		Dim LSN As Object ' 追加 20171130
		Dim CN As Short
		Dim LN As Short
		Dim CL As Short
		Dim M As Single
		Dim N As Single
		Dim RMI As Single
		Dim CPCS As Short
		Dim CPLS As Short
        SetMousePtr(gintMOUSE_HOURGLASS)
        prnInit()                           'プリンターの設定
		
        subJikanSu()       '52  クラス単位の時数集計処理
        ' ReDim without Preserve gives a fresh array, so the table holds only what the
        ' subClsNenRan calls below fill in. The "." in cell (0,0) makes header row 0 and total
        ' column 0 pass the non-empty-name checks further down.
        ReDim CalALL(ClassCountMax + 1, LessonNameCount + 1)
        CalALL(0, 0).iNUM = 0 '時間割のクリア
        CalALL(0, 0).sNAME = "." '時間割のクリア
		CPCS = 0
		CPLS = 0
		' CPCS counts the selected classes and sizes the rows of the printed grid.
		For CN = 1 To ClassCountMax '印刷順(クラス数カウント）
			If (gintPrnOptClass(CN) = 1) Then
                subClsNenRan(CN) ''53  クラス別年間数字列⇒計算後、普通文字に還元
				CPCS = CPCS + 1
				gintDONE = gintDONE + 1
			End If
		Next CN
		
		' 科目数カウント
        ReDim LessonAverages(LessonNameCount + 1)

        ' Averages each column, with column 0 as the class total, over classes whose count is
        ' positive. Zero or negative counts are left out of both the sum and the divisor. A column
        ' where no class qualifies keeps the average 0 from the ReDim.
        For LN = 0 To LessonNameCount
            ClassHoursSum = 0
            ClassHoursCount = 0
            ClassHoursAverage = 0
            For CM = 1 To ClassCountMax
                If CalALL(0, LN).sNAME <> "" Then
                    LSN = CalALL(CM, LN).iCNT
                    If LSN > 0 Then
                        ' Example: counts 320 and 350 give 32.0 + 35.0, which averages to 33.5.
                        ClassHoursSum = ClassHoursSum + (LSN / 10) '授業数合計　20171127　１０倍（LSN / 10）修正
                        ClassHoursCount = ClassHoursCount + 1 '科目数が有る
                    End If
                End If
            Next CM
            If ClassHoursCount > 0 Then
                LessonAverages(LN) = ClassHoursSum / ClassHoursCount
            End If
        Next LN

        ' CPLS counts subjects with a positive iNUM in the header row and sets the number of
        ' subject columns in the grid width.
        For LN = 1 To LessonNameCount
            If CalALL(0, LN).iNUM > 0 Then
                CPLS = CPLS + 1 ' 生徒で使う用に結合を解除
            End If
        Next LN

        ' The width splits the printable width into CPLS + 2 cells, one for the class name and one
        ' for the total. The height splits the printable height into CPCS + 6 rows to leave room
        ' for the title. A cell is never taller than 1.2 times its width.
        _cellWidth = (PRINTEVENTAG.PPEV.PageBounds.Width - PRINTEVENTAG.PPEV.PageSettings.Margins.Left * 2) / (CPLS + 2)
		
        _cellHeight = (PRINTEVENTAG.PPEV.PageBounds.Height - PRINTEVENTAG.PPEV.PageSettings.Margins.Top * 2) / (CPCS + 6)
		If _cellHeight > (_cellWidth * 1.2) Then
            _cellHeight = _cellWidth * 1.2
        End If
		
		M = PRINTEVENTAG.PPEV.PageSettings.Margins.Left
		N = PRINTEVENTAG.PPEV.PageSettings.Margins.Top
		' The title font uses the smaller of width/3 and height*1.5.
		If _cellHeight * 1.5 > _cellWidth / 3 Then 'X Y 合わせた
            PRNfont = CFontSize(PRNfont, _cellWidth / 3)
		Else
            PRNfont = CFontSize(PRNfont, _cellHeight * 1.5)
        End If
		' The grid starts two cell heights below the top margin. It has CPLS + 2 columns and CPCS
		' + 1 rows, one for the header plus one per class.
		SenDraw(PrintGraphics, M, _cellHeight * 2 + N, _cellWidth, _cellHeight, CPLS + 2, CPCS + 1)
        CurrentX = M
		CurrentY = N + (_cellHeight * 0.5F)
        FitSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, "＜年間授業実績一覧表(偏差)＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", _cellWidth * (CPLS + 2))
        ' The body font is width/6, capped at height/1.5. RMI keeps this base size so it can be
        ' restored after a long label is shrunk.
        PRNfont = CFontSize(PRNfont, _cellWidth / 4 / 1.5F)
        If _cellHeight / 1.5 < PRNfont.SizeInPoints Then
            PRNfont = CFontSize(PRNfont, _cellHeight / 1.5F)
        End If
        RMI = PRNfont.SizeInPoints

        ' CN is reused here as the printed row index. Row CN sits at N + cellHeight*(CN+1), so the
        ' header row (CM = 0) lands on the grid's top line at two cell heights.
        CN = 0
        For CM = 0 To ClassCountMax
            If (CalALL(CM, 0).sNAME <> "") Then
                CN = CN + 1
                CL = 0
                For LN = 0 To LessonNameCount
                    If (LN = 0) Then
                        CurrentY = N + _cellHeight * (CN + 1)
                        If (CM = 0) Then
                            CurrentX = M + _cellWidth
                            PSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, " 合 計 ")
                        Else
                            ' A name of 4 or more characters is shrunk to RMI*3.6/length. For
                            ' example, a 6-character name gets 0.6 of the base size.
                            If VB.Len(CalALL(CM, LN).sNAME) >= 4 Then
                                PRNfont = CFontSize(PRNfont, RMI * 3.6 / VB.Len(CalALL(CM, LN).sNAME))
                            End If
                            CurrentX = M
                            PSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, CalALL(CM, LN).sNAME)
                            PRNfont = CFontSize(PRNfont, RMI)
                            CurrentX = M + _cellWidth
                            ' Prints the class total minus the average total, right-aligned in 7
                            ' characters. For example, a count of 350 with an average of 33.5
                            ' prints "    1.5".
                            PSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, VB.Right("       " & Format(((CalALL(CM, LN).iCNT) / 10) - (LessonAverages(0)), "####0.0"), 7))
                        End If
                        CL = CL + 1
                    ElseIf CalALL(0, LN).sNAME <> "" Then
                        ' CL advances only for columns whose header name is non-empty, so subjects
                        ' without a name leave no gap in the printed row.
                        CurrentX = M + _cellWidth * (CL + 1)
                        CurrentY = N + _cellHeight * (CN + 1)
                        If ((CM = 0) Or (LN = 0)) Then
                            If VB.Len(CalALL(CM, LN).sNAME) >= 4 Then
                                PRNfont = CFontSize(PRNfont, (RMI * 3.6F) / VB.Len(CalALL(CM, LN).sNAME))
                            End If                            '一行内科目の文字サイズ調整
                            PSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, CalALL(CM, LN).sNAME)
                            PRNfont = CFontSize(PRNfont, RMI)
                        Else
                            ' Each cell prints the class's hours minus that subject's average
                            ' across classes, in the same 7-character format.
                            PSTRMaker((CurrentX), CurrentY, PRNfont, Color.Black, PrintGraphics, VB.Right("       " & Format(((CalALL(CM, LN).iCNT) / 10) - (LessonAverages(LN)), "####0.0"), 7))
                        End If
                        CL = CL + 1
                    End If
                Next LN
            End If
        Next CM
		
		' Closes the progress form and restores the cursor before showing the completion message.
		frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        Call frmMsg.Close() '各印刷後に閉じる(初期化)
        SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("印刷が終了しました", , "印刷終了")
    End Sub
	
	' 【Ｆ】 CSVファイル出力  【会議資料】
	' ===========================================================================*
	Public Function prnCALALLCLSF() As Boolean
		Dim CM As Object
		Dim LN As Short
		Dim CPR As Short
		Dim CPT As Short '追加 20171130
		Dim strFileName As String
		Dim FullPN As String
		Dim FreeF As Object
		Dim From As String
		Dim UpTo As String
		
		' Stays False on cancel or when the file cannot be opened. It becomes True only after the
		' file has been written.
		prnCALALLCLSF = False             ' エラーチェック用に初期化
        MdiStartForm.cdlgMdiOpen.FileName = "時数集計一覧表.txt"  '初期ファイル名
        MdiStartForm.cdlgMdiSave.FileName = "時数集計一覧表.txt"  '初期ファイル名
		' ファイル出力先の指定と印刷実行
        strFileName = fstrGetPathName(gconstFilePrint) 'CSVへの出力
		' An empty path means the save dialog was cancelled, so nothing is computed or written.
		If strFileName = "" Then Exit Function
        SetMousePtr(gintMOUSE_HOURGLASS)
        subJikanSu()                       '52  クラス単位の時数集計処理
        FullPN = strFileName
        FreeF = FreeFile()
        ' The handler covers only FileOpen. On Error GoTo 0 right after it means later write
        ' errors are not routed to OpenERR.
        On Error GoTo OpenERR
        FileOpen(FreeF, FullPN, OpenMode.Output)
        On Error GoTo 0
        ' Rebuilds and fills CalALL for the selected classes. The counts returned through CPR and
        ' CPT are not used to lay out the file.
        CONFprncal(CPR, CPT)             '科目数カウント
        From = PeriodStart & "/" & PeriodStartDay
        UpTo = PeriodEnd & "/" & PeriodEndDay
        ' WriteLine puts each string argument in quotes and separates the arguments with commas.
        WriteLine(FreeF, "＜年間授業実績一覧表＞", TAB, TAB, "計算期間", " ( ", From, " から ", UpTo, "まで )")
        WriteLine(FreeF, "")
        For CM = 0 To ClassCountMax
            If (CalALL(CM, 0).sNAME <> "") Then
                For LN = 0 To LessonNameCount
                    If (LN = 0) Then
                        If (CM = 0) Then
                            Write(FreeF, "　", " 合 計 ")
                        Else
                            ' Class values are written as "+" followed by the count divided by 10.
                            ' For example, 355 becomes "+35.5".
                            Write(FreeF, CalALL(CM, LN).sNAME, "+" & Trim(CalALL(CM, LN).iCNT / 10)) '20171124１０で破る様に修正
                        End If
                    ElseIf CalALL(0, LN).sNAME <> "" Then
                        If ((CM = 0) Or (LN = 0)) Then
                            Write(FreeF, CalALL(CM, LN).sNAME)
                        Else
                            Write(FreeF, "+" & Trim(CalALL(CM, LN).iCNT / 10)) '20171124１０で破る様に修正
                        End If
                    End If
                Next LN
                ' Ends the row for this class after all its columns have been written with Write.
                WriteLine(FreeF)
            End If
        Next CM
        FileClose(FreeF)
		
		frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        Call frmMsg.Close() '各印刷後に閉じる(初期化)
        SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", , "出力終了")
        prnCALALLCLSF = True '処理正常終了
        Exit Function
' Reached only when the file cannot be opened. The function returns False, and the progress form
' is left open.
OpenERR: 'オープンエラーの場合、制御が移る
        SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", , "オープンエラー")
        Call Err.Clear() 'エラーの後始末
    End Function
    ''' <summary>
    ''' Rebuilds CalALL as a fresh array and fills the row of each selected class. It returns the
    ''' number of selected classes through classMAX and the number of subjects with a positive iNUM
    ''' in the header row through lessonMAX. Each call also advances gintDONE once per selected
    ''' class.
    ''' </summary>
    Public Sub CONFprncal(ByRef classMAX As Short, ByRef lessonMAX As Short)
        Dim CN As Short
        Dim LN As Short
        ReDim CalALL(ClassCountMax + 1, LessonNameCount + 1)
        CalALL(0, 0).iNUM = 0 '時間割のクリア
        CalALL(0, 0).sNAME = "." '時間割のクリア
        classMAX = 0
        lessonMAX = 0
        For CN = 1 To ClassCountMax '印刷順(クラス数カウント）
            If (gintPrnOptClass(CN) = 1) Then
                subClsNenRan(CN) ''53  クラス別年間数字列⇒計算後、普通文字に還元
                classMAX = classMAX + 1
                gintDONE = gintDONE + 1
            End If
        Next CN
        For LN = 1 To LessonNameCount
            If CalALL(0, LN).iNUM > 0 Then '生徒で使う用に結合を解除 20171204
                lessonMAX = lessonMAX + 1
            End If
        Next LN
    End Sub
End Module
