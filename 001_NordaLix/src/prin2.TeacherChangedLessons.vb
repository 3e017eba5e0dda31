' Draws teacher timetables onto a print page. For each teacher in the print list it lays out a
' header, a day-by-hour grid, the contents of the cells the comparison helper flags, optional
' diagonal strikes and an hour total. Layout comes from shared module state: the cell pitch
' gintzahyoX/gintzahyoY, letters per cell, day and hour counts, and the gintTPflg row slots. The
' method also rewrites the shared PFont, PBrush and PrintXY as it goes. FprnDispPage places each
' teacher block and decides when to stop, senDraw2 rules the grid and sEndDOC finishes the page.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft
Imports System.Drawing.Printing
Partial Module prin2
	
	''' <summary>
	''' Any runtime error jumps to a Retry/Cancel prompt; Retry re-runs the failing statement, and
	''' Cancel clears the error and leaves the page as drawn so far.
	''' </summary>
	Public Sub prnTeaKekaDispC(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
		
		Dim DGP As Integer
		Dim WHH As Integer
		Dim WDD As Integer
		
		Dim j As Integer
		
		Dim DNUM As Integer
		Dim HNUM As Integer
		Dim SXX As Integer
		Dim GG As Integer
		Dim WK As Integer
		Dim HH As Integer
		Dim gbahe As Integer
		Dim StrValue1 As String
		Dim JJJ As Integer
		
		Dim osize As Single
		Dim p As System.Drawing.Graphics
		Dim DDD As Integer
		Dim wHH1 As Integer
		Dim wDD1 As Integer
		Dim wHH2 As Integer
		Dim wDD2 As Integer
		Dim gokei As Integer
		Dim yokei As Integer
		Dim TAKT As Integer
		Dim tpitch2 As Integer
		
		Dim GGG, HHH As Integer
		Dim PX, PY As Integer
		Dim PKI As Integer
		Dim ACT As Integer
		Dim intSentaku As Integer
		Dim LAKT As Integer
		Dim RACT As Integer
		Dim GB As Integer
		
		p = PPEV.Graphics
		
		On Error GoTo prnErr
		
		osize = PFont.Size
		
		' The page counter is set to 1 before any header is drawn, and this method does not
		' advance it.
		gintPrintPage = 1
		tpitch2 = 0
		
		' tpitch2 counts how many of the four item slots are switched on and is the number of text
		' rows per cell. With three slots on, a cell is gintzahyoY*3+2 tall.
		For GGG = 1 To 4
			If gintTPflg(GGG) > 0 Then
				tpitch2 = tpitch2 + 1
			End If
		Next GGG
		
		SPrnDispSize(PPEV, tpitch2, 2)
		ACT = 0
		PY = PPEV.PageSettings.Margins.Top
		TAKT = 0
		
		' WKintPrnOptTeach(0).iNum is the count of listed teachers, and entries from 1 hold their
		' Teach indexes. FprnDispPage returning 0 ends the loop early; it also receives PX, PY,
		' ACT and the running totals.
		For HHH = 1 To WKintPrnOptTeach(0).iNum
			
			PKI = WKintPrnOptTeach(HHH).iNum
			If FprnDispPage(PPEV, tpitch2, HHH, ACT, PY, PX, TAKT, gokei, yokei) = 0 Then Exit For
			
			p = PPEV.Graphics
			
			'項目名の印字
			If ACT = 0 Then
				
				' Usable width is page width minus twice the side margin (gintRPriterYokoyo
				' divided by 0.254). The title starts one sixth of the way into it, and the page
				' number four fifths, both offset by the doubled margin.
				PrintXY.X = (((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 6) + gintRPriterYokoyo / 0.254 * 2)
				PrintXY.Y = PY
				PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
				
				' Shrinks the title font by 20% per pass until size times character count is
				' within 80% of page width. For example, a 30-character title at 30pt on a
				' 1000-wide page gives 900 > 800, so one pass brings it to 24pt (720).
				Do Until (PFont.Size * Len(gstrTitles) * 1!) <= PPEV.PageBounds.Width * 0.8
					PFont = New Font(PFont.FontFamily, PFont.Size * 0.8!, PFont.Style)
				Loop 
				
				' Kept so the total line after the grid is printed at the same size as the title.
				gHEADFontSize = PFont.Size
				
				' With gintKobetu 0 the title is printed once in the page header; with 1 it is
				' printed above each teacher's grid instead.
				If gintKobetu = 0 Then
					If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
						p.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				End If

				' The page number uses half the item font size.
				PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio * 0.5!, PFont.Style)
				'ページ数表示
				PrintXY.X = (((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5) * 4 + gintRPriterYokoyo / 0.254 * 2)
				PrintXY.Y = PY
				If gintPrinter = True Then
					If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        p.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				Else
                    If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        p.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
				End If
				
				' A single-slot layout advances only half a row after the header, keeping one-line
				' cells compact.
				If tpitch2 > 1 Then
					PY = PY + gintzahyoY
				Else
					PY = PY + gintzahyoY / 2
				End If

				PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
			End If
			
			'罫線表示　項目が入り切るかチェックして次行へ
			senDraw2(PPEV, PX, PY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * tpitch2 + 2)
			
			If gintKobetu = 1 Then
				If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
					PrintXY.X = PX + gintzahyoX
					PrintXY.Y = PY - gintzahyoY
					p.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
			End If
			
			PrintXY.X = PX + gintzahyoX
			PrintXY.Y = PY
			
			' gbahe pushes single-line text down a third of a row when the row is clearly taller
			' than the font. For example, gintzahyoY 40 and font 10 give 30 > 12, so gbahe is 13.
			If (gintzahyoY * 0.75) > ((gintIFontSize * 1!) + 2) Then
				gbahe = gintzahyoY * 0.33
			Else
				gbahe = 0
			End If
			
			' The heading label and the "先生名" label are printed only when the grid is wide enough:
			' day count times letters must exceed 17 and 7 respectively. After the heading, x
			' moves to 9.5 pitch units.
			If gintLetters * gintPrnDmax > 17 And gintNNoPage = 0 Then
				p.DrawString("<先生の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
				PrintXY.X = PX + gintzahyoX * 0.5!
				PrintXY.X = PrintXY.X + gintzahyoX * 9
				PrintXY.Y = PY
			End If
			
			If gintLetters * gintPrnDmax > 7 Then
				If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
					p.DrawString("先生名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				Else
					p.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
				PrintXY.X = PrintXY.X + gintzahyoX * 4
			End If
			
			'カラーセット
			prnTColorSet(p, PKI)
			'先生名
			'UPGRADE_WARNING: Select Case ステートメントの値の型を確認してください。ステートメントに必要な型に値を明示的に変換すると、パフォーマンスが向上する場合があります。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
			Select Case gintprnRYAKUM
				' gintprnRYAKUM chooses which of the three teacher names is printed; any other
				' value prints no name.
				Case 0
					p.DrawString(Trim(Teach(PKI).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
				Case 1
					p.DrawString(Trim(Teach(PKI).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
				Case 2
					p.DrawString(Trim(Teach(PKI).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
			End Select
			
			'曜日
			For DNUM = 1 To gintPrnDmax
				' Column 0 holds the hour labels, so day n starts n cell widths right of PX.
				PrintXY.X = PX + (DNUM * (gintzahyoX * gintLetters + 2)) + 1
				If tpitch2 > 1 Then
					PrintXY.Y = (gintzahyoY * 2 + 2) + PY
				Else
					PrintXY.Y = (gintzahyoY + 2) + PY + gbahe
				End If
				sYoubiDate(p, DNUM)
			Next DNUM
			
			'時限用表
			For HNUM = 1 To gintPrnHmax
				PrintXY.X = (PX + (gintzahyoX * 0.35 * gintLetters))
				If tpitch2 > 1 Then
					' Cell height is gintzahyoY*tpitch2+2, and hour n's label sits n cell heights
					' below the header band. That band is two pitch rows tall with several slots,
					' or one row plus gbahe otherwise.
					PrintXY.Y = (((gintzahyoY * tpitch2 + 2)) * HNUM) + PY + (gintzahyoY * 2) + 1
				Else
					PrintXY.Y = (((gintzahyoY * tpitch2 + 2)) * HNUM) + PY + gintzahyoY + 1 + gbahe
				End If
				
				p.DrawString(Trim(gstrHour(HNUM)), PFont, PBrush, PrintXY.X, PrintXY.Y)
			Next HNUM
			
			'講座等記入
			For WDD = 1 To gintPrnDmax
				For WHH = 1 To gintPrnHmax
					DGP = ((WDD - 1) * 8) + WHH
					' An option value above 29 routes the cell through the elective tables
					' (Sentaku) instead of JUGYO.
					If InTeach2(PKI).DDHH(WDD, WHH).intHOPT(1) > 29 Then
						intSentaku = 1
					Else
						intSentaku = 0
					End If
					' LAKT indexes the lesson or elective. RACT is a character position into each
					' elective entry's jFlg string.
					LAKT = InTeach(PKI).DDHH(WDD, WHH).intNum(1)
					RACT = InTeach(PKI).DDHH(WDD, WHH).intKnum(1)
					' Only cells where the comparison of the InTeach/HnTeach pairs gives a nonzero
					' result are drawn; all other cells stay blank.
					GB = fintCMPInHnDDHH(InTeach(PKI), HnTeach(PKI), InTeach2(PKI), HnTeach2(PKI), WDD, WHH)
					If GB <> 0 Then
						StrValue1 = fstrKakuStar(InTeach2(PKI).DDHH(WDD, WHH).intHOPT(1))
						' FontBI gets sItteModosiTZN's result for this cell before its text is
						' drawn; PFont is rebuilt as Regular once the cell is finished.
						Call FontBI(sItteModosiTZN(intSentaku + 1, LAKT, 0, WDD, WHH))
						
						' Cells with at least one lesson feed the totals: fintLjikanT result 1
						' adds to gokei, 2 adds to yokei, and any other result counts nowhere.
						If InTeach(PKI).DDHH(WDD, WHH).intNum(0) >= 1 Then
							Select Case fintLjikanT(InTeach(PKI).DDHH(WDD, WHH), InTeach2(PKI).DDHH(WDD, WHH), PKI)
								Case 1
									gokei = gokei + 1
								Case 2
									yokei = yokei + 1
							End Select
						Else
							' A cell with no lesson count gets "×" on its first text row, without
							' the gbahe offset.
							PrintXY.X = ((WDD * (gintzahyoX * gintLetters + 2)) + PX + 1)
							PrintXY.Y = ((WHH * (gintzahyoY * tpitch2 + 2)) + (gintzahyoY) + PY + 1)
							p.DrawString("×", PFont, PBrush, PrintXY.X, PrintXY.Y)
						End If
						' gintTPflg(k) holds the row that item k occupies: 1 lesson, 2 class, 4
						' room, 3 lesson-unit name. Each row j prints whichever items point at it,
						' so unused items never print.
						For j = 1 To tpitch2
							If gintTPflg(1) = j Then
								PrintXY.X = ((WDD * (gintzahyoX * gintLetters + 2)) + PX + 0.5!)
								PrintXY.Y = ((WHH * (gintzahyoY * tpitch2 + 2)) + ((gintzahyoY) * j) + PY + 1 + gbahe)
								subPrnStar(p, StrValue1)
								' With gintSenflg 1, electives are handed to subSenPRN with item
								' codes 2, 3 and 4 for the lesson, class and room slots.
								If intSentaku = 1 And gintSenflg = 1 Then
									'R9 10/19
									subSenPRN(PPEV, gintzahyoY + 2, LAKT, 2, RACT, 1, PKI)
								ElseIf intSentaku = 1 Then
									prnSColorSet(p, LAKT)
									'UPGRADE_WARNING: Select Case ステートメントの値の型を確認してください。ステートメントに必要な型に値を明示的に変換すると、パフォーマンスが向上する場合があります。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
									Select Case gintprnRYAKU
										Case 0
											p.DrawString(fstrMoji(Sentaku(LAKT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 1 'R4 08/21
											p.DrawString(fstrMoji(Sentaku(LAKT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 2 'R4 08/21
											p.DrawString(fstrMoji(Sentaku(LAKT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
									End Select
								Else
									prnLColorSet(p, JUGYO(LAKT).CRLT.intL)
									
									Select Case gintprnRYAKU
										Case 0
											p.DrawString(fstrMoji(Lesson(JUGYO(LAKT).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 1 'R4 08/21
											p.DrawString(fstrMoji(Lesson(JUGYO(LAKT).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 2 'R4 08/21
											p.DrawString(fstrMoji(Lesson(JUGYO(LAKT).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
									End Select
								End If
							End If
							If gintTPflg(2) = j Then
								PrintXY.X = ((WDD * (gintzahyoX * gintLetters + 2)) + PX + 0.5!)
								PrintXY.Y = ((WHH * (gintzahyoY * tpitch2 + 2)) + ((gintzahyoY) * j) + PY + 1 + gbahe)
								subPrnStar(p, StrValue1)
								' Electives without gintSenflg scan the CRLT entries for the first
								' one whose teacher is PKI and whose jFlg has "○" at position
								' RACT. Only that entry's class is printed; if none matches, the
								' slot stays empty.
								If intSentaku = 1 And gintSenflg = 1 Then
									subSenPRN(PPEV, gintzahyoY + 2, LAKT, 3, RACT, 1, PKI)
								ElseIf intSentaku = 1 Then
									'選択クラス変更　0923
									For JJJ = 1 To Sentaku(LAKT).intCRLTMAX
										'選択クラス変更　0603
										If Sentaku(LAKT).CRLT(JJJ).intT = PKI And Mid(New String(Sentaku(LAKT).CRLT(JJJ).jFlg), RACT, 1) = "○" Then
											prnCColorSet(p, Sentaku(LAKT).CRLT(JJJ).intC)
											Select Case gintprnRYAKU
												Case 0
													p.DrawString(fstrMoji(Class_Renamed(Sentaku(LAKT).CRLT(JJJ).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												Case 1 'R4 08/21
													p.DrawString(fstrMoji(Class_Renamed(Sentaku(LAKT).CRLT(JJJ).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												Case 2 'R4 08/21
													p.DrawString(fstrMoji(Class_Renamed(Sentaku(LAKT).CRLT(JJJ).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											End Select
											Exit For
										End If
									Next JJJ
								Else '2011/01/18　選択授業時間割の先生で受け持ちクラスが表示されているのを修正
									prnCColorSet(p, JUGYO(LAKT).CRLT.intC)
									Select Case gintprnRYAKU
										Case 0
											p.DrawString(fstrMoji(Class_Renamed(JUGYO(LAKT).CRLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 1 'R4 08/21
											p.DrawString(fstrMoji(Class_Renamed(JUGYO(LAKT).CRLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 2 'R4 08/21
											p.DrawString(fstrMoji(Class_Renamed(JUGYO(LAKT).CRLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
									End Select
								End If
							End If
							If gintTPflg(4) = j Then
								PrintXY.X = ((WDD * (gintzahyoX * gintLetters + 2)) + PX + 0.5!)
								PrintXY.Y = ((WHH * (gintzahyoY * tpitch2 + 2)) + ((gintzahyoY) * j) + PY + 1 + gbahe)
								subPrnStar(p, StrValue1)
								If intSentaku = 1 And gintSenflg = 1 Then
									subSenPRN(PPEV, gintzahyoY + 2, LAKT, 4, RACT, 1, PKI)
								ElseIf intSentaku = 1 Then
									'選択クラス変更　0923
									For JJJ = 1 To Sentaku(LAKT).intCRLTMAX
										'選択クラス変更　0603
										If Sentaku(LAKT).CRLT(JJJ).intT = PKI And Mid(New String(Sentaku(LAKT).CRLT(JJJ).jFlg), RACT, 1) = "○" Then
											' The room slot uses the same first-match rule as the
											' class slot.
											prnRColorSet(p, Sentaku(LAKT).CRLT(JJJ).intR)
											Select Case gintprnRYAKU
												Case 0
													p.DrawString(fstrMoji(Room(Sentaku(LAKT).CRLT(JJJ).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												Case 1 'R4 08/21
													p.DrawString(fstrMoji(Room(Sentaku(LAKT).CRLT(JJJ).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												Case 2 'R4 08/21
													p.DrawString(fstrMoji(Room(Sentaku(LAKT).CRLT(JJJ).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											End Select
											Exit For
										End If
									Next JJJ
								Else
									prnRColorSet(p, JUGYO(LAKT).CRLT.intR)
									'UPGRADE_WARNING: Select Case ステートメントの値の型を確認してください。ステートメントに必要な型に値を明示的に変換すると、パフォーマンスが向上する場合があります。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
									Select Case gintprnRYAKU
										Case 0
											p.DrawString(fstrMoji(Room(JUGYO(LAKT).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 1 'R4 08/21
											p.DrawString(fstrMoji(Room(JUGYO(LAKT).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										Case 2 'R4 08/21
											p.DrawString(fstrMoji(Room(JUGYO(LAKT).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
									End Select
								End If
							End If
							If gintTPflg(3) = j Then
								PrintXY.X = ((WDD * (gintzahyoX * gintLetters + 2)) + PX + 0.5!)
								PrintXY.Y = ((WHH * (gintzahyoY * tpitch2 + 2)) + ((gintzahyoY) * j) + PY + 1 + gbahe)
								subPrnStar(p, StrValue1) '選択項目でも*を表示する
								' The unit-name slot has no subSenPRN branch: an elective prints
								' the matched entry's JName even when gintSenflg is 1.
								If intSentaku = 1 Then
									'選択クラス変更　0923
									For JJJ = 1 To Sentaku(LAKT).intCRLTMAX
										'選択クラス変更　0603
										If Sentaku(LAKT).CRLT(JJJ).intT = PKI And Mid(New String(Sentaku(LAKT).CRLT(JJJ).jFlg), RACT, 1) = "○" Then
											prnJColorSet(p, Sentaku(LAKT).CRLT(JJJ).intC, Sentaku(LAKT).CRLT(JJJ).intR, Sentaku(LAKT).CRLT(JJJ).intL, Sentaku(LAKT).CRLT(JJJ).intT)
											p.DrawString(fstrMoji(Sentaku(LAKT).JName(JJJ), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Exit For
										End If
									Next JJJ
								Else
									prnJColorSet(p, JUGYO(LAKT).CRLT.intC, JUGYO(LAKT).CRLT.intR, JUGYO(LAKT).CRLT.intL, JUGYO(LAKT).CRLT.intT)
									p.DrawString(fstrMoji(JUGYO(LAKT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
								End If
							End If
						Next j
						Dim oldCellFont As Font = PFont
						' The cell font is replaced by a Regular copy and the old one disposed, so
						' a style set for one cell does not carry into the next.
						PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, FontStyle.Regular)
						oldCellFont.Dispose()
					End If
				Next WHH
			Next WDD
			
			' With gintPrintNaname 0, each cell whose iNM option is 0 or above 89 gets a diagonal
			' from top-left to bottom-right. For example, with cell width 42, day 2 and PX 50, the
			' line runs from x 134 to 176.
			If gintPrintNaname = 0 Then
				For DDD = 1 To gintPrnDmax
					For HH = 1 To gintPrnHmax
						SXX = ((DDD - 1) * 8) + HH
						GG = DDD
						WK = HH
						If Teach(PKI).iOPT.iNM(GG, WK) > 89 Or Teach(PKI).iOPT.iNM(GG, WK) = 0 Or SXX = 0 Then
							wHH1 = ((gintzahyoX * gintLetters + 2) * (DDD) + PX)
							wHH2 = (((DDD + 1) * (gintzahyoX * gintLetters + 2))) + PX
							wDD1 = ((gintzahyoY + (HH * (gintzahyoY * tpitch2 + 2))) + PY)
							wDD2 = (((gintzahyoY) + ((HH + 1) * (gintzahyoY * tpitch2 + 2))) + PY)
							p.DrawLine(PPen, wHH1, wDD1, wHH2, wDD2)
						End If
					Next HH
				Next DDD
			End If
			
			' Ruling the grid again after the cells and strikes puts the lines on top of anything
			' drawn over them.
			senDraw2(PPEV, PX, PY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * tpitch2 + 2)
			
			'講座名記入領域の用紙サイズ変更　2007/07/09
			'gBakFontSizeに合計フォントサイズを入れる
			gBakFontSize = PFont.Size
			PBrush = Brushes.Black
			' The total line uses the saved header size; gBakFontSize restores the cell size
			' afterwards.
			PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)
			PrintXY.X = PX + gintzahyoX
			' The total sits one cell height below the last hour row.
			PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * tpitch2 + 2))) + gintzahyoY + PY + 1
			If gintNNoPage = 0 Then
				p.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
			PrintXY.X = PX + gintzahyoX * 4
			PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * tpitch2 + 2))) + gintzahyoY + PY + 1
			' The extra "＋他" part appears only when yokei is nonzero; when gintNNoPage is set, a
			' blank is drawn instead of the total.
			If yokei = 0 Then
				If gintNNoPage = 0 Then
					p.DrawString(gokei & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
				Else
					p.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
			Else
				If gintNNoPage = 0 Then
					p.DrawString(gokei & " 時間　＋他　" & yokei & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
				Else
					p.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
			End If
			' With gintKobetu 1 and gintCMTFlg 1, the comment goes under each teacher. Otherwise
			' PrEndXY records a position below the total, two pitch rows down or three when
			' gintPrintNPP exceeds 1.
			If gintKobetu = 1 And gintCMTFlg = 1 Then
				PBrush = Brushes.Black
				PrintXY.X = PX + gintzahyoX
				PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * tpitch2 + 2))) + (gintzahyoY * 2) + PY + 1
				p.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
			Else
				If gintPrintNPP > 1 Then
                    PrEndXY.X = kaishiSNG.Width + gintzahyoX
					PrEndXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * tpitch2 + 2))) + (gintzahyoY * 3) + PY + 1
				Else
                    PrEndXY.X = kaishiSNG.Width + gintzahyoX
					PrEndXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * tpitch2 + 2))) + (gintzahyoY * 2) + PY + 1
				End If
			End If
			
			If gintPageSizeFlg2 <= 0 Then
				p.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				p.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
			
			PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
			
			' Totals are cleared so the next teacher counts from zero.
			gokei = 0
			yokei = 0
		Next HHH
		
		' Printed once after the loop, at the PrEndXY left by the last teacher block.
		If gintKobetu = 0 And gintCMTFlg = 1 Then
			PBrush = Brushes.Black
			p.DrawString(gstrCMT, PFont, PBrush, PrEndXY.X, PrEndXY.Y)
		End If
		
		sEndDOC(PPEV)
		
		' The completion message is shown only when gintPrinter is True.
		If gintPrinter = True Then
			VB.MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
		End If
		
		Exit Sub
		
		
prnErr: 
		'UPGRADE_WARNING: Select Case ステートメントの値の型を確認してください。ステートメントに必要な型に値を明示的に変換すると、パフォーマンスが向上する場合があります。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
		Select Case VB.MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
			Case MsgBoxResult.Cancel
				GoTo prnErrCancel
			' Resume retries the statement that raised the error; Cancel, or any other result,
			' exits without finishing the page.
			Case MsgBoxResult.Retry
				Resume 
		End Select
		Exit Sub
		
prnErrCancel: 
		If gintPrinter = True Then
		End If
		' Clears the pending error before leaving so it does not surface to the caller.
		Err.Clear()
		
	End Sub
End Module
