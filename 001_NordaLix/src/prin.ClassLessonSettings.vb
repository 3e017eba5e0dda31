' Produces the per-class lesson settings report in two forms: prnClsOpt draws it onto a print page
' from a PrintPageEventArgs, and prnClsOptF writes the same rows to a text file the user picks.
' Both walk the classes listed in WKintPrnOptClass, with the count in element 0 and class numbers
' from element 1. For each class they emit the elective slots from Sentaku whose class field
' matches, then the regular entries from JUGYO, and look up subject, teacher and room names
' through Lesson, Teach and Room. Per-entry hours and session counts come from the JYU data, and
' each class total follows a call to fCJcheck. The three counting functions at the end tally
' matching entries by class, room or subject; prnClsOpt uses the class count to decide page
' breaks.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Module prin

    ''' <summary>
    ''' Draws the report onto PPEV.Graphics, placing each cell on a grid of gintzahyoX columns by
    ''' gintzahyoY rows offset by kaishiSNG, with rowt as the current row. Page numbering uses
    ''' gintPrintPage, which is reset to 1 at the start.
    ''' </summary>
    Public Sub prnClsOpt(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, _
                            ByRef ViewPage As Integer)
        ' Any failure while drawing goes to the handler at the end, which lets the user retry the
        ' failing statement or cancel.
        On Error GoTo prnSET2PageERR
        Dim gr As Graphics
        Dim x As Integer
        Dim y As Integer
        Dim p As Integer
        Dim cnt As Integer
        Dim LsnNum As Integer
        Dim TchNum As Integer
        Dim clmnt As Integer
        Dim rowt As Integer
        Dim rwcnt As Integer
        Dim AIgogoCd As Integer     'ＡＩの科目のコード
        Dim AIgogoCls As Integer    'ＡＩの科目のクラス
        Dim AIgogoCnt As Integer
        Dim GokeiJ As Integer       '合計時間
        Dim GokeiYou As Integer     '授業使用時間
        Dim Jisu As Integer         '授業時数
        Dim Kaisu As Integer        '授業回数
        Dim reesult As Integer

        gr = PPEV.Graphics
        gintPrintPage = 1
        'フォントサイズ
        gintIFontSize = gintRFontSize

        'カスタム用紙設定
        If prnInit(PPEV) Then
            Exit Sub
        End If

        '##印刷開始部分
        PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
        rowt = 0
        PBrush = System.Drawing.Brushes.Black
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * rowt
        PrintXY += kaishiSNG
        gr.DrawString("＜クラスの授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' Puts the page number two thirds of the way across the width to the right of the left
        ' margin. The margin is in hundredths of an inch and is scaled by 0.254, which converts
        ' hundredths of an inch to millimetres.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 _
                      + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = gintzahyoY * rowt
        PrintXY += kaishiSNG
        If gintPrinter Then
            gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            gr.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        ' Element 0 of WKintPrnOptClass holds how many classes are selected, and elements 1 up to
        ' that count hold the class numbers.
        If WKintPrnOptClass(0).iNum > 0 Then
            clmnt = WKintPrnOptClass(0).iNum
            For cnt = 1 To clmnt
                p = WKintPrnOptClass(cnt).iNum
                PBrush = System.Drawing.Brushes.Black
                '行数をカウント
                rwcnt = subClsJyuPRN(p)
                'ﾍｯﾀﾞｰが下の線より下にいったら、改ページ

                If rowt <> 0 Then
                    rowt = rowt + 1
                    PrintXY.X = gintzahyoX * 23
                    PrintXY.Y = gintzahyoY * rowt
                    PrintXY += kaishiSNG
                    gr.DrawString("　　合計時間" & "　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = gintzahyoX * 33
                    PrintXY.Y = gintzahyoY * rowt
                    PrintXY += kaishiSNG
                    gr.DrawString(GokeiJ, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    GokeiYou = 0
                End If
                ' Breaks the page when the rows left cannot hold this class's entries plus five
                ' more for the gap, name, heading and total lines. Example: with 60 rows per page,
                ' rowt 40 and 16 entries, 20 < 21, so a new page starts.
                If gintprnRowALL - rowt < rwcnt + 5 Then
                    ' NewP is module-level. If NewPage returns False, drawing stops when
                    ' previewing; when printing a page range, it stops once gintPrintPage is past
                    ' gintPrintToPage.
                    NewP = NewPage(PPEV, gr)
                    If NewP = False AndAlso gintPrinter AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                        If gintPrintPage > gintPrintToPage Then
                            Exit Sub
                        End If
                    ElseIf NewP = False AndAlso gintPrinter = False Then
                        Exit Sub
                    End If
                    ' カスタム用紙設定
                    If prnInit(PPEV) Then
                        Exit Sub
                    End If

                    '##印刷開始部分
                    PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                    ' After the break, the header is redrawn at row 0 the same way as on the first
                    ' page, with the current page number.
                    rowt = 0
                    PrintXY.X = gintzahyoX
                    PrintXY.Y = gintzahyoY * rowt
                    PrintXY += kaishiSNG
                    gr.DrawString("＜クラスの授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 _
                              + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = gintzahyoY * rowt
                    PrintXY += kaishiSNG
                    If gintPrinter Then
                        gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                ' Moving two rows down leaves a blank line between the header or previous total
                ' and the class name.
                rowt = rowt + 2
                PrintXY.X = gintzahyoX * 2
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                ' prnCColorSet chooses the brush for the class name. The brush is set back to
                ' black afterwards so the column headings print in black.
                prnCColorSet(gr, p)
                gr.DrawString("クラス名", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 7 + kaishiSNG.Width
                gr.DrawString(Class_Renamed(p).strName, PFont, PBrush, PrintXY.X, PrintXY.Y)
                PBrush = System.Drawing.Brushes.Black

                'クラス名サブタイトル
                rowt = rowt + 1
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("授業ID　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 9
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("選択授業名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 17
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("科目　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 25
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 33
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("教室名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 41
                PrintXY.Y = gintzahyoY * rowt
                PrintXY += kaishiSNG
                gr.DrawString("授業時数（回数）", PFont, PBrush, PrintXY.X, PrintXY.Y)

                ' Elective entries: every Sentaku item is scanned, and each of its CRLT slots
                ' assigned to this class becomes one row, so one elective can give several rows
                ' for the same class.
                For y = 1 To gintSJyugyo
                    For x = 1 To Sentaku(y).intCRLTMAX
                        If Sentaku(y).CRLT(x).intC = p Then
                            rowt = rowt + 1
                            PrintXY.X = gintzahyoX * 0
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG

                            ' Each cell's colour is set by its own helper (lesson row, elective,
                            ' subject, teacher, room) before its text is drawn; the hours cell
                            ' uses black.
                            prnJColorSet(gr, Sentaku(y).CRLT(x).intC, Sentaku(y).CRLT(x).intR, _
                                                Sentaku(y).CRLT(x).intL, Sentaku(y).CRLT(x).intT)
                            gr.DrawString(Trim(Sentaku(y).JName(x)), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            PrintXY.X = gintzahyoX * 9
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG

                            prnSColorSet(gr, y)
                            gr.DrawString(Trim(Sentaku(y).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            '科目
                            PrintXY.X = gintzahyoX * 17
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG
                            prnLColorSet(gr, Sentaku(y).CRLT(x).intL)
                            gr.DrawString(Trim(Lesson(Sentaku(y).CRLT(x).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            PrintXY.X = gintzahyoX * 25
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG
                            prnTColorSet(gr, Sentaku(y).CRLT(x).intT)

                            gr.DrawString(Trim(Teach(Sentaku(y).CRLT(x).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            PrintXY.X = gintzahyoX * 33
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG
                            prnRColorSet(gr, Sentaku(y).CRLT(x).intR)

                            gr.DrawString(Trim(Room(Sentaku(y).CRLT(x).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            PrintXY.X = gintzahyoX * 41
                            PrintXY.Y = gintzahyoY * rowt
                            PrintXY += kaishiSNG
                            PBrush = System.Drawing.Brushes.Black
                            Kaisu = 0
                            LsnNum = 0
                            Jisu = 0
                            ' Position n of jFlg marked ○ means period n of the elective's JYU
                            ' list belongs to this slot. Jisu counts those marks, and Kaisu counts
                            ' how often intJnum changes between marked periods. Example: marks on
                            ' periods 1, 2 and 4 with intJnum 3, 3, 5 give Jisu 3 and Kaisu 2.
                            ' LsnNum starts at 0, so a first intJnum of 0 is not counted as a
                            ' session.
                            If Sentaku(y).JYU.numMAX > 0 Then
                                For TchNum = 1 To Sentaku(y).JYU.numMAX 'ソート後の数
                                    If Mid(Sentaku(y).CRLT(x).jFlg, TchNum, 1) = "○" Then
                                        Jisu = Jisu + 1 '授業の時間数
                                        If Sentaku(y).JYU.intJnum(TchNum) = LsnNum Then
                                        Else
                                            Kaisu = Kaisu + 1 '授業の回数
                                            LsnNum = Sentaku(y).JYU.intJnum(TchNum)
                                        End If
                                    End If
                                Next
                            End If
                            ' Each number is padded to two characters. Str puts a leading space on
                            ' positive values, so 3 prints as " 3" and 12 as "12".
                            gr.DrawString(Right("  " & Str(Jisu), 2) & "(" & Right("  " & Str(Kaisu), 2) & "）", _
                                            PFont, PBrush, PrintXY.X, PrintXY.Y)
                            ' GokeiYou accumulates the hours drawn for the class and is zeroed
                            ' whenever a total line is drawn.
                            GokeiYou = GokeiYou + Jisu
                        End If
                    Next
                Next
                '授業ｾｸｼｮﾝ
                For x = 1 To gintJyugyo
                    If JUGYO(x).CRLT.intC = p Then
                        rowt = rowt + 1
                        PrintXY.X = gintzahyoX * 0
                        PrintXY.Y = gintzahyoY * rowt
                        PrintXY += kaishiSNG
                        prnJColorSet(gr, JUGYO(x).CRLT.intC, JUGYO(x).CRLT.intR, _
                                            JUGYO(x).CRLT.intL, JUGYO(x).CRLT.intT)
                        gr.DrawString(Trim(JUGYO(x).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        '科目
                        PrintXY.X = gintzahyoX * 17
                        PrintXY.Y = gintzahyoY * rowt
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, JUGYO(x).CRLT.intL)
                        gr.DrawString(Trim(Lesson(JUGYO(x).CRLT.intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 25
                        PrintXY.Y = gintzahyoY * rowt
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, JUGYO(x).CRLT.intT)

                        gr.DrawString(Trim(Teach(JUGYO(x).CRLT.intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 33
                        PrintXY.Y = gintzahyoY * rowt
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, JUGYO(x).CRLT.intR)

                        gr.DrawString(Trim(Room(JUGYO(x).CRLT.intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 41
                        PrintXY.Y = gintzahyoY * rowt
                        PrintXY += kaishiSNG
                        PBrush = System.Drawing.Brushes.Black
                        Kaisu = 0
                        LsnNum = 0
                        ' Every period in a regular lesson's JYU list counts as an hour, so the
                        ' hours are numMAX. Sessions are counted by changes in intJnum, the same
                        ' way as for electives.
                        If JUGYO(x).JYU.numMAX > 0 Then
                            For TchNum = 1 To JUGYO(x).JYU.numMAX 'ソート後の数
                                If JUGYO(x).JYU.intJnum(TchNum) = LsnNum Then
                                Else
                                    Kaisu = Kaisu + 1 '授業の回数
                                    LsnNum = JUGYO(x).JYU.intJnum(TchNum)
                                End If
                            Next
                        End If
                        gr.DrawString(Right("  " & Str(JUGYO(x).JYU.numMAX), 2) & "(" & Right("  " & Str(Kaisu), 2) & "）", _
                                                        PFont, PBrush, PrintXY.X, PrintXY.Y)
                        GokeiYou = GokeiYou + JUGYO(x).JYU.numMAX
                    End If
                Next
                ' fCJcheck is called with the class and GokeiJ. The total line drawn before the
                ' next class, or after the loop, prints GokeiJ as it stands after this call.
                reesult = fCJcheck(p, AIgogoCd, AIgogoCls, GokeiJ, AIgogoCnt)
            Next
        End If
        ' When the loop finishes, cnt is one past the count, so this draws the last class's total.
        ' With no classes selected, both sides are 0 and the line is still drawn.
        If cnt >= WKintPrnOptClass(0).iNum Then
            rowt = rowt + 1
            PrintXY.X = gintzahyoX * 23
            PrintXY.Y = gintzahyoY * rowt
            PrintXY += kaishiSNG
            gr.DrawString("　　合計時間" & "　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            PrintXY.X = gintzahyoX * 33
            PrintXY.Y = gintzahyoY * rowt
            PrintXY += kaishiSNG
            gr.DrawString(GokeiJ, PFont, PBrush, PrintXY.X, PrintXY.Y)
            GokeiYou = 0
        End If
        ' When gintCMTFlg is 1, the text in gstrCMT is printed on the next row at the left edge.
        If gintCMTFlg = 1 Then
            rowt = rowt + 1
            PrintXY.X = 0
            PrintXY.Y = gintzahyoY * rowt
            PrintXY += kaishiSNG

            gr.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)

        End If
        ' Only real printing, not preview, ends the document through sEndDOC and shows a
        ' completion message.
        If gintPrinter = True Then
            sEndDOC(PPEV)
            MsgBox("印刷が終了しました", , "印刷終了")
        End If

        Exit Sub
prnSET2PageERR:
        ' Retry runs the failing statement again. Cancel jumps to the exit label, which clears the
        ' error and returns.
        Select Case MsgBox(printErr, _
          MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo prnSET2PageEXIT
        End Select
        Exit Sub
prnSET2PageEXIT:
        If gintPrinter Then
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes the same report as comma-separated lines to a text file. Each WriteLine call puts its
    ''' fields on one line, with strings quoted and separated by commas.
    ''' </summary>
    Public Sub prnClsOptF()
        Dim PathName As String
        Dim iffile As String
        Dim FileNum As Integer
        Dim TchNum As Object
        Dim y As Integer
        Dim p As Integer
        Dim x As Integer
        Dim cnt As Integer
        Dim rowt As Integer
        Dim rwcnt As Integer
        Dim LsnNum As Integer
        Dim Jisu As Integer         '授業時数
        Dim AIgogoCd As Integer     'ＡＩの科目のコード
        Dim AIgogoCls As Integer    'ＡＩの科目のクラス
        Dim AIgogoCnt As Integer
        Dim GokeiYou As Integer     '授業回数
        Dim GokeiJ As Integer       '合計時間
        Dim reesult As Integer
        ' intSEL and the default file name are passed to fstrGetPathName. An empty path means no
        ' file was chosen, and nothing is written.
        Dim intSEL As Integer = -8
        Dim strFname As String = "クラスの授業設定.txt"

        PathName = fstrGetPathName(intSEL, strFname)

        If PathName = "" Then
            Exit Sub
        End If
        iffile = PathName
        ' FreeFile gives a file number that is not in use; all later writes and FileClose calls
        ' use it.
        FileNum = FreeFile()
        ' Only the open is covered by SaveFileErr. Write errors close the file through
        ' WriteFileErr and then go to the caller.
        On Error GoTo SaveFileErr
        FileOpen(FileNum, iffile, OpenMode.Output)
        On Error GoTo WriteFileErr
        WriteLine(FileNum, "＜クラス毎の授業設定＞")
        If WKintPrnOptClass(0).iNum > 0 Then
            For TchNum = 1 To WKintPrnOptClass(0).iNum
                p = WKintPrnOptClass(TchNum).iNum

                ' Here rowt sums the hours written for the class and only acts as a flag. The
                ' previous class's total and a blank line are written before the next class only
                ' if that class wrote some hours, and rowt is then reset.
                If rowt <> 0 Then
                    WriteLine(FileNum, "合計時間", GokeiJ)
                    WriteLine(FileNum, " ")
                    rowt = 0
                End If
                WriteLine(FileNum, "クラス名", " " & Trim(Class_Renamed(p).strName))
                WriteLine(FileNum, "授業ID", "選択授業名", "科目", "先生名", "教室名", "授業時数", "授業回数")
                For cnt = 1 To gintSJyugyo
                    For rwcnt = 1 To Sentaku(cnt).intCRLTMAX
                        If Sentaku(cnt).CRLT(rwcnt).intC = p Then
                            ' GokeiYou is reused here as the session count for each row, computed
                            ' like Kaisu in prnClsOpt, and is reset for each slot.
                            GokeiYou = 0
                            LsnNum = 0
                            Jisu = 0
                            If Sentaku(cnt).JYU.numMAX > 0 Then
                                For x = 1 To Sentaku(cnt).JYU.numMAX 'ソート後の数
                                    If Mid(Sentaku(cnt).CRLT(rwcnt).jFlg, x, 1) = "○" Then
                                        Jisu = Jisu + 1 '授業の時間数
                                        If Sentaku(cnt).JYU.intJnum(x) = LsnNum Then
                                        Else
                                            GokeiYou = GokeiYou + 1
                                            LsnNum = Sentaku(cnt).JYU.intJnum(x)
                                        End If
                                    End If
                                Next
                            End If
                            WriteLine(FileNum, Trim(Sentaku(cnt).JName(rwcnt)), Trim(Sentaku(cnt).strName), Trim(Lesson(Sentaku(cnt).CRLT(rwcnt).intL).strName), Trim(Teach(Sentaku(cnt).CRLT(rwcnt).intT).strName), Trim(Room(Sentaku(cnt).CRLT(rwcnt).intR).strName), Str(Jisu), Str(GokeiYou))
                            rowt = rowt + Jisu
                        End If
                    Next
                Next
                '授業ｾｸｼｮﾝ
                For y = 1 To gintJyugyo
                    If JUGYO(y).CRLT.intC = p Then
                        GokeiYou = 0
                        LsnNum = 0
                        If JUGYO(y).JYU.numMAX > 0 Then
                            For x = 1 To JUGYO(y).JYU.numMAX
                                If JUGYO(y).JYU.intJnum(x) = LsnNum Then
                                Else
                                    GokeiYou = GokeiYou + 1
                                    LsnNum = JUGYO(y).JYU.intJnum(x)
                                End If
                            Next
                        End If
                        ' Regular lessons have no elective name, so two TAB() items follow the
                        ' lesson name before the subject, teacher and room. The hours written are
                        ' the full numMAX.
                        WriteLine(FileNum, Trim(JUGYO(y).strName), TAB(), TAB(), Trim(Lesson(JUGYO(y).CRLT.intL).strName), Trim(Teach(JUGYO(y).CRLT.intT).strName), Trim(Room(JUGYO(y).CRLT.intR).strName), Str(JUGYO(y).JYU.numMAX), Str(GokeiYou))

                        rowt = rowt + JUGYO(y).JYU.numMAX
                    End If
                Next
                reesult = fCJcheck(p, AIgogoCd, AIgogoCls, GokeiJ, AIgogoCnt)

            Next
        End If
        ' The total after the loop belongs to the last class. With no classes selected, fCJcheck
        ' is never called and this writes 0.
        WriteLine(FileNum, "合計時間", GokeiJ)
        rowt = 0
        FileClose(FileNum)
        ' Once the file is closed, error trapping is turned off so that later errors go to the
        ' caller.
        On Error GoTo 0
        ' GBolTextFile controls whether the completion message printEnd is shown.
        If GBolTextFile Then
            MsgBox(printEnd, , "終了")
        End If
        Exit Sub
SaveFileErr:
        ' Errors while opening are reported by number. For 70, 68 and 71, Retry runs FileOpen
        ' again; every other case clears the error and leaves without writing.
        Select Case Err.Number

            Case 53         ' ファイルが見つからない場合
                MsgBox("指定されたファイルが見つかりません。", _
                       vbExclamation, "エラー")
                Err.Clear()

            Case 55         ' ファイルが使用中の場合
                MsgBox("指定されたファイルが使用中か、指定した" _
                       & "フォルダが見つかりません。", _
                       vbExclamation, "エラー")
                Err.Clear()

            Case 57          '  デバイス I/O（入力または出力）エラー、
                MsgBox("デバイス I/O エラーが起きました。", _
                        vbExclamation, "エラー")
                Err.Clear()

            Case 61          ' ディスクの空き容量が不足している場合
                MsgBox("ディスクの空き容量が不足しています。", _
                        vbExclamation, "エラー")
                Err.Clear()

            Case 70         ' 使用権限がない場合
                If MsgBox("ディスクに書き込みできません。", _
                  vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            Case 68, 71          'デバイスがビジー状態またはドライブの準備ができていない場合
                If MsgBox("ディスクの準備ができていません。", _
                  vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            Case 75, 76     ' パスが見つからない、ディスクに書き込めない

                MsgBox("パスまたはフォルダが無効です。" & _
                        "ディスクに書き込みできません。", _
                        vbExclamation, "エラー")
                Err.Clear()


            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、" & _
                       "やり直してください。", _
                       vbExclamation, "エラー")
                Err.Clear()

        End Select
        Exit Sub
WriteFileErr:
        Dim writeEx As Exception = Err.GetException()
        FileClose(FileNum)
        Throw writeEx
    End Sub

    ''' <summary>
    ''' Returns how many report rows a class needs: the regular JUGYO entries whose class field
    ''' equals Clsnum plus every Sentaku CRLT slot whose class field does, which matches the rows
    ''' prnClsOpt draws. Clsnum 0 or empty lists count nothing. Example: 2 regular lessons and 3
    ''' elective slots for the class return 5.
    ''' </summary>
    Function subClsJyuPRN(ByRef Clsnum As Integer) As Integer
        Dim k As Integer
        Dim rc As Integer
        Dim x As Integer
        Dim y As Integer


        k = 0
        ' The empty If branch skips counting for class 0 or when there are no regular lessons; the
        ' elective count below is guarded the same way.
        If Clsnum = 0 Or gintJyugyo = 0 Then
        Else
            For y = 1 To gintJyugyo
                If JUGYO(y).CRLT.intC = Clsnum Then
                    k = k + 1
                End If
            Next
        End If
        If Clsnum = 0 Or gintSJyugyo = 0 Then
        Else
            For x = 1 To gintSJyugyo
                For rc = 1 To Sentaku(x).intCRLTMAX
                    If Sentaku(x).CRLT(rc).intC = Clsnum Then
                        k = k + 1
                    End If
                Next
            Next
        End If
        subClsJyuPRN = k
    End Function
    ''' <summary>
    ''' Same count as subClsJyuPRN, but matching the room field intR, so Clsnum is a room number
    ''' here.
    ''' </summary>
    Function subRomJyuPRN(ByRef Clsnum As Integer) As Integer
        Dim k As Integer
        Dim rc As Integer
        Dim x As Integer
        Dim y As Integer


        k = 0
        If Clsnum = 0 Or gintJyugyo = 0 Then
        Else
            For y = 1 To gintJyugyo
                If JUGYO(y).CRLT.intR = Clsnum Then
                    k = k + 1
                End If
            Next
        End If
        If Clsnum = 0 Or gintSJyugyo = 0 Then
        Else
            For x = 1 To gintSJyugyo
                For rc = 1 To Sentaku(x).intCRLTMAX
                    If Sentaku(x).CRLT(rc).intR = Clsnum Then
                        k = k + 1
                    End If
                Next
            Next
        End If
        subRomJyuPRN = k
    End Function
    ''' <summary>
    ''' Same count again, this time matching the subject field intL against Clsnum.
    ''' </summary>
    Function subLsnJyuPRN(ByRef Clsnum As Integer) As Integer
        Dim k As Integer
        Dim rc As Integer
        Dim x As Integer
        Dim y As Integer


        k = 0
        If Clsnum = 0 Or gintJyugyo = 0 Then
        Else
            For y = 1 To gintJyugyo
                If JUGYO(y).CRLT.intL = Clsnum Then
                    k = k + 1
                End If
            Next
        End If
        If Clsnum = 0 Or gintSJyugyo = 0 Then
        Else
            For x = 1 To gintSJyugyo
                For rc = 1 To Sentaku(x).intCRLTMAX
                    If Sentaku(x).CRLT(rc).intL = Clsnum Then
                        k = k + 1
                    End If
                Next
            Next
        End If
        subLsnJyuPRN = k
    End Function
End Module
