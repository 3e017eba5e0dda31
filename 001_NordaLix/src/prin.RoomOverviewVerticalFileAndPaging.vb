' Writes the selected rooms' timetable overview in two forms: a comma-separated text file built
' day by day and hour by hour, and the heading and day/hour labels drawn for a printed or
' previewed page. Both read the selected rooms from WKintPrnOptRoom, where entry 0 holds the count
' and entries 1 onward hold indexes into Room, InRoom and InRoom2. Page drawing works on
' module-level state: the font, pen, draw position and page counters. NewPage advances the page
' counter and rebuilds the page graphics through the printer's print controller. It returns False
' once printing or preview should stop. Fonts are replaced through sSwapPFont, which disposes the
' font it replaces.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin

    ''' <summary>
    ''' One row of a print selection table. Index 0 uses iNum as the count of entries, and rows 1
    ''' onward use iNum as an index into the room arrays.
    ''' </summary>
    Public Structure tprnTBL
        Dim iNum As Integer
        Dim iJUN As Integer
        Dim FLG As Integer
        Dim iCNT As Integer

        ''' <summary>
        ''' Returns a copy of this value through MemberwiseClone. If the call yields Nothing, a
        ''' default, all-zero row is returned instead.
        ''' </summary>
        Function Clones() As tprnTBL
            Dim OBJ As Object
            OBJ = MemberwiseClone()
            If OBJ Is Nothing Then
                Clones = New tprnTBL
            Else
                Clones = CType(OBJ, tprnTBL)
            End If
        End Function
    End Structure


    '←改ページより移動
    '印刷準備において、もし、ビューなら、何ページにするか
    '印刷の終わりにそのままなら、印刷中ページ数。
    '印刷が早めに終わるなら、印刷終わりページ数がはいる。
    '印刷時のページ数

    '○統一コード用


    '// ページ出力番号

    'プリンタか、ファイルかのフラグ
    '印刷するポイント位置

    '隔ページTBLの応用版


