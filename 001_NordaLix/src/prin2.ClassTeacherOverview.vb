' Prints the combined class and teacher overview timetable. Each selected class, then each
' selected teacher, gets a band of text lines, and the columns run across days and periods.
' prnCTKekaRan first works out, from the page bounds and cell sizes, how many days fit across a
' page and how many bands fit down it. It then walks the days in blocks of that size, drawing
' class bands and then teacher bands on one running row count. Page breaks go through NewPage,
' prnInit and prnCTKekaRanM, and every day block after the first opens a new page. Module-level
' state (PFont, PrintXY, kaishiSNG, gintPrintPage) carries the layout between these calls, and the
' run ends at prnEx with an optional comment line and sEndDOC.
Option Strict Off
Option Explicit On

Partial Module prin2
	
    ''' <summary>
    ''' Draws onto PPEV.Graphics from the module's timetable arrays. The page geometry it computes
    ''' goes into module-level fields such as gintPageYobiSu and gintPageClsSu rather than into
    ''' locals.
    ''' </summary>
    Public Sub prnCTKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

		Dim YYFont As Single
		
		Dim Chr As String
		Dim Chr1 As String
		Dim Chr2 As String
		Dim i As System.Drawing.Graphics
		Dim k As Integer, r As Integer
        Dim wkD As Integer
        Dim wkH As Integer
		Dim wkD1 As Integer
		Dim Hi As Integer

		' i is the page Graphics used for every DrawString and DrawLine below; it is also handed
		' to NewPage and to the colour setters.
		i = PPEV.Graphics
		
		' From here on, any runtime error jumps to prnErr, where Retry re-runs the failing
		' statement through Resume.
		On Error GoTo prnErr
		' The page counter starts at 1 and is compared with gintPrintToPage and gintMAXPage at
		' each page break below.
		gintPrintPage = 1
		
		Dim t As Integer
		Dim m As Integer
        Dim wkPageInjiHizu As Integer
        Dim wkPageFlg As Integer
        Dim wkCT As Integer
        Dim wkClsSu As Integer
        Dim wkTchSu As Integer
        Dim wkCPSu As Integer
        Dim wkTPSu As Integer
		Dim Flg1 As Integer
		Dim Flg As Integer
		Dim w1 As Integer
		Dim Hi1 As Integer
		Dim a As Integer
		Dim b As Integer
		Dim a1 As Integer


        ' wkCPSu and wkTPSu count how many of the four display items are switched on for class
        ' bands and for teacher bands.
        wkCPSu = 0
        wkTPSu = 0

        m = 1
        Do
            ' A True comparison converts to -1, so subtracting CShort(flag > 0) adds 1 for each
            ' enabled item. Example: gintCPflg values 1, 2, 0, 3 give wkCPSu 3.
            wkCPSu = wkCPSu - CShort(gintCPflg(m) > 0)
            wkTPSu = wkTPSu - CShort(gintTPflg(m) > 0)
            m = m + 1
        Loop Until m > 4

        ' t is the number of text lines per band, the larger of the two counts. Class and teacher
        ' bands therefore share one band height, gintzahyoY * t + 2.
        t = wkCPSu
        If wkTPSu > t Then
            t = wkTPSu
        End If

        ' Index 0 of each option array holds the number of selected classes or teachers; entries 1
        ' onward hold their indexes.
        wkClsSu = WKintPrnOptClass(0).iNum
        wkTchSu = WKintPrnOptTeach(0).iNum
        ' With either fit-to-page flag set, prnTITIRANSize is called with the total band count and
        ' the lines per band. Otherwise gintIFontSize is taken straight from gintRFontSize.
        If (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
            Call prnTITIRANSize(wkClsSu + wkTchSu, t, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
		
        ' When prnInit returns True, the font is still rebuilt at the current size, and the method
        ' returns before any layout or drawing.
        If prnInit(PPEV) Then
            PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

            Exit Sub
        End If

        ' The print font is gintIFontSize scaled by PMRacio; the family and style carry over from
        ' the existing PFont.
        PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        ' CountTjikan runs once here, before any band is drawn; the teacher totals column later
        ' reads Tjikan.
        Call MainAndSub.CountTjikan()

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' PageBounds is in hundredths of an inch, and dividing by 0.254 turns a millimetre
            ' margin into that unit. The margin is taken on both sides and the label column is
            ' removed before dividing by one cell width per period. Int floors. The 0.001 keeps a
            ' float result such as 5.9999 from dropping a day. Example: width 1169, no margin,
            ' cells 32 wide with a 30-wide label, 6 periods: (1169 - 30) / 32 / 6 = 5.93, which
            ' floors to 5 days.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        Else
            ' This is the same days-per-page formula as the fit-to-page branch, with the
            ' conversion to Integer written out.
            gintPageYobiSu = CInt(Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001))
        End If

		' Forced to at least 1 because it is the Step of the day loop below, and a zero step would
		' never advance r.
		If gintPageYobiSu = 0 Then
			gintPageYobiSu = 1
		End If
		
        ' Bands per page: the height less both margins, three header rows and 1, divided by one
        ' band height and floored, minus one because bands are placed from row 1. Example: height
        ' 827, no margin, gintzahyoY 20, t 2 gives (827 - 60 - 1) / 42 = 18.2, floored to 18, so
        ' 17 bands.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * t + 2)) - 1
        Else
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * t + 2)) - 1)
        End If
		
		' Kept at 1 or more even when the page is too short for a single band.
		If gintPageClsSu = 0 Then
			gintPageClsSu = 1
		End If

		' wkPageFlg forces a page break before the next band, and wkPageInjiHizu marks that the
		' first heading has been drawn. Flg1 records whether the last band drawn was a class (1)
		' or a teacher (2), which prnEx uses to place the comment.
		wkPageFlg = 0
		wkPageInjiHizu = 0
		Flg1 = 0
		' Each pass covers one block of gintPageYobiSu days starting at day r. Example: 12 days
		' with 5 per page gives r = 1, 6, 11, and the last block holds two days.
		For r = 1 To gintDay Step gintPageYobiSu
			
			' The band counter restarts for every day block, so the first band after a break sits
			' at row 1.
			wkClsSu = 0
			
			If WKintPrnOptClass(0).iNum > 0 Then
				For Hi = 1 To WKintPrnOptClass(0).iNum
					k = WKintPrnOptClass(Hi).iNum
					wkClsSu = wkClsSu + 1
					
					' Before any band has been drawn, the else branch draws the heading without a
					' page break. After that, a break comes when the running count passes
					' gintPageClsSu or when a new day block has begun.
					If wkPageInjiHizu = 1 Then
						
						If gintPageClsSu < wkClsSu Or wkPageFlg = 1 Then
							
							' NewPage's result decides whether drawing goes on. When it is False
							' during a page-range print, drawing stops at prnEx once gintPrintPage
							' is past gintPrintToPage. When it is False and output is not going to
							' the printer, the method returns here, unless gintPrintPage equals
							' gintMAXPage, in which case it finishes through prnEx.
							NewP = NewPage(PPEV, i)
							If Not NewP AndAlso gintPrinter AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
								If gintPrintPage > gintPrintToPage Then
									GoTo prnEx
								End If
							ElseIf Not NewP AndAlso Not gintPrinter Then
								If gintPrintPage = gintMAXPage Then
									GoTo prnEx
								End If
								Exit Sub
							End If
							
							' After the break, the layout state is reset: the font is rebuilt,
							' PrintXY is zeroed, the break flag is cleared and the current band is
							' counted as row 1 of the new page.
							Flg = prnInit(PPEV)
							PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
							PrintXY.X = 0% 'ラインの移動
							PrintXY.Y = 0% 'ラインの移動
							wkPageFlg = 0
							wkClsSu = 1
							
							' subHutoCT gets the band's position in the combined
							' class-then-teacher list; teacher bands later pass the class count
							' plus their own index.
							Call subHutoCT(Hi)
							
							' The heading for the new page is given the start day r of the current
							' block along with both list sizes.
							Call prnCTKekaRanM(PPEV, r, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
							
						End If
					Else
						wkPageInjiHizu = 1

						Call subHutoCT(Hi)
						
						' Passing 1 as the start day equals r at this point. The class list is the
						' same in every block, so the first band ever drawn falls in the first
						' block.
						Call prnCTKekaRanM(PPEV, 1, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
					End If
					
					' Flg1 is 1 while the last band drawn is a class.
					Flg1 = 1
					
					' Every band label starts at X = 1, plus the kaishiSNG offset.
					PrintXY.X = 1
					prnCColorSet(i, k)
					YYFont = PFont.Size
					
					' gintprnRYAKUM picks which of the three stored names labels the band. A value
					' outside 0 to 2 leaves Chr2 holding the previous band's label.
					Select Case gintprnRYAKUM
						Case 0
							Chr2 = Trim(Class_Renamed(k).strName)
						Case 1
							Chr2 = Trim(Class_Renamed(k).strName1)
						Case 2
							Chr2 = Trim(Class_Renamed(k).strName2)
					End Select
					' A label longer than gintLetters characters gets a proportionally smaller
					' font. Example: size 10, gintLetters 3 and a five-character name give size 6.
					If gintLetters < Len(Chr2) Then
						PFont = New System.Drawing.Font(PFont.FontFamily, PFont.Size * gintLetters / Len(Chr2), PFont.Style)
					End If
					' Band row wkClsSu starts wkClsSu band heights down, and its first line sits
					' gintzahyoY * 2 + 1 into that. Subtracting the size change moves a shrunk
					' label down by the points it lost, 4 in the example above.
					PrintXY.Y = (wkClsSu) * (gintzahyoY * t + 2) + gintzahyoY * 2 + 1 - (PFont.Size - YYFont) * 1
					' kaishiSNG is added as a size to every drawn position, shifting the whole
					' grid by the same amount.
					PrintXY = PrintXY + kaishiSNG
					
					i.DrawString(Chr2, PFont, PBrush, PrintXY.X, PrintXY.Y)
					
                    ' The full size YYFont is restored before the second label line and the cells.
                    PFont = New System.Drawing.Font(PFont.FontFamily, YYFont, PFont.Style)

                    ' Only bands of two or more lines show the second label line, strZoku3, one
                    ' gintzahyoY below the name.
                    If t > 1 Then

                        PrintXY.X = 1
                        PrintXY.Y = (wkClsSu) * (gintzahyoY * t + 2) + gintzahyoY * 3 + 1 - (PFont.Size - YYFont) * 1
                        PrintXY = PrintXY + kaishiSNG

                        ' strZoku3 is shrunk by the same letters-to-length ratio as the name when
                        ' it is too long.
                        If gintLetters < Len(Trim(Class_Renamed(k).strZoku3)) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, YYFont * gintLetters / Len(Trim(Class_Renamed(k).strZoku3)), PFont.Style)
                        End If

                        i.DrawString(Trim(Class_Renamed(k).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    PFont = New System.Drawing.Font(PFont.FontFamily, YYFont, PFont.Style)

                    ' wkD1 counts the day columns on this page from 1, while wkD is the absolute
                    ' day number.
                    wkD1 = 0
					' When the block runs past gintDay the loop stops, so a short last block
					' leaves its right-hand columns empty.
					For wkD = r To r + gintPageYobiSu - 1
						If wkD > gintDay Then
							
							Exit For
							
						End If
						wkD1 = wkD1 + 1
						
                        ' Periods run from 1 to gintHour, while the horizontal step per day in the
                        ' X formulas uses gintPrnHmax cells.
                        For wkH = 1 To gintHour

							' An intHOPT(1) above 29 switches the cell to the Sentaku data (Hi1 =
							' 1); otherwise the entry comes from JUGYO.
							If InClass2(k).DDHH(wkD, wkH).intHOPT(1) > 29 Then
								Hi1 = 1
							Else
								Hi1 = 0
							End If
							
							' a indexes JUGYO or Sentaku depending on Hi1. b is the character
							' position checked in each CRLT entry's jFlg below.
							a = InClass(k).DDHH(wkD, wkH).intNum(1)
							
							b = InClass(k).DDHH(wkD, wkH).intKnum(1)
							
							' Chr is the marker handed to subPrnStar before each enabled item in
							' this cell.
							Chr = fstrKakuStar(InClass2(k).DDHH(wkD, wkH).intHOPT(1))
							
							' FontBI is applied once per cell, before any item is drawn, using the
							' value sItteModosiTZN returns for this slot.
							FontBI(CShort(sItteModosiTZN(Hi1 + 1, a, 0, wkD, wkH)))

                            ' Each wkCT is one line of the band, and gintCPflg(n) holds the line
                            ' that item n goes on. The four If blocks place lesson (1), teacher
                            ' (2), room (4) and the JUGYO or JName text (3) on the lines the
                            ' settings choose. An item whose flag is 0 never matches, since wkCT
                            ' starts at 1.
                            For wkCT = 1 To wkCPSu

                                If gintCPflg(1) = wkCT Then

                                    ' Cell X is the width of the earlier days on this page
                                    ' (gintPrnHmax cells each) plus wkH cells, the first cell
                                    ' being the label column. Example: gintzahyoX 10 and
                                    ' gintLetters 3 give a 32-wide cell, so day column 2 with
                                    ' gintPrnHmax 6 at period 3 gives 192 + 96 = 288.
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng((wkClsSu) * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    ' For Sentaku slots with gintSenflg 1, subSenPRN draws this
                                    ' item. It is given the Sentaku index, item code 2, position
                                    ' b, kind 3 and the class index, as used for class bands.
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 2, b, 3, k)

                                    ElseIf Hi1 = 1 Then

                                        ' Without gintSenflg, the Sentaku's own name stands in for
                                        ' the lesson name, coloured by prnSColorSet.
                                        prnSColorSet(i, a)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Sentaku(a).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Sentaku(a).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Sentaku(a).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    Else

                                        ' Plain lessons show the name of the JUGYO entry's lesson,
                                        ' coloured by that lesson.
                                        prnLColorSet(i, JUGYO(a).CRLT.intL)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                If gintCPflg(2) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkClsSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 1, b, 3, k)

                                    ElseIf Hi1 = 1 Then

                                        ' A Sentaku lists CRLT entries, and the first one whose
                                        ' class is this band's class and whose jFlg has ○ at
                                        ' position b supplies the teacher. If none matches, this
                                        ' line stays blank.
                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            If Sentaku(a).CRLT(m).intC = k And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                prnTColorSet(i, Sentaku(a).CRLT(m).intT)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        i.DrawString(fstrMoji(Teach(Sentaku(a).CRLT(m).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        i.DrawString(fstrMoji(Teach(Sentaku(a).CRLT(m).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        i.DrawString(fstrMoji(Teach(Sentaku(a).CRLT(m).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For

                                            End If
                                        Next m

                                    Else

                                        prnTColorSet(i, JUGYO(a).CRLT.intT)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Teach(JUGYO(a).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Teach(JUGYO(a).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Teach(JUGYO(a).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If

                                If gintCPflg(4) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkClsSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 4, b, 3, k)

                                    ElseIf Hi1 = 1 Then

                                        ' The room is found in the same way: the first CRLT entry
                                        ' for this class marked ○ at position b.
                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            If Sentaku(a).CRLT(m).intC = k And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                prnRColorSet(i, Sentaku(a).CRLT(m).intR)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For

                                            End If
                                        Next m

                                    Else

                                        prnRColorSet(i, JUGYO(a).CRLT.intR)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If

                                If gintCPflg(3) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkClsSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)

                                    ' Item 3 has no subSenPRN call. For Sentaku slots it prints
                                    ' the JName of the matching CRLT entry, coloured from that
                                    ' entry's class, room, lesson and teacher.
                                    If Hi1 = 1 Then

                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            If Sentaku(a).CRLT(m).intC = k And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                prnJColorSet(i, Sentaku(a).CRLT(m).intC, Sentaku(a).CRLT(m).intR, Sentaku(a).CRLT(m).intL, Sentaku(a).CRLT(m).intT)

                                                i.DrawString(fstrMoji(Sentaku(a).JName(m), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                Exit For

                                            End If
                                        Next m

                                    Else

                                        prnJColorSet(i, JUGYO(a).CRLT.intC, JUGYO(a).CRLT.intR, JUGYO(a).CRLT.intL, JUGYO(a).CRLT.intT)

                                        i.DrawString(fstrMoji(JUGYO(a).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    End If
                                End If
                            Next wkCT
                            ' Once all lines of the cell are drawn, PFont is rebuilt at the same
                            ' size with the user's bold and italic choice, and the previous font
                            ' object is disposed. Bold is 1 and Italic is 2, so And with the
                            ' converted flag keeps a bit only when the flag has it; a flag of -1
                            ' keeps it.
                            Dim prevFont As System.Drawing.Font = PFont
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(System.Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or System.Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            prevFont.Dispose()

                            '-----------------------------------------------------------------------------'
                            'ななめ線を描く
                            '-----------------------------------------------------------------------------'
                            If gintPrintNaname = 0 Then
                                ' A diagonal is drawn across the cell when gintPrintNaname is 0
                                ' and the class's iNM for this slot is 0 or above 89. It runs from
                                ' the cell's left edge at the band's first-line height to its
                                ' right edge one band height lower.
                                If Class_Renamed(k).iOPT.iNM(wkD, wkH) = 0 Or Class_Renamed(k).iOPT.iNM(wkD, wkH) > 89 Then
                                    i.DrawLine(PPen, CSng((wkD1 - 1) * (CSng(gintzahyoX) * gintLetters + 2) * gintPrnHmax + (CSng(gintzahyoX) * gintLetters + 2) * CSng(wkH) + CSng(kaishiSNG.Width)), CSng(wkClsSu * (CSng(gintzahyoY) * t + 2) + CSng(gintzahyoY) * 2 + CSng(kaishiSNG.Height)), CSng((wkD1 - 1) * (CSng(gintzahyoX) * gintLetters + 2) * gintPrnHmax + (CSng(gintzahyoX) * gintLetters + 2) * (CSng(wkH) + 1) + CSng(kaishiSNG.Width)), CSng(((wkClsSu) + 1) * (CSng(gintzahyoY) * t + 2) + CSng(gintzahyoY) * 2 + CSng(kaishiSNG.Height)))
                                End If
                            End If
                        Next wkH
                    Next wkD
                Next Hi
            End If
  
            ' Teacher bands carry on the row count left by the class bands, so they follow the
            ' classes on the same page until gintPageClsSu is passed.
            wkTchSu = wkClsSu
  
            If WKintPrnOptTeach(0).iNum > 0 Then
                For w1 = 1 To WKintPrnOptTeach(0).iNum
                    a1 = WKintPrnOptTeach(w1).iNum
                    wkTchSu = wkTchSu + 1
  
                    If wkPageInjiHizu = 1 Then
                        ' This is the same page-break test as for class bands, using the shared
                        ' running count.
                        If gintPageClsSu < wkTchSu Or wkPageFlg = 1 Then
                            NewP = NewPage(PPEV, i)
                            If Not NewP AndAlso gintPrinter AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then
                                    GoTo prnEx
                                End If
                            ElseIf Not NewP AndAlso Not gintPrinter Then
                                If gintPrintPage = gintMAXPage Then
                                    GoTo prnEx
                                End If
                                Exit Sub
                            End If
                            ' Unlike the class branch, a True result from prnInit here ends the
                            ' method.
                            If prnInit(PPEV) Then
                                Exit Sub
                            End If
                            PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PrintXY.X = 0% 'ラインの移動
                            PrintXY.Y = 0% 'ラインの移動
                            wkPageFlg = 0
                            wkTchSu = 1

                            ' The teacher's position in the combined list is the number of classes
                            ' plus its own index.
                            Call subHutoCT(WKintPrnOptClass(0).iNum + w1)
                            Call prnCTKekaRanM(PPEV, r, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)

                        End If
                    Else

                        wkPageInjiHizu = 1

                        Call subHutoCT(WKintPrnOptClass(0).iNum + w1)

                        Call prnCTKekaRanM(PPEV, r, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                    End If

                    ' Flg1 is 2 while the last band drawn is a teacher.
                    Flg1 = 2

                    PrintXY.X = 1
                    prnTColorSet(i, a1)
                    YYFont = PFont.Size

                    Select Case gintprnRYAKUM
                        Case 0
                            Chr1 = Trim(Teach(a1).strName)
                        Case 1
                            Chr1 = Trim(Teach(a1).strName1)
                        Case 2
                            Chr1 = Trim(Teach(a1).strName2)
                    End Select
                    If gintLetters < Len(Chr1) Then
                        PFont = New System.Drawing.Font(PFont.FontFamily, PFont.Size * gintLetters / Len(Chr1), PFont.Style)
                    End If
                    ' The teacher label is placed and shrunk the same way as a class label.
                    PrintXY.Y = (wkTchSu) * (gintzahyoY * t + 2) + gintzahyoY * 2 + 1 - (PFont.Size - YYFont) * 1
                    PrintXY = PrintXY + kaishiSNG
                    i.DrawString(Chr1, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PFont = New System.Drawing.Font(PFont.FontFamily, YYFont, PFont.Style)

                    If t > 1 Then

                        PrintXY.X = 1
                        PrintXY.Y = (wkTchSu) * (gintzahyoY * t + 2) + gintzahyoY * 3 + 1 - (PFont.Size - YYFont) * 1
                        PrintXY = PrintXY + kaishiSNG

                        ' An over-long strZoku3 gets a shrunk font; otherwise the full size is set
                        ' explicitly before drawing.
                        If gintLetters < Len(Trim(Teach(a1).strZoku3)) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, YYFont * gintLetters / Len(Trim(Teach(a1).strZoku3)), PFont.Style)
                        Else
                            PFont = New System.Drawing.Font(PFont.FontFamily, YYFont, PFont.Style)
                        End If

                        i.DrawString(Trim(Teach(a1).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    PFont = New System.Drawing.Font(PFont.FontFamily, YYFont, PFont.Style)

                    'interval定義
                    wkD1 = System.Math.Min(gintPageYobiSu, gintDay - r + 1)

                    ' Two-line bands show Tjikan column 1, plus a second line with column 2 after
                    ' "+" when that is above 0; single-line bands show column 0. wkD1 is the
                    ' smaller of the block size and the days left, so with 12 days, 5 per page and
                    ' r = 11 it is 2.
                    If t > 1 Then
                        ' wkD1 holds the number of days in the current day block, and the
                        ' totals column sits
                        ' just after that many day blocks. Example: cell width 32, gintHour 6,
                        ' wkD1 5, gintzahyoX 10, gintLetters 3 gives 1 + 960 + 32 + 10 = 1003
                        ' before the offset.
                        PrintXY.X = 1 + wkD1 * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = (wkTchSu) * (gintzahyoY * t + 2) + gintzahyoY * 2 + 1
                        PrintXY = PrintXY + kaishiSNG
                        ' Str puts a leading space before a non-negative number, and the result is
                        ' passed through fstrMoji with gintLetters.
                        i.DrawString(fstrMoji(Str(Tjikan(a1, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        If Tjikan(a1, 2) > 0 Then

                            PrintXY.X = 1 + wkD1 * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            PrintXY.Y = (wkTchSu) * (gintzahyoY * t + 2) + gintzahyoY * 3 + 1
                            PrintXY = PrintXY + kaishiSNG
                            i.DrawString("+" & fstrMoji(Str(Tjikan(a1, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        End If
                    Else

                        PrintXY.X = 1 + wkD1 * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = (wkTchSu) * (gintzahyoY * t + 2) + gintzahyoY * 2 + 1
                        PrintXY = PrintXY + kaishiSNG
                        i.DrawString(fstrMoji(Str(Tjikan(a1, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    End If

                    ' wkD1 is reset so that the day columns are counted from 1 again for the
                    ' cells.
                    wkD1 = 0

                    For wkD = r To r + gintPageYobiSu - 1
                        If wkD > gintDay Then

                            Exit For

                        End If
                        wkD1 = wkD1 + 1

                        For wkH = 1 To gintHour

                            ' The same Sentaku test as for classes, read from the teacher's slot
                            ' data.
                            If InTeach2(a1).DDHH(wkD, wkH).intHOPT(1) > 29 Then
                                Hi1 = 1
                            Else
                                Hi1 = 0
                            End If

                            a = InTeach(a1).DDHH(wkD, wkH).intNum(1)

                            b = InTeach(a1).DDHH(wkD, wkH).intKnum(1)

                            Chr = fstrKakuStar(InTeach2(a1).DDHH(wkD, wkH).intHOPT(1))

                            FontBI(CShort(sItteModosiTZN(Hi1 + 1, a, 0, wkD, wkH)))

                            ' gintTPflg plays the role of gintCPflg for teacher bands, except that
                            ' item 2 shows the class instead of the teacher.
                            For wkCT = 1 To wkTPSu

                                If gintTPflg(1) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkTchSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        prnSColorSet(i, a)
                                        ' Teacher bands pass kind 1 and the teacher index to
                                        ' subSenPRN.
                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 2, b, 1, a1)

                                    ElseIf Hi1 = 1 Then
                                        prnSColorSet(i, a)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Sentaku(a).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Sentaku(a).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Sentaku(a).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    Else
                                        prnLColorSet(i, JUGYO(a).CRLT.intL)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Lesson(JUGYO(a).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                If gintTPflg(2) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkTchSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 3, b, 1, a1)

                                    ElseIf Hi1 = 1 Then
                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            ' The CRLT entries are matched on this teacher rather
                                            ' than on a class, and the first entry marked ○ at
                                            ' position b supplies the class.
                                            If Sentaku(a).CRLT(m).intT = a1 And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                prnCColorSet(i, Sentaku(a).CRLT(m).intC)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        i.DrawString(fstrMoji(Class_Renamed(Sentaku(a).CRLT(m).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        i.DrawString(fstrMoji(Class_Renamed(Sentaku(a).CRLT(m).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        i.DrawString(fstrMoji(Class_Renamed(Sentaku(a).CRLT(m).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For

                                            End If
                                        Next m

                                    Else

                                        prnCColorSet(i, JUGYO(a).CRLT.intC)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Class_Renamed(JUGYO(a).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Class_Renamed(JUGYO(a).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Class_Renamed(JUGYO(a).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If

                                If gintTPflg(4) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkTchSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG

                                    subPrnStar(i, Chr)
                                    If Hi1 = 1 And gintSenflg = 1 Then

                                        Call subSenPRN(PPEV, gintzahyoY + 2, a, 4, b, 1, a1)

                                    ElseIf Hi1 = 1 Then
                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            ' The room comes from the first CRLT entry for this
                                            ' teacher that is marked ○ at position b.
                                            If Sentaku(a).CRLT(m).intT = a1 And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                prnRColorSet(i, Sentaku(a).CRLT(m).intR)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        i.DrawString(fstrMoji(Room(Sentaku(a).CRLT(m).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For

                                            End If
                                        Next m
                                    Else

                                        prnRColorSet(i, JUGYO(a).CRLT.intR)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                i.DrawString(fstrMoji(Room(JUGYO(a).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If

                                End If

                                If gintTPflg(3) = wkCT Then
                                    PrintXY.X = CSng((wkD1 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * wkH)
                                    PrintXY.Y = CSng(wkTchSu * (gintzahyoY * t + 2) + gintzahyoY + gintzahyoY * wkCT + 1)
                                    PrintXY = PrintXY + kaishiSNG
                                    subPrnStar(i, Chr)
                                    ' For teachers, item 3 prints JName or the JUGYO name with no
                                    ' colour call of its own.
                                    If Hi1 = 1 Then
                                        For m = 1 To Sentaku(a).intCRLTMAX
                                            If Sentaku(a).CRLT(m).intT = a1 And Mid(Sentaku(a).CRLT(m).jFlg, b, 1) = "○" Then

                                                i.DrawString(fstrMoji(Sentaku(a).JName(m), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                Exit For

                                            End If
                                        Next m

                                    Else
                                        i.DrawString(fstrMoji(JUGYO(a).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    End If
                                End If
                            Next wkCT
                            Dim prevFont As System.Drawing.Font = PFont
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(System.Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or System.Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            prevFont.Dispose()
                            '-----------------------------------------------------------------------------
                            'ななめ線を描く
                            '-----------------------------------------------------------------------------
                            If gintPrintNaname = 0 Then
                                If Teach(a1).iOPT.iNM(wkD, wkH) = 0 Or Teach(a1).iOPT.iNM(wkD, wkH) > 89 Then
                                    ' The diagonal rule is the same as for classes, using the
                                    ' teacher's iNM for the slot.
                                    i.DrawLine(PPen, CSng((wkD1 - 1) * (CSng(gintzahyoX) * gintLetters + 2) * gintPrnHmax + (CSng(gintzahyoX) * gintLetters + 2) * CSng(wkH) + CSng(kaishiSNG.Width)), CSng(wkTchSu * (CSng(gintzahyoY) * t + 2) + CSng(gintzahyoY) * 2 + CSng(kaishiSNG.Height)), CSng((wkD1 - 1) * (CSng(gintzahyoX) * gintLetters + 2) * gintPrnHmax + (CSng(gintzahyoX) * gintLetters + 2) * (CSng(wkH) + 1) + CSng(kaishiSNG.Width)), CSng(((wkTchSu) + 1) * (CSng(gintzahyoY) * t + 2) + CSng(gintzahyoY) * 2 + CSng(kaishiSNG.Height)))
                                End If
                            End If
                        Next wkH

                    Next wkD

                Next w1

            End If

            ' Marks that the next band, which belongs to the next day block, must open a new page.
            wkPageFlg = 1

        Next r
' Reached when the loops finish, or when a page-range or preview limit stops drawing.
prnEx: 

        ' コメント（文書）
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            ' The comment is placed below the last band by adjusting from the last drawn Y by the
            ' difference in line counts. Example: gintzahyoY 20, wkTPSu 3, wkCPSu 1 and a class
            ' band last gives 20 * 1.5 + 1 = 31 down. The reverse case, a teacher band last with
            ' wkTPSu 1 and wkCPSu 3, also moves 31 down.
            If wkTPSu > wkCPSu And Flg1 = 1 Then
                PrintXY.Y = CSng(PrintXY.Y + gintzahyoY * (wkTPSu - wkCPSu - (1 / 2)) + 1)
            ElseIf wkTPSu < wkCPSu And Flg1 = 2 Then
                PrintXY.Y = CSng(PrintXY.Y - gintzahyoY * (wkTPSu - wkCPSu + (1 / 2)) + 1)
            Else
                PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1
            End If
            ' After the adjustment, the comment moves two lines further down and is drawn at the
            ' left offset.
            PrintXY.Y = PrintXY.Y + gintzahyoY * 2
            PrintXY.X = kaishiSNG.Width

            i.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, PrintXY.Y)
        End If
        ' sEndDOC runs on every path that reaches prnEx.
        Call sEndDOC(PPEV)

        ' The completion message appears only when output goes to the printer.
        If gintPrinter Then
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub
prnErr:

        Dim ans As MsgBoxResult
        ' Retry runs the failing statement again through Resume. Cancel, including closing the
        ' box, goes to prnCancel.
        ans = MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
        Select Case ans
            Case MsgBoxResult.Cancel
                GoTo prnCancel

            Case MsgBoxResult.Retry
                Resume
        End Select

        Exit Sub

prnCancel:
        ' Clearing Err means a cancelled print returns to the caller with no pending error.
        Err.Clear()
    End Sub
End Module
