' Reads saved print settings from the registry and applies them to the main form's print dialog,
' keeping a set of PrinterSetNT globals in step with the chosen printer. It also snapshots,
' restores, disables and enables the main window's menus and report window, using menuMdi as
' shared storage between hyojiSAVE and hyojiBACK. Last, it prints a report of each selected
' teacher's yearly lessons onto a character grid of GridStepX by GridStepY cells. The report
' starts its own new pages by calling the PrintController directly, so PPEV, PrnDoc and
' PrinterSetNT.PrintGraphics must already belong to a running print job.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Color
Partial Module basFileN

    ''' <summary>
    ''' Returns False when no printer is installed, when a saved printer name is not installed, or
    ''' on any exception. Otherwise it sets the printer, paper source, orientation and paper size,
    ''' calls SAVEREG and returns True.
    ''' </summary>
    Function CheckPrinterSettings() As Boolean
        Dim flg As Boolean
        Dim PS As PaperSource
        Dim defPS As PaperSource
        Dim DefPrt As System.Drawing.Printing.PrinterSettings
        Try
            Dim strPrinters As System.Drawing.Printing.PrinterSettings.StringCollection = System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DefPrt = fmdiNenkan.PrintDialog1.PrinterSettings
            If (strPrinters.Count <= 0) Then
                Return False
            End If

            Dim blnDevNameCheck As Boolean = False
            Dim strFirstItem As String = ""
            Dim psPrint As System.Drawing.Printing.PaperSize
            ' Loads the saved device name, which is empty when nothing was saved. If a saved name
            ' exists but is not installed, strFirstItem stays empty and the function returns
            ' False. For example, saved "B" with only "A" installed fails instead of falling back
            ' to "A".
            PrinterSetNT.gstrRDevName = GetSetting("cyvibex", "Print", "DevName", "")
            '印刷設定のプリンタ名がない場合は最初のプリンタを選択状態にする
            For Each DeviceName As String In strPrinters
                'デバイス名設定がある場合はそのプリンタのみ初期設定として取得
                If DeviceName = PrinterSetNT.gstrRDevName AndAlso DeviceName <> "" AndAlso PrinterSetNT.gstrRDevName <> "" Then
                    fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = PrinterSetNT.gstrRDevName ' デバイス名
                    blnDevNameCheck = True
                    Exit For
                Else
                    '初期設定がない場合は、取得された最初のプリンタを初期設定にする
                    If (PrinterSetNT.gstrRDevName = Nothing OrElse PrinterSetNT.gstrRDevName = "") AndAlso DeviceName <> "" AndAlso strFirstItem = "" Then
                        strFirstItem = DeviceName

                    End If


                End If
            Next

            ' The first installed printer is used only when no device name was saved at all.
            If blnDevNameCheck = False AndAlso strFirstItem <> Nothing AndAlso strFirstItem <> "" Then
                fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = strFirstItem
                PrinterSetNT.gstrRDevName = strFirstItem
            ElseIf blnDevNameCheck = False Then
                Return False
            End If
            If fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = DefPrt.PrinterName Then PrinterSetNT.gstrRDevName = DefPrt.PrinterName

            '印刷設定のペーパーサイズがない場合はデフォルトのペーパーサイズにする
            PrinterSetNT.gintRPaperSize = CType(CInt(GetSetting("cyvibex", "Print", "PaperSize", CStr(9))), PaperKind)
            If PrinterSetNT.gintRPaperSize <= 0 Then
                PrinterSetNT.gintRPaperSize = PaperKind.A4
            End If
            ' Each default is the printer's current value, so a missing key leaves that setting as
            ' it is.
            PrinterSetNT.gintROrientation = GetSetting("cyvibex", "Print", "Orientation", CStr(DefPrt.DefaultPageSettings.Landscape))
            PrinterSetNT.gintRPaperBin = CInt(GetSetting("cyvibex", "Print", "DevModeDS", CStr(DefPrt.DefaultPageSettings.PaperSource.RawKind)))

            ' Looks for the saved bin by RawKind. If nothing matches, defPS ends up as the last
            ' source in the list, and that source is used. If the list is empty, the page source
            ' stays as it is.
            For Each PS In fmdiNenkan.PrintDialog1.Document.PrinterSettings.PaperSources
                If PS.RawKind = PrinterSetNT.gintRPaperBin Then
                    flg = True
                    fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSource.RawKind = PrinterSetNT.gintRPaperBin
                    Exit For
                Else
                    defPS = PS
                End If
            Next PS

            If flg = False AndAlso defPS IsNot Nothing Then
                fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSource = defPS
            End If

            fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.Landscape = PrinterSetNT.gintROrientation
            fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSize.RawKind = PrinterSetNT.gintRPaperSize
            psPrint = Nothing
            ' Keeps the saved size only if the printer lists a paper size of that kind. Otherwise
            ' the global falls back to the printer's default paper size kind.
            If DefPrt.PaperSizes IsNot Nothing Then
                For Each SizeItem As System.Drawing.Printing.PaperSize In DefPrt.PaperSizes
                    If SizeItem.Kind = PrinterSetNT.gintRPaperSize Then
                        psPrint = SizeItem
                        Exit For
                    Else
                        psPrint = Nothing
                    End If

                Next
                If psPrint Is Nothing Then
                    If DefPrt.DefaultPageSettings.PaperSize IsNot Nothing Then
                        PrinterSetNT.gintRPaperSize = DefPrt.DefaultPageSettings.PaperSize.Kind
                    ElseIf psPrint Is Nothing AndAlso PrinterSetNT.gintRPaperSize = PaperKind.Custom Then
                        PrinterSetNT.gintRPaperSize = PaperKind.Custom
                    End If
                End If
            End If
            ' Called only after all PrinterSetNT print values have been settled.
            SAVEREG()

            Return strPrinters.Count > 0
        Catch ex As Exception
            Return False
        End Try

    End Function



    ''' <summary>
    ''' Stores state in menuMdi slots 1 to 4, and hyojiBACK reads the same slots in the same order.
    ''' CShort(True) is -1, and any nonzero value turns back into True, so a round trip keeps each
    ''' flag.
    ''' </summary>
    Public Sub hyojiSAVE()


        'アイコンメニュー
        menuMdi(1) = CShort(fmdiNenkan.fmdiFile.Enabled)


        menuMdi(2) = CShort(frmReport.Visible)

        menuMdi(3) = CShort(fmdiNenkan.ResultsMenu.Enabled)

        menuMdi(4) = CShort(fmdiNenkan.SummaryMenu.Enabled)
    End Sub
    Public Sub hyojiBACK()
        'アイコンメニュー
        fmdiNenkan.fmdiFile.Enabled = menuMdi(1)
        frmReport.Visible = menuMdi(2)
        fmdiNenkan.ResultsMenu.Enabled = menuMdi(3)
        fmdiNenkan.SummaryMenu.Enabled = menuMdi(4)
    End Sub
    ''' <summary>
    ''' Leaves the File menu usable and hides or disables the rest. Call hyojiSAVE first if
    ''' hyojiBACK will restore the state later.
    ''' </summary>
    Public Sub hihyojiALL()

        'アイコンメニュー
        fmdiNenkan.fmdiFile.Enabled = True
        frmReport.Visible = False
        fmdiNenkan.ResultsMenu.Enabled = False
        fmdiNenkan.SummaryMenu.Enabled = False

    End Sub
    Public Sub menuGoOk()
        fmdiNenkan.fmdiFile.Enabled = True
        fmdiNenkan.ToolStripButton3.Enabled = True
        fmdiNenkan.ToolStripButton4.Enabled = True
        frmReport.Visible = True
        fmdiNenkan.ResultsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True

        'メニューバーの窓メニュー表示許可
        fmdiNenkan.ToolStripMenuItem4.Enabled = True '窓一覧
        fmdiNenkan.ToolStripMenuItem5.Enabled = True '窓小
        fmdiNenkan.ToolStripMenuItem6.Enabled = True '窓縦
        fmdiNenkan.ToolStripMenuItem7.Enabled = True '窓横
        fmdiNenkan.ResultsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True

        fmdiNenkan.window.Enabled = True
    End Sub
    ''' <summary>
    ''' Draws the whole teacher report through PSTRMaker, with rows counted from the top margin.
    ''' After each selected teacher's block it prints that teacher's total row, then ends the job
    ''' and closes the progress form.
    ''' </summary>
    Public Sub prnCALTEA()
        SetMousePtr(gintMOUSE_HOURGLASS)

        Dim intTej As Short
        Dim intRow As Short
        Dim intTejIdx As Short
        Dim gitijkan As Double
        PageNum = 1
        Dim OrgX, OrgY As Integer

        prnInit()
        ' Must run before any teacher is printed, because it prepares the yearly hour totals.
        subJikanSu() 'h23  1年間の時数の合計
        OrgX = PPEV.PageSettings.Margins.Left
        OrgY = PPEV.PageSettings.Margins.Top
        'タイトルの部分

        intRow = 0
        CurrentX = OrgX
        CurrentY = OrgY
        PSTRMaker(CurrentX, CurrentY, "＜先生の年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
        ' The page number goes two thirds of the way across the printable width. For example, with
        ' width 827 and left margin 100: (827-100)/3*2+100 ≈ 584.7.
        CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left
        CurrentY = OrgY
        PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
        '先頭行から作表
        For intTej = 1 To TeacherCount
            ' Only teachers whose option flag is 1 are printed. subTeaNen is called first, so
            ' TeacherLessonRecords holds that teacher's rows when they are read below.
            If gintPrnOptTeach(intTej) = 1 Then

                subTeaNen(intTej)
                '１先生終了ごとに改行


                If intRow <> 0 Then

                    intRow = intRow + 1
                    CurrentX = OrgX + GridStepX * 23
                    CurrentY = OrgY + GridStepY * intRow

                    PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    CurrentX = OrgX + GridStepX * 33
                    CurrentY = OrgY + GridStepY * intRow
                    PSTRMaker(CurrentX, CurrentY, Format(gitijkan, "#,##0.0"), PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)

                    gitijkan = 0
                    Application.DoEvents()
                End If


                '次の改行時のページの先行計算こみ
                If gintprnRowALL - intRow < gintTeajyuKMAX + 5 Then
                    PPEV.HasMorePages = True

                    ' Ending the page and starting the next returns a new Graphics object.
                    ' PrintGraphics must be replaced before drawing again, and intRow goes back to
                    ' 0.
                    PrnDoc.PrintController.OnEndPage(PrnDoc, PPEV)

                    PrinterSetNT.PrintGraphics = PrnDoc.PrintController.OnStartPage(PrnDoc, PPEV)
                    PageNum = PageNum + 1
                    prnInit()
                    intRow = 0
                    CurrentX = OrgX
                    CurrentY = OrgY + GridStepY * intRow
                    PSTRMaker(CurrentX, CurrentY, "＜先生の年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    'MEMO:ページ数
                    CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left
                    CurrentY = OrgY + GridStepY * intRow
                    PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)

                End If
                '名前
                Application.DoEvents()
                intRow = intRow + 2
                CurrentX = OrgX + GridStepX * 2
                CurrentY = OrgY + GridStepY * intRow
                PSTRMaker(CurrentX, CurrentY, "先生名　" & Trim(strTname(intTej)), PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)

                '選択科目
                intRow = intRow + 1
                CurrentX = OrgX + GridStepX * 3
                CurrentY = OrgY + GridStepY * intRow
                PSTRMaker(CurrentX, CurrentY, "(選択)科目名", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)

                CurrentX = OrgX + GridStepX * 13
                'MEMO:クラス名
                CurrentY = OrgY + GridStepY * intRow
                PSTRMaker(CurrentX, CurrentY, "クラス名　", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                CurrentX = OrgX + GridStepX * 23
                CurrentY = OrgY + GridStepY * intRow
                PSTRMaker(CurrentX, CurrentY, "年間時数", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                CurrentX = OrgX + GridStepX * 32
                CurrentY = OrgY + GridStepY * intRow
                PSTRMaker(CurrentX, CurrentY, "授業時数/35h", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)


                For intTejIdx = 1 To gintTeajyuKMAX
                    intRow = intRow + 1
                    CurrentX = OrgX + GridStepX * 4
                    CurrentY = OrgY + GridStepY * intRow
                    Dim sz = PrinterSetNT.PRNfont.SizeInPoints
                    ' Estimates the text width as points × characters × 2.7. It shrinks the font
                    ' by 10% until the text fits or the size drops to 1.8 or below. For example,
                    ' size 10 and 20 characters gives 540 against a limit of 400; it passes
                    ' through 9 and 8.1, then 7.29 (393.66) fits.
                    While PrinterSetNT.PRNfont.SizeInPoints * Len(Trim(TeacherLessonRecords(intTejIdx).strLname)) * 2.7 > GridStepX * 16 + OrgX And PrinterSetNT.PRNfont.SizeInPoints > 1.8
                        PrinterSetNT.PRNfont = CFontSize(PrinterSetNT.PRNfont, PrinterSetNT.PRNfont.SizeInPoints * 0.9F)
                    End While
                    PSTRMaker(CurrentX, CurrentY, TeacherLessonRecords(intTejIdx).strLname, PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    ' Restores the size saved in sz, so each column starts shrinking from the
                    ' normal size.
                    PrinterSetNT.PRNfont = CFontSize(PrinterSetNT.PRNfont, sz)
                    CurrentX = OrgX + GridStepX * 14
                    CurrentY = OrgY + GridStepY * intRow
                    sz = PrinterSetNT.PRNfont.SizeInPoints
                    While PrinterSetNT.PRNfont.SizeInPoints * Len(Trim(TeacherLessonRecords(intTejIdx).strCname)) * 2.7 > GridStepX * 16 + OrgX And PrinterSetNT.PRNfont.SizeInPoints > 1.8
                        PrinterSetNT.PRNfont = CFontSize(PrinterSetNT.PRNfont, PrinterSetNT.PRNfont.SizeInPoints * 0.9F)
                    End While
                    PSTRMaker(CurrentX, CurrentY, TeacherLessonRecords(intTejIdx).strCname, PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    PrinterSetNT.PRNfont = CFontSize(PrinterSetNT.PRNfont, sz)
                    CurrentX = OrgX + GridStepX * 24
                    CurrentY = OrgY + GridStepY * intRow

                    ' intTimes is held in tenths, so 1050 prints as 105.0. Right(…,7) over the
                    ' space padding right-aligns the value in 7 characters.
                    PSTRMaker(CurrentX, CurrentY, Microsoft.VisualBasic.Right("        " & Format(TeacherLessonRecords(intTejIdx).intTimes / 10, "#,##0.0"), 7) & "      ", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    'MEMO:　時数
                    CurrentX = OrgX + GridStepX * 33
                    CurrentY = OrgY + GridStepY * intRow
                    ' Dividing by 350 (tenths × 35) gives the count of 35-hour units, for example
                    ' 1050 / 350 = 3.0.
                    PSTRMaker(CurrentX, CurrentY, Microsoft.VisualBasic.Right("        " & Format(TeacherLessonRecords(intTejIdx).intTimes / 350, "#,##0.0"), 7), PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
                    ' Overwritten on every lesson row with element 0's total. If a teacher has no
                    ' lesson rows, the value left from the previous reset is printed.
                    gitijkan = TeacherLessonRecords(0).intTimes / 10

                Next

                gintDONE = gintDONE + 1

            End If

        Next
        ' Prints the final teacher's total. If no teacher was selected, it prints 0 on row 1.
        intRow = intRow + 1
        CurrentX = OrgX + GridStepX * 23
        CurrentY = OrgY + GridStepY * intRow
        PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
        CurrentX = OrgX + GridStepX * 33
        CurrentY = OrgY + GridStepY * intRow
        PSTRMaker(CurrentX, CurrentY, Format(gitijkan, "#,##0.0"), PrinterSetNT.PRNfont, Drawing.Color.Black, PrinterSetNT.PrintGraphics)
        gitijkan = 0

        ' Marks this as the last page before closing the progress form and telling the user that
        ' printing is done.
        PPEV.HasMorePages = False
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        frmMsg.Close()
        SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("印刷が終了しました", 0, "印刷終了")

        Application.DoEvents()
    End Sub


End Module