#Region "  GINGO (prn3)"

    ''' <summary>
    ''' Asks for a destination file and writes one header row of room names. Then, for every day and
    ''' hour, it writes up to four rows, one per kind of cell content, with each row holding one
    ''' field per selected room.
    ''' </summary>
    Public Sub prnRomKekaRanTF()
        '-------------------------------------------------------------------------------
        ' 機能：ロム、結果ラン形式  TF
        ' 備考：(kgrp.vb)
        '-------------------------------------------------------------------------------

        Dim strFileName As String
        Dim intTextFile As Integer
        Dim strTextFile As String
        Dim intRoom, intSeq As Integer
        Dim strHosoku As String
        Dim strCI, strTI, strJI As String
        Dim wkint1, wkint4, wkint5 As Integer
        Dim ii, jj, kk As Integer

        ' The suggested file name is passed to the save dialog helper, which returns the chosen
        ' full path.
        strFileName = "教室一覧.txt"
        strFileName = fstrGetPathName(-8, strFileName) 'テキスト(*.txt)
        '空が返ったら、キャンセルボタンが押されている
        If strFileName = "" Then
            Exit Sub
        End If

        ' A letter setting of 6 is stored as 99 in intLetters. Every other value is copied
        ' unchanged.
        If gintLetters = 6 Then
            intLetters = 99
        Else
            intLetters = gintLetters
        End If


        strTextFile = strFileName

        ' FreeFile gives an unused file number, so this export does not collide with other files
        ' open in the program.
        intTextFile = FreeFile()

        ' The handler covers only FileOpen. Errors raised while writing close the file at L1 and
        ' go to the caller.
        On Error GoTo ERR_PROGRAM

        FileOpen(intTextFile, strTextFile, OpenMode.Output)

        ' From here on, errors go to L1, which closes the file before rethrowing. This keeps a
        ' half-written export from holding the file open.
        On Error GoTo L1

        WriteLine(intTextFile, "＜教室の授業時間割一覧＞")

        ' Write emits each value quoted and comma-separated, so every room name becomes its own
        ' field. The WriteLine with an empty string then ends the record with one extra empty
        ' quoted field.
        Write(intTextFile, "教室名 ")
        For ii = 1 To WKintPrnOptRoom(0).iNum
            intSeq = WKintPrnOptRoom(ii).iNum
            Write(intTextFile, sPH & VB.Trim(Room(intSeq).strName))
        Next

        WriteLine(intTextFile, "")

        ' Rows are grouped by day, then by hour. Within one hour, kk runs from 1 to 4, so the
        ' gintRCflg slot values decide the order of the rows. Any category whose slot holds a
        ' value outside 1 to 4 is never written.
        For ii = 1 To gintDay
            For jj = 1 To gintHour

                wkint4 = ii
                wkint5 = jj
                wkint1 = (wkint4 - 1) * 8 + wkint5

                For kk = 1 To 4
                    '先生印刷
                    If gintRCflg(1) = kk Then
                        ' The leading field is only filled on the row that comes first (kk = 1);
                        ' later rows get a blank. In band mode it holds the band number, and only
                        ' when that number is positive. Otherwise it holds the day and hour label,
                        ' for example "月 1", or the CSV date in place of the day name when
                        ' gintCSVDATE is 1.
                        If gintOBIFLG > 0 Then
                            If gintobiNum(wkint4, wkint5) > 0 And kk = 1 Then
                                Write(intTextFile, VB.Trim(Str(gintobiNum(wkint4, wkint5))))
                            Else
                                Write(intTextFile, " ")
                            End If
                        Else
                            If kk = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(intTextFile, VB.Trim(gstrCSVDATE(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                Else
                                    Write(intTextFile, VB.Trim(gstrDay(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                End If
                            Else
                                Write(intTextFile, " ")
                            End If
                        End If

                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For intRoom = 1 To WKintPrnOptRoom(0).iNum
                                intSeq = WKintPrnOptRoom(intRoom).iNum

                                ' Each room's cell comes from the pair of slot values for this day
                                ' and hour in InRoom and InRoom2. Mode 2 is passed to the text
                                ' lookup.
                                strCI = fstrJSL(InRoom(intSeq).DDHH(wkint4, wkint5), InRoom2(intSeq).DDHH(wkint4, wkint5), intSeq, 2)
                                Write(intTextFile, sPH & VB.Trim(strCI))

                            Next intRoom
                        End If
                        WriteLine(intTextFile, "")
                    End If
                    '科目印刷
                    If gintRCflg(2) = kk Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(wkint4, wkint5) > 0 And kk = 1 Then
                                Write(intTextFile, VB.Trim(Str(gintobiNum(wkint4, wkint5))))
                            Else
                                Write(intTextFile, " ")
                            End If
                        Else
                            If kk = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(intTextFile, VB.Trim(gstrCSVDATE(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                Else
                                    Write(intTextFile, VB.Trim(gstrDay(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                End If
                            Else
                                Write(intTextFile, " ")
                            End If
                        End If


                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For intRoom = 1 To WKintPrnOptRoom(0).iNum
                                intSeq = WKintPrnOptRoom(intRoom).iNum

                                strTI = fstrJST(InRoom(intSeq).DDHH(wkint4, wkint5), InRoom2(intSeq).DDHH(wkint4, wkint5), intSeq, 2)
                                Write(intTextFile, sPH & VB.Trim(strTI))

                            Next intRoom
                        End If
                        WriteLine(intTextFile, "")

                    End If

                    'クラス印刷
                    If gintRCflg(4) = kk Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(wkint4, wkint5) > 0 And kk = 1 Then
                                Write(intTextFile, VB.Trim(Str(gintobiNum(wkint4, wkint5))))
                            Else
                                Write(intTextFile, " ")
                            End If
                        Else
                            If kk = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(intTextFile, VB.Trim(gstrCSVDATE(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                Else
                                    Write(intTextFile, VB.Trim(gstrDay(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                End If
                            Else
                                Write(intTextFile, " ")
                            End If
                        End If
                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For intRoom = 1 To WKintPrnOptRoom(0).iNum
                                intSeq = WKintPrnOptRoom(intRoom).iNum

                                strJI = fstrJSC(InRoom(intSeq).DDHH(wkint4, wkint5), InRoom2(intSeq).DDHH(wkint4, wkint5), intSeq, 2)
                                Write(intTextFile, sPH & VB.Trim(strJI))

                            Next intRoom
                        End If
                        WriteLine(intTextFile, "")

                    End If

                    '授業印刷
                    If gintRCflg(3) = kk Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(wkint4, wkint5) > 0 And kk = 1 Then
                                Write(intTextFile, VB.Trim(Str(gintobiNum(wkint4, wkint5))))
                            Else
                                Write(intTextFile, " ")
                            End If
                        Else
                            If kk = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(intTextFile, VB.Trim(gstrCSVDATE(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                Else
                                    Write(intTextFile, VB.Trim(gstrDay(ii)) & " " & VB.Trim(gstrHour(wkint5)))
                                End If
                            Else
                                Write(intTextFile, " ")
                            End If
                        End If

                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For intRoom = 1 To WKintPrnOptRoom(0).iNum
                                intSeq = WKintPrnOptRoom(intRoom).iNum

                                strHosoku = fstrJJSS(InRoom(intSeq).DDHH(wkint4, wkint5), InRoom2(intSeq).DDHH(wkint4, wkint5), intSeq, 2)
                                Write(intTextFile, sPH & VB.Trim(strHosoku))

                            Next intRoom
                        End If
                        WriteLine(intTextFile, "")

                    End If


                Next kk

            Next jj

        Next ii

        ' The file is closed before the completion message, so the file is complete once the user
        ' sees that message.
        FileClose(intTextFile)

        If GBolTextFile Then
            MsgBox(printEnd, 0, "終了")
        End If

        '------------------------------------------------------------
        Exit Sub
' The exception is captured before FileClose, because closing the file could reset the Err state.
L1:
        Dim exWrite As Exception = Err.GetException()
        FileClose(intTextFile)
        Throw exWrite
' Only errors raised while opening the file reach this handler. Each known error number shows a
' message and clears the error, and the export is abandoned.
ERR_PROGRAM:
        Select Case Err.Number
            Case 53 '指定されたファイルが見つからない場合のエラー
                MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
            Case 55 'ファイル、もしくはディレクトリのパスが存在しない場合のエラー
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
            Case 57 'ファイルの書き込みに失敗した場合のエラー
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
            Case 61 'ディスクの空きが不足している場合のエラー
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
            Case 70
                If (MsgBox("ディスクに書き込みできません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry) Then
                    Err.Clear()
                    ' Resume re-runs the failed FileOpen after the user chooses Retry. Choosing
                    ' Cancel falls through and leaves the export.
                    Resume
                End If
                Err.Clear()
                Exit Sub
            Case 71, 68 'ディスクの読み込み準備ができていない場合のエラー
                If (MsgBox("ディスクの準備ができていません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry) Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
                Exit Sub
            Case 75, 76 'パスまたはフォルダが無効の場合のエラー
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation, "エラー")
                Err.Clear()
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Draws one page's frame, title, page number, room-name heading and day/hour labels for the
    ''' room overview. The first day drawn is Youbi, and the page covers up to gintPageYobiSu days.
    ''' </summary>
    Private Sub prnRomKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer)
        '-------------------------------------------------------------------------------
        ' 機能：ロム、結果ラン教室構成 TM
        '-------------------------------------------------------------------------------
        Dim e As Graphics = PPEV.Graphics
        Dim i As Integer
        Dim l As Integer
        Dim wkint5, wkint7 As Integer
        Dim rcnt As Integer '12/17
        Dim ii As Integer
        Dim intJikan As Integer

        ' rcnt counts how many of the four gintRPflg slots are positive. With Option Strict Off,
        ' Not True converts to -1, so subtracting it adds 1. For flags (1,0,2,0), rcnt becomes 2.
        ' Each hour cell is rcnt text lines tall.
        rcnt = 0
        For i = 1 To 4
            rcnt -= Not (gintRPflg(i) <= 0)
        Next
        ' l is the number of pages needed to fit all rooms across. Here True counts as -1, so the
        ' subtraction rounds up. For 25 rooms at 10 per page: Int(2.5) = 2, then 2 - (-1) = 3.
        l = Int(WKintPrnOptRoom(0).iNum / gintPageClsSu) - (WKintPrnOptRoom(0).iNum Mod gintPageClsSu > 0)
        ' wkint7 is the number of room columns on this page. Every l-th page gets the remainder
        ' and the others get a full page. With 25 rooms, 10 per page and l = 3, pages 1 and 2 get
        ' 10, page 3 gets 5, and page 4 gets 10 again. When there are no rooms, the first branch
        ' gives 0 and no Mod by l is reached.
        If gintPageClsSu > WKintPrnOptRoom(0).iNum Then
            wkint7 = WKintPrnOptRoom(0).iNum
        ElseIf gintPrintPage Mod l <> 0 Then
            wkint7 = gintPageClsSu
        Else
            wkint7 = WKintPrnOptRoom(0).iNum Mod gintPageClsSu
            If wkint7 = 0 Then
                wkint7 = gintPageClsSu
            End If
        End If

        ' The grid is drawn with column width gintzahyoX times gintLetters plus 2 and row height
        ' gintzahyoY times rcnt plus 2. These are the same sizes used later to place the labels.
        Call SenDraw4(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, 定義.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * rcnt + 2, gintPageYobiSu, wkint7)

        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY += kaishiSNG
        ' The original size is saved so it can be restored after the title is shrunk. The title
        ' loop multiplies the size by 0.8 while the estimated width, size times (title length +
        ' 12), exceeds 80% of the page width. For example, size 12 with a 60-character title gives
        ' 864 against a limit of 680, so it shrinks to 9.6 and then to 7.68.
        gBakFontSize = PFont.Size
        'タイトルフォントサイズ
        While PFont.Size * (Len(gstrTitles) + 12) * 1.0 > PPEV.PageBounds.Width * 0.8
            sSwapPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        End While
        gHEADFontSize = PFont.Size
        ' When gintNNoPage is 0, the fixed heading is drawn together with the title. When it is
        ' nonzero, the title alone is drawn, and only if gintNNoPageN is set.
        If gintNNoPage = 0 Then
            e.DrawString("＜教室の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' The page number is placed four fifths of the way across the width left after the scaled
        ' left margin. For a width of 827 and a left margin of 100: (827 - 25.4) / 5 * 4 + 25.4 =
        ' 666.68.
        PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.2540) / 5 * 4) + PPEV.PageSettings.Margins.Left * 0.2540
        PrintXY.Y = 0
        PrintXY += kaishiSNG
        If gintPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then

                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then

                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        'むきデフォルト
        sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        PrintXY.X = PPen.Width
        ' With more than one line per cell, the heading row is moved down one more gintzahyoY.
        ' This matches the taller header band.
        If rcnt > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2

        End If


        PrintXY += kaishiSNG

        ' The room-name caption is drawn only when more than two letters are allowed. When page
        ' text is suppressed, full-width spaces are drawn instead.
        If gintLetters > 2 Then
            sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then

                e.DrawString("教室名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                e.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If


            sSwapPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If

        For ii = 1 To gintPageYobiSu
            ' The loop stops once the day reaches past the last day of the timetable, so the final
            ' page may hold fewer days.
            If ii + Youbi - 1 > 定義.gintDay Then
                Exit Sub
            End If

            For intJikan = 1 To 定義.gintHour

                ' Each day block is gintHour rows tall, and each row is gintzahyoY * rcnt + 2
                ' high, below a two-line header. For gintzahyoY = 20, rcnt = 2, gintHour = 6, day
                ' 2 and hour 3: 252 + 126 + 40 + 1 = 419. kaishiSNG is then added as the page
                ' offset.
                PrintXY.Y = (ii - 1) * 定義.gintHour * (gintzahyoY * rcnt + 2) + (intJikan * (gintzahyoY * rcnt + 2) + gintzahyoY * 2) + 1
                If gintOBIFLG > 0 Then
                    wkint5 = gintobiNum(ii + Youbi - 1, intJikan)
                    If wkint5 > 0 Then
                        ' In band mode, only a positive band number is drawn, at a column derived
                        ' from the font size and letter count. No day or hour label is drawn in
                        ' this mode.
                        PrintXY.X = 1 + PFont.Size * gintLetters * 7
                        PrintXY += kaishiSNG

                        e.DrawString(VB.Trim(Str(wkint5)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                Else
                    ' With more than one line per cell, the date and the hour label go on separate
                    ' lines, with the hour one gintzahyoY lower. Otherwise the shortened day name
                    ' and the hour share one line.
                    If rcnt > 1 Then
                        PrintXY.X = 1
                        PrintXY += kaishiSNG
                        Call prin2.sYoubiDate(e, ii + Youbi - 1)

                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = (ii - 1) * 定義.gintHour * (gintzahyoY * rcnt + 2) + (intJikan * (gintzahyoY * rcnt + 2) + gintzahyoY * 3) + 1
                        PrintXY += kaishiSNG
                        e.DrawString(VB.Trim(定義.gstrHour(intJikan)), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Else
                        PrintXY.X = 1
                        PrintXY += kaishiSNG
                        '       VB.Trim(定義.gstrDay(1)) と VB.Trim(定義.gstrHour(1))を結合　例：月１＊/Ｍ
                        e.DrawString(fstrMoji(定義.gstrDay(ii + Youbi - 1), gintLetters - 1, 1) + VB.Trim(定義.gstrHour(intJikan)), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    End If
                End If

            Next

        Next ii

        Exit Sub

    End Sub
    ''' <summary>
    ''' Replaces the shared PFont and disposes the previous font, unless it is Nothing or the same
    ''' object. This keeps repeated resizing, such as the title loop, from leaving old fonts
    ''' undisposed.
    ''' </summary>
    Private Sub sSwapPFont(ByVal fntNew As Font)
        Dim fntOld As Font = PFont
        PFont = fntNew
        If fntOld IsNot Nothing AndAlso fntOld IsNot fntNew Then
            fntOld.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Marks the current page as the last one, so the print document requests no further pages.
    ''' </summary>
    Public Sub sEndDOC(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs)
        PPEV.HasMorePages = False
        ' Any pending error state is cleared before returning.
        On Error Resume Next
        Err.Clear()

    End Sub

    '======================================================================================
    '== 機能：次ページヘ行く
    '== 引数：
    '== 戻値：True=処理の続行、 False=処理の終了
    '== 備考：ある処理が行われた場合は改ページの準備する関数の最後に呼び出される関数です。
    '======================================================================================
    Public Function NewPage(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef prnOBJ As Graphics) As Boolean

        ' In printer mode with a page range, pages before the first wanted page are not emitted:
        ' the same surface is cleared to white and reused. For a range of 3 to 5, pages 1 and 2
        ' are erased, page 3 is the first page output, and finishing page 5 stops the run.
        If gintPrinter = True Then
            If gintPrintPage < gintPrintFrPage AndAlso gintPrintRange = Printing.PrintRange.SomePages Then
                gintPrintPage += 1
                PPEV.Graphics.Clear(Color.White)
                Return True
            ElseIf gintPrintPage >= gintPrintToPage AndAlso gintPrintRange = Printing.PrintRange.SomePages Then
                gintPrintPage += 1
                Return False
            End If
            gintPrintPage = gintPrintPage + 1
            ' The finished page is ended and a new one is started through the print controller.
            ' PPEV and prnOBJ are ByRef, so the caller continues drawing on the new graphics with
            ' fresh page settings.
            mdi2019.pdPrinter.PrintController.OnEndPage(mdi2019.pdPrinter, PPEV)
            prnOBJ = mdi2019.pdPrinter.PrintController.OnStartPage(mdi2019.pdPrinter, PPEV)
            PPEV = New Printing.PrintPageEventArgs(prnOBJ, PPEV.MarginBounds, PPEV.PageBounds, PPEV.PageSettings.Clone())
            PPen = New Pen(Color.Black)
            Call prnInit(PPEV)
            Return True
        End If
        ' In preview mode, pages before gintViewPage are produced and discarded in the same way
        ' until the requested page is reached.
        If gintPrintPage <> gintViewPage Then
            gintPrintPage = gintPrintPage + 1
            PPEV.HasMorePages = False
            mdi2019.pdPrinter.PrintController.OnEndPage(mdi2019.pdPrinter, PPEV)
            prnOBJ = mdi2019.pdPrinter.PrintController.OnStartPage(mdi2019.pdPrinter, PPEV)
            PPEV = New Printing.PrintPageEventArgs(prnOBJ, PPEV.MarginBounds, PPEV.PageBounds, PPEV.PageSettings.Clone())
            Call prnInit(PPEV)
            PPen = New Pen(Color.Black)
            Return True


        End If
        'ビューなら、
        Call prnInit(PPEV)
        ' On the viewed page, gintMAXPage is set to one past the current page number and page
        ' generation ends.
        gintMAXPage = gintPrintPage + 1
        PPEV.HasMorePages = False
        Return False

    End Function

#End Region

End Module
