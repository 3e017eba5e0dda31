' Prints a timetable for the selected lessons with one column per lesson and one band of rows per
' day and hour. The outer loop walks the days in blocks of gintPageYobiSu, and the inner loop
' walks the lessons listed in WKintPrnOptLesson, opening a new page whenever the columns run past
' gintPageClsSu or a new day block starts. Each column gets a header with the lesson name, plus
' the room name when more than one detail line is on. Each cell gets up to four detail lines:
' teacher, class, room and subject, taken from Sentaku or JUGYO. The page size, font and pen come
' from shared globals (PFont, PrintXY, PPen, kaishiSNG), so the helper calls must run in the order
' shown.
Partial Module prin2
    '-------[講師科目結果]----------------------------------------------------------------------------------
    Public Sub prnLsnKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim G As Graphics
        G = PPEV.Graphics

        ' Any runtime error jumps to L1, which asks the user to retry the failing statement or
        ' cancel.
        On Error GoTo L1
        ' The page counter is reset on every call, so the page-range checks below count from the
        ' first page of this document.
        gintPrintPage = 1
        Dim A, c, B As Integer, s As String, t As Integer
        Dim GakShu As Integer
        Dim DayCount As Integer, M_JIG1 As Integer
        Dim DDW As Integer, M_JIG As Integer, iLS As Integer, iJU_KO As Integer, strStar As String
        Dim LineNo As Integer
        ' B becomes the number of detail lines switched on. A True comparison converts to -1, so
        ' subtracting it adds one for each gintLPflg entry above zero; for example, flags
        ' (1,2,0,3) give B = 3.
        B = 0
        For c = 1 To 4   'line no
            B = B - CInt(gintLPflg(c) > 0)
        Next
        ' The sizing routine gets the total column count before GakShu is reused as the column
        ' counter inside the loops.
        GakShu = WKintPrnOptLesson(0).iNum
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            prnITIRANSizeT(GakShu, B, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        Dim Rc As Long
        Dim Pf1 As Single
        ' If printer setup fails, the font is rebuilt and the routine returns without reaching
        ' sEndDOC.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, PFont.Size, PFont.Style)
            Exit Sub
        End If
        '**************
        Pf1 = PFont.Size

        Dim DFG As String
        ' Days per page is the printable height divided by one hour row (gintzahyoY*B+2) and then
        ' by gintHour, floored. For example, height 1169, margin 10, gintzahyoY 12, B 3 and
        ' gintHour 6 give (1169-78.74-36-24)/38/6 ≈ 4.52, which floors to 4.
        gintPageYobiSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * B - gintzahyoY * 2) / (gintzahyoY * B + 2) / gintHour)
        If gintPageYobiSu = 0 Then
            gintPageYobiSu = 1
        End If
        ' The days per page is clamped to at least 1 and at most gintDay, so the outer Step loop
        ' always advances and never asks for more days than exist.
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay   '2008/2/24
        ' Columns per page is the printable width over one column (gintzahyoX*gintLetters+2),
        ' floored, minus 1. For example, width 827, margin 10, gintzahyoX 12 and gintLetters 4
        ' give floor(711.26/50) - 1 = 13. Column slot 0 is left free because column X positions
        ' start from GakShu = 1.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            '２．条幅指定！
            gintPageClsSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1
        Else
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1)
        End If
        If gintPageClsSu = 0 Then
            gintPageClsSu = 1
        End If
        ' FirstPG marks that the first header has been drawn. NewFlg forces a page break at the
        ' first column of each later day block.
        Dim NewFlg As Integer, FirstPG As Integer
        NewFlg = 0
        FirstPG = 0


        Dim HR As Integer
        ' Each pass covers the days HR to HR+gintPageYobiSu-1 for every selected lesson, so
        ' lessons are repeated across day blocks.
        For HR = 1 To gintDay Step gintPageYobiSu
            ' The column counter restarts for each day block; the break test below then sees
            ' NewFlg and starts a fresh page.
            GakShu = 0
            If WKintPrnOptLesson(0).iNum > 0 Then
                With WKintPrnOptLesson(0)  'with
                    ' Each entry from 1 to iNum holds a Lesson index in iNum. Entry 0 holds the
                    ' count.
                    For c = 1 To .iNum
                        A = WKintPrnOptLesson(c).iNum
                        GakShu = GakShu + 1
                        ' The first column ever is drawn on the page the caller already opened.
                        ' Every later overflow or new day block goes through NewPage.
                        If FirstPG = 1 Then
                            If gintPageClsSu < GakShu Or NewFlg = 1 Then
                                NewP = NewPage(PPEV, G)
                                ' When NewPage returns False while printing, drawing continues
                                ' unless a page range was chosen and gintPrintPage has passed
                                ' gintPrintToPage; in that case the routine jumps to the
                                ' end-of-document steps.
                                If NewP = False And gintPrinter = True Then
                                    If gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                        If gintPrintPage > gintPrintToPage Then
                                            GoTo Err_Proc
                                        End If
                                    End If
                                ElseIf NewP = False And gintPrinter = False Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo Err_Proc
                                    Else
                                        Exit Sub
                                    End If
                                End If
                                ' After a page break, the page is set up again and the font is
                                ' rebuilt from gintIFontSize scaled by PMRacio. The drawing
                                ' position is reset, the column counter restarts at 1, and the
                                ' header is redrawn for block start HR.
                                Rc = prnInit(PPEV)
                                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

                                PrintXY.X = 0
                                PrintXY.Y = 0
                                NewFlg = 0
                                GakShu = 1
                                Call subHutoLsn(c)
                                prnLsnKekaRanTM(PPEV, HR)
                            End If
                        Else
                            '★最初の一度のみ！
                            FirstPG = 1
                            Call subHutoLsn(c)
                            prnLsnKekaRanTM(PPEV, 1)
                        End If
                        ' The column X position is the column width times GakShu plus the pen
                        ' width, so slot 0 stays empty.
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                        prnLColorSet(G, A)

                        Pf1 = PFont.Size

                        ' gintprnRYAKUM picks which lesson name to print: 0 uses strName, 1 uses
                        ' strName1, and any other value uses strName2.
                        Select Case gintprnRYAKUM
                            Case 0
                                s = Trim(Lesson(A).strName)
                            Case 1
                                s = Trim(Lesson(A).strName1)
                            Case Else
                                s = Trim(Lesson(A).strName2)
                        End Select

                        ' A name longer than gintLetters gets a smaller font so it fits the
                        ' column. For example, size 10 with 4 letters and a 6-character name gives
                        ' 10*4/6 ≈ 6.67.
                        If gintLetters < Len(s) Then
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(s), PFont.Style)
                        End If


                        ' With three or more detail lines the header sits one gintzahyoY lower,
                        ' making room for the larger header band.
                        If B > 2 Then
                            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                        Else
                            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                        End If
                        ' kaishiSNG is added to every position to shift it by the page origin.
                        PrintXY = PrintXY + kaishiSNG
                        G.DrawString(s, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        ' The font is restored from Pf1, the size saved before any shrinking, so
                        ' each name is shrunk from the same base size.
                        PFont = New Font(PFont.FontFamily, Pf1, PFont.Style)
                        ' The room name is printed under the lesson name only when more than one
                        ' detail line is on. It uses the same shrink-to-fit rule, based on Pf1.
                        If B > 1 Then
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                            If B > 2 Then
                                PrintXY.Y = gintzahyoY * 4 + PPen.Width * 2
                            Else
                                PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                            End If
                            If gintLetters < Len(Trim(Room(Lesson(A).intRoom).strName)) Then
                                PFont = New Font(PFont.FontFamily, Pf1 * gintLetters / Len(Trim(Room(Lesson(A).intRoom).strName)), PFont.Style)
                            End If
                            PrintXY = PrintXY + kaishiSNG
                            G.DrawString(Trim(Room(Lesson(A).intRoom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, Pf1, PFont.Style)


                        '---全クラス表示-------------------------
                        Dim D_DH1 As Integer, Bunkatu As Short
                        ' DayCount numbers the days within the current page, starting at 1, and
                        ' sets each day's vertical offset.
                        DayCount = 0
                        For D_DH1 = HR To HR + gintPageYobiSu - 1
                            DDW = D_DH1
                            ' The last block can be shorter than gintPageYobiSu when gintDay is
                            ' not a multiple of it, so days beyond gintDay are skipped.
                            If DDW > gintDay Then
                                Exit For
                            End If
                            DayCount = DayCount + 1
                            For M_JIG1 = 1 To gintHour
                                M_JIG = (DDW - 1) * 8 + M_JIG1


                                '----------------------------
                                If InLesson2(A).DDHH(DDW, M_JIG1).intHOPT(1) > 29 Then
                                    Bunkatu = 1
                                Else
                                    Bunkatu = 0
                                End If
                                ' iLS selects the Sentaku or JUGYO record for this cell. iJU_KO is
                                ' the character position checked in each jFlg string.
                                iLS = InLesson(A).DDHH(DDW, M_JIG1).intNum(1)
                                iJU_KO = InLesson(A).DDHH(DDW, M_JIG1).intKnum(1)
                                ' The string from fstrKakuStar is handed to subPrnStar at each
                                ' printed line position.
                                DFG = fstrKakuStar(InLesson2(A).DDHH(DDW, M_JIG1).intHOPT(1))
                                strStar = DFG
                                Call FontBI(sItteModosiTZN(Bunkatu + 1, iLS, 0, DDW, M_JIG1))
                                ' LineNo goes through the four line slots. Each gintLPflg entry
                                ' gives the slot where its detail is drawn, so the order of the If
                                ' blocks below does not change placement.
                                For LineNo = 1 To 4   'line no
                                    ' gintLPflg(1) is the teacher line.
                                    If gintLPflg(1) = LineNo Then '講師#1
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                                        ' Cell Y is the day offset plus the hour row plus the line
                                        ' offset. For example, gintzahyoY 12, B 3, gintHour 6,
                                        ' DayCount 2, M_JIG1 3 and LineNo 2 give 38*6 + 38*3 + 36
                                        ' = 378, plus the pen width.
                                        PrintXY.Y = (DayCount - 1) * (gintzahyoY * B + 2) * gintHour + (gintzahyoY * B + 2) * M_JIG1 + gintzahyoY * (LineNo + 1) + PPen.Width
                                        PrintXY = PrintXY + kaishiSNG
                                        Call subPrnStar(G, strStar)
                                        If Bunkatu = 1 And gintSenflg = 1 Then
                                            Call subSenPRN(PPEV, CInt(gintzahyoY + 2), iLS, 1, iJU_KO, 2, A)
                                        Else
                                            If Bunkatu = 1 Then  '2007/06/24
                                                ' Only the first Sentaku entry that belongs to
                                                ' lesson A and has "○" at position iJU_KO is drawn.
                                                ' If none matches, only the mark is printed.
                                                For t = 1 To Sentaku(iLS).intCRLTMAX
                                                    If Sentaku(iLS).CRLT(t).intL = A And Mid(Sentaku(iLS).CRLT(t).jFlg, iJU_KO, 1) = "○" Then
                                                        prnTColorSet(G, Sentaku(iLS).CRLT(t).intT)
                                                        Select Case gintprnRYAKU
                                                            Case 0
                                                                G.DrawString(fstrMoji(Teach(Sentaku(iLS).CRLT(t).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 1
                                                                G.DrawString(fstrMoji(Teach(Sentaku(iLS).CRLT(t).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 2
                                                                G.DrawString(fstrMoji(Teach(Sentaku(iLS).CRLT(t).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        End Select
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                prnTColorSet(G, JUGYO(iLS).CRLT.intT)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        G.DrawString(fstrMoji(Teach(JUGYO(iLS).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        G.DrawString(fstrMoji(Teach(JUGYO(iLS).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        G.DrawString(fstrMoji(Teach(JUGYO(iLS).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    ' gintLPflg(2) is the class line. It follows the same rules as
                                    ' the teacher line, with class colours and names.
                                    If gintLPflg(2) = LineNo Then
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                                        PrintXY.Y = (DayCount - 1) * (gintzahyoY * B + 2) * gintHour + (gintzahyoY * B + 2) * M_JIG1 + gintzahyoY * (LineNo + 1) + PPen.Width
                                        PrintXY = PrintXY + kaishiSNG
                                        Call subPrnStar(G, strStar)
                                        If Bunkatu = 1 And gintSenflg = 1 Then
                                            Call subSenPRN(PPEV, CInt(gintzahyoY + 2), iLS, 3, iJU_KO, 2, A)
                                        Else
                                            If Bunkatu = 1 Then
                                                For t = 1 To Sentaku(iLS).intCRLTMAX
                                                    If Sentaku(iLS).CRLT(t).intL = A And Mid(Sentaku(iLS).CRLT(t).jFlg, iJU_KO, 1) = "○" Then
                                                        prnCColorSet(G, Sentaku(iLS).CRLT(t).intC)
                                                        Select Case gintprnRYAKU
                                                            Case 0
                                                                G.DrawString(fstrMoji(Class_Renamed(Sentaku(iLS).CRLT(t).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 1
                                                                G.DrawString(fstrMoji(Class_Renamed(Sentaku(iLS).CRLT(t).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 2
                                                                G.DrawString(fstrMoji(Class_Renamed(Sentaku(iLS).CRLT(t).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        End Select
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                prnCColorSet(G, JUGYO(iLS).CRLT.intC)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        G.DrawString(fstrMoji(Class_Renamed(JUGYO(iLS).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        G.DrawString(fstrMoji(Class_Renamed(JUGYO(iLS).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        G.DrawString(fstrMoji(Class_Renamed(JUGYO(iLS).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    ' gintLPflg(4) is the room line. It follows the same rules,
                                    ' with room colours and names.
                                    If gintLPflg(4) = LineNo Then
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                                        PrintXY.Y = (DayCount - 1) * (gintzahyoY * B + 2) * gintHour + (gintzahyoY * B + 2) * M_JIG1 + gintzahyoY * (LineNo + 1) + PPen.Width
                                        PrintXY = PrintXY + kaishiSNG
                                        Call subPrnStar(G, strStar)
                                        If Bunkatu = 1 And gintSenflg = 1 Then
                                            Call subSenPRN(PPEV, CInt(gintzahyoY + 2), iLS, 4, iJU_KO, 2, A)
                                        Else
                                            If Bunkatu = 1 Then
                                                For t = 1 To Sentaku(iLS).intCRLTMAX
                                                    If Sentaku(iLS).CRLT(t).intL = A And Mid(Sentaku(iLS).CRLT(t).jFlg, iJU_KO, 1) = "○" Then
                                                        prnRColorSet(G, Sentaku(iLS).CRLT(t).intR)
                                                        Select Case gintprnRYAKU
                                                            Case 0
                                                                G.DrawString(fstrMoji(Room(Sentaku(iLS).CRLT(t).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 1
                                                                G.DrawString(fstrMoji(Room(Sentaku(iLS).CRLT(t).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                            Case 2
                                                                G.DrawString(fstrMoji(Room(Sentaku(iLS).CRLT(t).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        End Select
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                prnRColorSet(G, JUGYO(iLS).CRLT.intR)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        G.DrawString(fstrMoji(Room(JUGYO(iLS).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        G.DrawString(fstrMoji(Room(JUGYO(iLS).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        G.DrawString(fstrMoji(Room(JUGYO(iLS).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    ' gintLPflg(3) is the subject line. It never goes through
                                    ' subSenPRN, even when gintSenflg is set.
                                    If gintLPflg(3) = LineNo Then
                                        PrintXY.X = (gintzahyoX * gintLetters + 2) * GakShu + PPen.Width
                                        PrintXY.Y = (DayCount - 1) * (gintzahyoY * B + 2) * gintHour + (gintzahyoY * B + 2) * M_JIG1 + gintzahyoY * (LineNo + 1) + PPen.Width
                                        PrintXY = PrintXY + kaishiSNG
                                        Call subPrnStar(G, strStar)
                                        ' For Sentaku cells, the name is JName(t) of the first
                                        ' matching entry. The colour is set from that entry's
                                        ' class, room, lesson and teacher.
                                        If Bunkatu = 1 Then
                                            For t = 1 To Sentaku(iLS).intCRLTMAX
                                                If Sentaku(iLS).CRLT(t).intL = A And Mid(Sentaku(iLS).CRLT(t).jFlg, iJU_KO, 1) = "○" Then
                                                    prnJColorSet(G, Sentaku(iLS).CRLT(t).intC, Sentaku(iLS).CRLT(t).intR, Sentaku(iLS).CRLT(t).intL, Sentaku(iLS).CRLT(t).intT)
                                                    G.DrawString(fstrMoji(Sentaku(iLS).JName(t), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            prnJColorSet(G, JUGYO(iLS).CRLT.intC, JUGYO(iLS).CRLT.intR, JUGYO(iLS).CRLT.intL, JUGYO(iLS).CRLT.intT)
                                            G.DrawString(fstrMoji(JUGYO(iLS).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End If
                                    End If
                                Next
                                ' The font style is rebuilt by masking gstrRFontBold with Bold and
                                ' gstrRFontItalic with Italic, which undoes any change FontBI made
                                ' before the next cell.
                                PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))

                            Next   ' Next M_JIG
                        Next    'Next D_DH
                        '-------------------------------------------
                    Next
                End With
            End If
            ' Setting NewFlg after each day block makes the first column of the next block start a
            ' new page.
            NewFlg = 1
        Next   'Next DDH

' This point is reached after all days are drawn or when the page range is exceeded.
Err_Proc:
        If gintCMTFlg = 1 And gintKobetu = 0 Then 'コメント有り2007/5/24
            ' After normal completion, M_JIG1 holds gintHour+1, so the comment text lands just
            ' below the last hour row of the final page.
            PrintXY.Y = (DayCount - 1) * (gintzahyoY * B + 2) * gintHour + (gintzahyoY * B + 2) * M_JIG1 + gintzahyoY + gintzahyoY + kaishiSNG.Height + PPen.Width
            PrintXY.X = kaishiSNG.Width
            G.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        '------------------------------------------------
        sEndDOC(PPEV)
        ' The completion message is shown only when printing to a printer, not in preview.
        If gintPrinter = True Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub

L1:
        ' Retry resumes at the statement that failed. Cancel goes to L2, which clears the error
        ' and returns without calling sEndDOC.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo L2
        End Select
        Exit Sub
L2:
        If gintPrinter = True Then
        End If
        ' The error is cleared so it does not carry over to the caller's next error check.
        Err.Clear()
    End Sub

End Module
