' Renders the settings of each selected elective lesson, either onto a print page through the
' Graphics of a PrintPageEventArgs or into a comma-separated text file. Both paths walk electives
' 1 to 定義.gintSJyugyo and handle only those whose gintPrnOptSentaku flag is 1. For each elective
' and each of its rows they derive two figures: the periods counted, and the lessons counted as
' changes of value in jyu.intJnum. The page path works through module-wide drawing state (PFont,
' PBrush, PrintXY, kaishiSNG, gintzahyoX/gintzahyoY) and calls prnInit before drawing on each
' page, giving up when it returns nonzero. The file path keeps its file number from FileOpen to
' FileClose, including when a write fails.
Partial Module prin


    ''' <summary>
    ''' Vertical position is tracked as a row count, inotM, times gintzahyoY, and every point is
    ''' offset by kaishiSNG.
    ''' </summary>
    Public Sub prnSenOpt(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim g As Graphics
        g = PPEV.Graphics

        On Error GoTo L0

        ' The page counter restarts at 1 on every call.
        gintPrintPage = 1
        gintIFontSize = gintRFontSize
        If prnInit(PPEV) <> 0 Then Exit Sub
        ' The font is rebuilt after prnInit with the same family and style, scaled by PMRacio.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        Dim inotM As Integer, ik As Integer, inum As Integer, i7 As Integer, it As Integer, inum2 As Integer, i8 As Integer, i9 As Integer
        inotM = 0
        PBrush = Brushes.Black
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * inotM
        PrintXY = PrintXY + kaishiSNG
        g.DrawString("＜選択授業毎の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイトル
        ' The page-number column starts two thirds of the way across the page width less the
        ' scaled left-margin term, then that same term is added back.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = gintzahyoY * inotM
        PrintXY = PrintXY + kaishiSNG
        ' A printer run prints the page counter, while the other path always shows page 1 on the
        ' first page.
        If gintPrinter = True Then
            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            g.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        '通常の印刷
        For i9 = 1 To 定義.gintSJyugyo
            If gintPrnOptSentaku(i9) = 1 Then
                ' The block needs intCRLTMAX + 3 rows plus slack. With gintprnRowALL 50, inotM 40
                ' and intCRLTMAX 6, 10 < 11, so a new page starts before the block.
                If gintprnRowALL - inotM < 定義.sentaku(i9).intCRLTMAX + 5 Then
                    NewP = NewPage(PPEV, g)
                    ' When NewPage returns False on a printer, the loop ends only if a page range
                    ' is set and the counter is past its last page. Off the printer, the sub
                    ' returns.
                    If NewP = False And gintPrinter = True Then
                        If gintPrintRange = Printing.PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                Exit For
                            End If
                        End If
                    ElseIf NewP = False And gintPrinter = False Then
                        Exit Sub
                    End If
                    ' A fresh page repeats the top-of-page steps: init, font, row 0, title and
                    ' page number.
                    If prnInit(PPEV) <> 0 Then Exit Sub
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                    inotM = 0
                    PrintXY.X = gintzahyoX
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    g.DrawString("＜選択授業毎の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイトル
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    If gintPrinter = True Then
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                inum = 0
                inum2 = 0
                it = 0
                ' Every period counts toward it. inum counts each change from the previous value,
                ' starting from 0. With intJnum 3,3,5,5,5 this gives it=5 and inum=2. With 3,5,3
                ' it gives inum=3.
                If 定義.sentaku(i9).jyu.numMAX > 0 Then
                    For i7 = 1 To 定義.sentaku(i9).jyu.numMAX
                        it = it + 1
                        If 定義.sentaku(i9).jyu.intJnum(i7) <> inum2 Then
                            inum = inum + 1
                            inum2 = 定義.sentaku(i9).jyu.intJnum(i7)
                        End If
                    Next i7
                End If
                ' This leaves one blank row before each elective's header.
                inotM = inotM + 2
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("選択授業名", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイトル
                ' The elective name is drawn with whatever PBrush holds after prnSColorSet, and
                ' black is restored before the totals.
                prnSColorSet(g, i9)
                PrintXY.X = gintzahyoX * 6 + kaishiSNG.Width
                g.DrawString(Trim(定義.sentaku(i9).strName), PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイトル

                PBrush = Brushes.Black
                PrintXY.X = gintzahyoX * 12 + kaishiSNG.Width
                ' These totals cover all numMAX periods, not only the ones marked for a row.
                g.DrawString("　　授業時数：" & Str(it) & "　　授業回数：" & Str(inum), PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイトル

                ' The column headings sit at fixed multiples of gintzahyoX: 1, 9, 17, 25, 33 and
                ' 40.
                inotM = inotM + 1
                PrintXY.X = gintzahyoX * 1
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("授業ID", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト' type

                PrintXY.X = gintzahyoX * 9
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("科目名", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト' type

                PrintXY.X = gintzahyoX * 17
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト

                PrintXY.X = gintzahyoX * 25
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("クラス名", PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ

                PrintXY.X = gintzahyoX * 33
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("教室名", PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ
                PrintXY.X = gintzahyoX * 40
                PrintXY.Y = gintzahyoY * inotM
                PrintXY = PrintXY + kaishiSNG
                g.DrawString("授業時数(回数)", PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ

                ' Each CRLT entry prints one row. Its class, room, lesson and teacher indices
                ' select names from 定義.Class_Renamed, Room, Lesson and Teach, and a colour helper
                ' runs before each cell.
                For ik = 1 To 定義.Sentaku(i9).intCRLTMAX
                    inotM = inotM + 1
                    PrintXY.X = gintzahyoX * 1
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    prnJColorSet(g, 定義.Sentaku(i9).CRLT(ik).intC, 定義.Sentaku(i9).CRLT(ik).intR, 定義.Sentaku(i9).CRLT(ik).intL, 定義.Sentaku(i9).CRLT(ik).intT)
                    g.DrawString(Trim(定義.Sentaku(i9).Jname(ik)), PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト' type

                    PrintXY.X = gintzahyoX * 9
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    prnLColorSet(g, 定義.Sentaku(i9).CRLT(ik).intL)
                    g.DrawString(Trim(定義.Lesson(定義.Sentaku(i9).CRLT(ik).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト' type

                    PrintXY.X = gintzahyoX * 17
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    prnTColorSet(g, 定義.Sentaku(i9).CRLT(ik).intT)
                    g.DrawString(Trim(定義.Teach(定義.Sentaku(i9).CRLT(ik).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y) 'タイト

                    PrintXY.X = gintzahyoX * 25
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    prnCColorSet(g, 定義.Sentaku(i9).CRLT(ik).intC)
                    g.DrawString(Trim(定義.Class_Renamed(定義.Sentaku(i9).CRLT(ik).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ

                    PrintXY.X = gintzahyoX * 33
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    prnRColorSet(g, 定義.Sentaku(i9).CRLT(ik).intR)
                    g.DrawString(Trim(定義.Room(定義.Sentaku(i9).CRLT(ik).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ
                    PrintXY.X = gintzahyoX * 40
                    PrintXY.Y = gintzahyoY * inotM
                    PrintXY = PrintXY + kaishiSNG
                    ' The count column is always black, whatever the previous helper set.
                    PBrush = Brushes.Black
                    inum = 0
                    inum2 = 0
                    it = 0
                    If 定義.sentaku(i9).jyu.numMAX > 0 Then
                        For i8 = 1 To 定義.sentaku(i9).jyu.numMAX
                            ' A period counts for this row only where character i8 of jFlg is "○".
                            ' With jFlg "○○・○" and intJnum 1,1,2,2 this gives it=3 and inum=2.
                            ' inum2 is not reset on unmarked periods.
                            If Mid(定義.sentaku(i9).CRLT(ik).jFlg, i8, 1) = "○" Then
                                it = it + 1
                                If 定義.sentaku(i9).jyu.intJnum(i8) <> inum2 Then
                                    inum = inum + 1
                                    inum2 = 定義.sentaku(i9).jyu.intJnum(i8)
                                End If
                            End If
                        Next i8
                    End If
                    ' Each number is right-aligned in two characters: Str(5) gives " 5", the
                    ' padding makes "   5", and Right keeps " 5".
                    g.DrawString(Right("  " & Str(it), 2) & "(" & Right("  " & Str(inum), 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラ

                Next ik
            End If
            ' This is updated after every elective, selected or not, and ends up two rows below
            ' the last drawn Y.
            prEndXY = New PointF(kaishiSNG.Width, PrintXY.Y + gintzahyoY * 2)
        Next i9
        ' The comment text goes after the last block, at the left offset of kaishiSNG.
        If gintCMTFlg = 1 Then
            g.DrawString(gstrCMT, PFont, PBrush, prEndXY.X, prEndXY.Y) 'タイトル
        End If
        ' Only a printer run finishes the document and reports completion.
        If gintPrinter = True Then
            Call sEndDOC(PPEV)
            MsgBox(printEnd, , "印刷終了")
        End If
        Exit Sub
L0:
        ' Retry resumes at the statement that raised the error. Cancel falls through to clear the
        ' error and return.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo L_Cancel
        End Select

L_Cancel:
        If gintPrinter = True Then
            'プリンタの時error
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' This writes the same data as prnSenOpt as text records, without paging or colours.
    ''' </summary>
    Public Sub prnSenOptF() '      'テキストファイルの印刷
        Dim PfilemyPath As String
        Dim PfilefullName As String
        Dim PfilefN As String

        Dim fileNo As Integer
        Dim inotM As Integer

        Dim ik As Integer, inum As Integer, i7 As Integer, it As Integer, inum2 As Integer, i8 As Integer, i9 As Integer

        PfilefN = "選択授業の授業設定.txt" '
        ' An empty result from fstrGetPathName ends the sub before any file is opened.
        PfilefullName = fstrGetPathName(-8, PfilefN)
        If PfilefullName = "" Then Exit Sub
        PfilemyPath = PfilefullName

        'ファイルオープン
        fileNo = FreeFile()
        ' Only FileOpen is covered by ErrorHandler. Errors while writing close the file at L1 and
        ' go back to the caller.
        On Error GoTo ErrorHandler
        ' Output mode creates the file, or truncates it if it already exists.
        FileOpen(fileNo, PfilemyPath, OpenMode.Output)
        On Error GoTo L1
        'ファイル書き込み

        WriteLine(fileNo, "＜選択授業毎の授業設定＞") 'タイトル

        ' Selection and counting here match prnSenOpt exactly, so both outputs report the same
        ' figures.
        For i9 = 1 To 定義.gintSJyugyo
            If gintPrnOptSentaku(i9) = 1 Then

                inum = 0
                inum2 = 0
                it = 0
                If 定義.sentaku(i9).jyu.numMAX > 0 Then
                    For i7 = 1 To 定義.sentaku(i9).jyu.numMAX
                        it = it + 1
                        If 定義.sentaku(i9).jyu.intJnum(i7) <> inum2 Then
                            inum = inum + 1
                            inum2 = 定義.sentaku(i9).jyu.intJnum(i7)
                        End If
                    Next i7
                End If
                ' WriteLine writes its arguments as comma-separated fields with strings in quotes.
                ' Str keeps its leading space, so each count field holds values such as " 5".
                WriteLine(fileNo, "選択授業名", " " & Trim(定義.sentaku(i9).strName), "授業時数", Str(it), "授業回数", Str(inum))  'タイトル
                WriteLine(fileNo, "授業ID", "科目名", "先生名", "クラス名", "教室名", "授業時数", "授業回数") ' タイト' type

                For ik = 1 To 定義.sentaku(i9).intCRLTMAX
                    inum = 0
                    inum2 = 0
                    it = 0
                    If 定義.sentaku(i9).jyu.numMAX > 0 Then
                        For i8 = 1 To 定義.sentaku(i9).jyu.numMAX
                            If Mid(定義.sentaku(i9).CRLT(ik).jFlg, i8, 1) = "○" Then
                                it = it + 1
                                If 定義.sentaku(i9).jyu.intJnum(i8) <> inum2 Then
                                    inum = inum + 1
                                    inum2 = 定義.sentaku(i9).jyu.intJnum(i8)
                                End If
                            End If
                        Next i8
                    End If

                    ' One record per CRLT row: ID, lesson, teacher, class, room, periods and
                    ' lessons, in the order of the heading record above.
                    WriteLine(fileNo, Trim(定義.sentaku(i9).Jname(ik)), Trim(定義.Lesson(定義.sentaku(i9).CRLT(ik).intL).strName), Trim(定義.Teach(定義.sentaku(i9).CRLT(ik).intT).strName), Trim(定義.class_Renamed(定義.sentaku(i9).CRLT(ik).intC).strName), Trim(定義.Room(定義.sentaku(i9).CRLT(ik).intR).strName), Str(it), Str(inum))

                Next ik
                ' A single-space record separates one elective's block from the next.
                WriteLine(fileNo, " ")

            End If
        Next i9
        FileClose(fileNo)
        ' The completion message appears only when GBolTextFile is True, and no message appears
        ' otherwise.
        If GBolTextFile = True Then MsgBox(printEnd, , "終了")
        Exit Sub
L1:
        ' The exception is taken from Err before FileClose, so the write error is the one
        ' rethrown.
        Dim exWrite As Exception = Err.GetException()
        FileClose(fileNo)
        Throw exWrite
ErrorHandler:
        '処理するエラーの種類によって処理を分岐  
        Select Case Err.Number
            ' Errors from FileOpen are grouped by Err.Number, each group with its own message.
            ' Every branch clears Err and leaves the sub unless a Retry result resumes FileOpen.
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear() : Exit Sub
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear() : Exit Sub
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear() : Exit Sub
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear() : Exit Sub
            Case 70
                ' Only a Retry result reopens the file. Any other button clears the error and
                ' returns.
                Select Case MsgBox("ディスクに書き込みできません。", MsgBoxStyle.OkCancel Or _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "エラー")
                    Case MsgBoxResult.Retry
                        Err.Clear() : Resume
                End Select
                Err.Clear() : Exit Sub
            Case 68, 71
                Select Case MsgBox("ディスクの準備ができていません。", MsgBoxStyle.OkCancel Or _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "エラー")
                    Case MsgBoxResult.Retry
                        Err.Clear() : Resume
                End Select
                Err.Clear() : Exit Sub
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, _
                    "エラー")
                Err.Clear() : Exit Sub
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear() : Exit Sub
        End Select
    End Sub
End Module
