' Prints a timetable overview grid with a block of rows for each room and a column for each hour,
' grouping as many days side by side as fit across the page. prnRomKekaRanA sets the font size and
' works out how many days fit across and how many rooms fit down the page. An outer loop walks the
' day blocks and an inner loop walks the rooms, starting a new page when the room rows overflow or
' a new day block begins. Each cell gets its record from sPROMJCRLT and draws up to four items,
' each on the row its gintRPflg entry picks. It reads and changes shared module state such as
' PFont, PrintXY and gintPrintPage.
Option Strict Off
Option Explicit On
Partial Module prin2

	Public Sub prnRomKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
		' Any runtime error below jumps to the retry/cancel prompt at PrinterError.
		On Error GoTo PrinterError
		
		Dim pb As Integer
		Dim act As Integer
		Dim PPG As System.Drawing.Graphics
		Dim SvFontSize As Single
		Dim J As Integer
		Dim M As Integer
		Dim N As String
		
		Dim CRLTStar As tblCRLTStar
        Dim intItemRows As Integer
        Dim aintNum As Integer
		
		PPG = PPEV.Graphics
		' Keeps the caller's font size so it can be put back if prnInit fails.
		SvFontSize = PFont.Size
		
		' Runs before WKPrnTable(0).iNum is read as the room count.
		sPROMJCount(WKintPrnOptRoom)
		gintPrintPage = 1
		intItemRows = 0
		' Counts the enabled item rows per room. For example, gintRPflg = {1,2,0,0} gives 2 rows.
		For J = 1 To 4
			intItemRows = intItemRows + IIf(gintRPflg(J) > 0, 1, 0)
		Next J
		aintNum = WKPrnTable(0).iNum
		
		' With a page or width flag set, PrnItiranSize sets gintIFontSize from the room and row
		' counts. Otherwise the configured gintRFontSize is used unchanged.
		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
			PrnItiranSize(aintNum, intItemRows, PPEV)
		Else
			gintIFontSize = gintRFontSize
		End If
		
		' A non-zero result from prnInit stops the whole print after the original font size is put
		' back.
		If prnInit(PPEV) <> 0 Then
			PFont = New System.Drawing.Font(PFont.FontFamily, SvFontSize, PFont.Style)
			Exit Sub
		Else
			
			PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
			If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
				' Days per page is the usable width, less the room-name column, divided by the
				' cell width (zahyoX*letters+2) and by hours per day. The +0.001 stops a result
				' such as 3.9999 being truncated to 3. For example, width 1100, margin 0, cell 42
				' and 6 hours give (1100-40)/42/6 = 4.2, so 4 days.
				gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / 定義.gintHour + 0.001)
			Else
				gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / 定義.gintHour + 0.001)
			End If
			' Keeps the step of the day loop from being zero.
			If gintPageYobiSu = 0 Then gintPageYobiSu = 1
			If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
				' Rooms per page is the usable height, less three header line heights, divided by
				' the room block height (zahyoY*rows+2), minus one block. For example, height 850,
				' margin 0, zahyoY 20 and 2 rows give Int(789/42)-1 = 17.
				gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * intItemRows + 2)) - 1
			Else
				gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * intItemRows + 2)) - 1
			End If
			If gintPageClsSu = 0 Then gintPageClsSu = 1
			
			Dim YC, NewPFlg, cnt1, IntHajiMax, i, J2, jYOUBI, K2, L2, N1, N2, MAX1 As Integer
            Dim strRoomName As String = ""
            For jYOUBI = 1 To 定義.gintDay Step gintPageYobiSu
                MAX1 = 0
                ' MAX1 is the row position of the room on the current page. Position 0 is taken by
                ' the header, so rooms start at 1.
                For cnt1 = 1 To WKPrnTable(0).iNum
                    M = WKPrnTable(cnt1).iNum
                    MAX1 = MAX1 + 1
                    ' The first room of the whole print draws its headers on the page that is
                    ' already open. Later rooms break the page when it is full (MAX1 >
                    ' gintPageClsSu) or when YC marks a new day block.
                    If NewPFlg = 1 Then
                        If gintPageClsSu < MAX1 Or YC = 1 Then
                            NewP = NewPage(PPEV, PPG)
                            ' When NewPage returns False, a printer job past the last requested
                            ' page, or a preview on its last page, skips to the comment. A preview
                            ' on any other page ends the routine.
                            If NewP = False Then
                                If gintPrinter = True Then
                                    If gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                        If gintPrintPage > gintPrintToPage Then
                                            GoTo PrintComment
                                        End If
                                    End If
                                Else
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo PrintComment
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            IntHajiMax = prnInit(PPEV)
                            PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            YC = 0
                            ' After a break the current room becomes the top row, and the headers
                            ' are drawn for the current day block.
                            MAX1 = 1
                            Call subHutoRom(cnt1)
                            Call prnRomKekaRanM(PPEV, jYOUBI, WKPrnTable(0).iNum)
                        End If
                    Else
                        NewPFlg = 1
                        Call subHutoRom(cnt1)
                        Call prnRomKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                    End If
                    ' Room labels are drawn on the top row of each page and when iCNT is 1, so a
                    ' room that continues onto a new page is labelled again.
                    If MAX1 = 1 Or WKPrnTable(cnt1).iCNT = 1 Then
                        PrintXY.X = 1
                        Call prnRColorSet(PPG, M)
                        SvFontSize = PFont.Size
                        ' gintprnRYAKUM picks one of three name variants. Any other value keeps
                        ' the previous strRoomName.
                        Select Case gintprnRYAKUM
                            Case 0
                                strRoomName = Trim(Room(M).strName)
                            Case 1
                                strRoomName = Trim(Room(M).strName1)
                            Case 2
                                strRoomName = Trim(Room(M).strName2)
                        End Select

                        ' Shrinks the font in proportion so a long name fits the column width. For
                        ' example, size 10, 4 letters and a 5-character name give 8.
                        If gintLetters < Len(strRoomName) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, (PFont.Size * gintLetters) / (Len(strRoomName)), PFont.Style)
                        End If
                        ' Subtracting the size change moves a shrunk name down. Going from 10 to 8
                        ' adds 2.
                        PrintXY.Y = (MAX1) * (gintzahyoY * intItemRows + 2) + gintzahyoY * 2 + 1 - (((PFont.Size - SvFontSize))) * 1
                        PrintXY += kaishiSNG
                        PPG.DrawString(strRoomName, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PFont = New System.Drawing.Font(PFont.FontFamily, SvFontSize, PFont.Style)
                        ' A second label line (strZoku3) is drawn only when the room has at least
                        ' two item rows, and it uses the same shrinking rule.
                        If intItemRows > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY * 3 + 1 - ((PFont.Size - SvFontSize)) * 1
                            PrintXY += kaishiSNG
                            If gintLetters < Len(Trim(Room(M).strZoku3)) Then
                                PFont = New System.Drawing.Font(PFont.FontFamily, (SvFontSize * gintLetters) / (Len(Trim(Room(M).strZoku3))), PFont.Style)
                            End If
                            PPG.DrawString(Trim(Room(M).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New System.Drawing.Font(PFont.FontFamily, SvFontSize, PFont.Style)
                    End If
                    N2 = 0
                    ' N2 is the column of the day within the block. The loop stops early at the
                    ' last day, so the final block can be narrower.
                    For N1 = jYOUBI To jYOUBI + gintPageYobiSu - 1
                        i = N1
						If i > 定義.gintDay Then Exit For
						N2 = N2 + 1
						For J2 = 1 To 定義.gintHour
							K2 = (i - 1) * 8 + J2
							' Fetches the record for this room, day and hour. Its KakuFLG is
							' passed to subPrnStar before each item is drawn.
							Call sPROMJCRLT(i, J2, WKPrnTable(cnt1), CRLTStar)
							N = CRLTStar.KakuFLG
							Call FontBI(sItteModosiTZN(act + 1, pb, 0, i, J2))
							' For each item row L2, any item whose gintRPflg entry equals L2 is
							' drawn there. Entry 1 draws the lesson, 2 the teacher, 4 the class
							' and 3 the record's own sName.
							For L2 = 1 To intItemRows
                                If gintRPflg(1) = L2 Then
                                    ' Cell x is the day offset ((N2-1) * cell width * gintPrnHmax)
                                    ' plus J2 cells. For example, cell 42, N2 = 2, J2 = 3 and
                                    ' gintPrnHmax = 7 give 294 + 126 = 420.
                                    PrintXY.X = (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J2
                                    PrintXY.Y = MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY + gintzahyoY * L2 + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(PPG, N)
                                    Call prnLColorSet(PPG, CRLTStar.intL)
                                    ' gintprnRYAKU 0, 1 or 2 picks strName, strName1 or strName2.
                                    ' Any other value draws nothing for that item.
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PPG.DrawString(fstrMoji(定義.Lesson(CRLTStar.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PPG.DrawString(fstrMoji(定義.Lesson(CRLTStar.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PPG.DrawString(fstrMoji(定義.Lesson(CRLTStar.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintRPflg(2) = L2 Then
                                    PrintXY.X = (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J2
                                    PrintXY.Y = MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY + gintzahyoY * L2 + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(PPG, N)
                                    Call prnTColorSet(PPG, CRLTStar.intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PPG.DrawString(fstrMoji(定義.Teach(CRLTStar.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PPG.DrawString(fstrMoji(定義.Teach(CRLTStar.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PPG.DrawString(fstrMoji(定義.Teach(CRLTStar.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintRPflg(4) = L2 Then
                                    PrintXY.X = (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J2
                                    PrintXY.Y = MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY + gintzahyoY * L2 + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(PPG, N)
                                    Call prnCColorSet(PPG, CRLTStar.intC)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PPG.DrawString(fstrMoji(定義.Class_Renamed(CRLTStar.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PPG.DrawString(fstrMoji(定義.Class_Renamed(CRLTStar.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PPG.DrawString(fstrMoji(定義.Class_Renamed(CRLTStar.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintRPflg(3) = L2 Then
                                    PrintXY.X = (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J2
                                    PrintXY.Y = MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY + gintzahyoY * L2 + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(PPG, N)
                                    Call prnJColorSet(PPG, CRLTStar.intC, CRLTStar.intR, CRLTStar.intL, CRLTStar.intT)
                                    PPG.DrawString(fstrMoji(CRLTStar.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Next L2
                            ' Rebuilds the font style from the bold bit (1) and italic bit (2) of
                            ' the report settings, so a style set for one cell does not carry over
                            ' to the next.
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(System.Math.Abs(1 And gstrRFontBold) Or System.Math.Abs(2 And gstrRFontItalic), System.Drawing.FontStyle))
                            If gintPrintNaname = 0 Then
                                ' When diagonal marking is on (gintPrintNaname = 0), a cell whose
                                ' iNM value is 0 or above 89 is struck through from its top-left
                                ' to its bottom-right corner.
                                If Room(M).iOPT.iNM(i, J2) = 0 Or Room(M).iOPT.iNM(i, J2) > 89 Then
                                    PPG.DrawLine(PPen, (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J2 + kaishiSNG.Width, MAX1 * (gintzahyoY * intItemRows + 2) + gintzahyoY * 2 + kaishiSNG.Height, (N2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (J2 + 1) + kaishiSNG.Width, (MAX1 + 1) * (gintzahyoY * intItemRows + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next J2
                    Next N1
                Next cnt1
                ' Makes the first room of the next day block force a page break.
                YC = 1

' Reached after each day block and by the jumps taken at the end of the range. The comment is
' placed half a line above the last PrintXY position that was drawn.
PrintComment:
                If gintCMTFlg = 1 And gintKobetu = 0 Then
                    PPG.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                    PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1
                    PPG.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                End If
            Next jYOUBI

            ' After the last day block the document is ended, and only a real printer job shows
            ' the completion message.
            Call sEndDOC(PPEV)
            If gintPrinter = True Then MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If

        Exit Sub

PrinterError:
        ' Retry runs the failing statement again. Cancel clears the error and leaves the routine.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo EndLogError
        End Select
        Exit Sub

EndLogError: 
        If gintPrinter = True Then
		End If
		Err.Clear()
	End Sub
End Module
