' Draws a timetable grid report. Lessons run down the page and day columns run across it, with
' each day split into hour slots. Each cell can show up to four stacked items: teacher, class,
' item name and room. The routine first sizes the layout from the page bounds, then walks day
' groups and lessons. It calls prin.NewPage and prnLsnKekaRanM to start and title pages, and
' sPLSNJCRLT to load each cell into kinno. Font, cursor and layout state live in module prin and
' are shared with these helpers, so prnInit runs before drawing and again after each page break.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin2

    Public Sub prnLsnKekaRanA(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer) 'ok
		' Errors go to the retry prompt at LabelHyouji.
		On Error GoTo LabelHyouji
		Dim PrnSpace As Graphics = PPEV.Graphics
		Dim Ans As Integer
		Dim SFont As Single
        Dim KeyCnt As Integer '現在，印刷を行っている桁数
		Dim LP As Integer
        Dim intS As Integer
        Dim intLsn As Integer
		Dim suu As String
		Dim roomCNT As Integer
		Dim intTable As Integer
		Dim kinno As tblCRLTStar
        Dim strStar As String
        Dim lwkTickCJ As Integer
        Dim lwkJNo As Integer

        ' Resets the record to default values; sPLSNJCRLT refills it for every cell.
        kinno = (Nothing)
        sPLSNJCount(prin.WKintPrnOptLesson)

		prin.gintPrintPage = 1
		
		'科目は，最大で４科目同時にＯＮ
		roomCNT = 0
		For LP = 1 To 4
			' A True comparison is -1 in Visual Basic, so subtracting it adds one for each enabled
			' item. For example, flags 1, 2, 0, 3 give roomCNT = 3, the number of stacked rows in
			' each lesson block.
			roomCNT = roomCNT - (prin.gintLPflg(LP) > 0) 'RoomCNTだけは，カウントは１回だけ
		Next LP
		
		' Entry 0 of WKPrnTable holds the lesson count, and entries 1 to that count hold lesson
		' indexes, as the loop at KeyCnt reads them.
		intTable = WKPrnTable(0).iNum
		
		If prin.gintPageSizeFlg = 1 Or prin.gintWidthSizeFlg = 1 Then
			prin.PrnItiranSize(intTable, roomCNT, PPEV)
		Else
			prin.gintIFontSize = prin.gintRFontSize
		End If
		
		' A nonzero result from prnInit ends the page at once, after rebuilding the font at its
		' current size.
		If prin.prnInit(PPEV) <> 0 Then 'PrnInit! 印刷の設定
			SFont = prin.PFont.Size
			prin.PFont = New Font(prin.PFont.FontFamily, SFont, prin.PFont.Style)
			Exit Sub
		End If
		
		SFont = prin.PFont.Size
		If prin.gintPageSizeFlg = 1 Or prin.gintWidthSizeFlg = 1 Then
			' Days per page are the width minus both margins and one label width, divided by the
			' cell width and then by slots per day. Example: width 1100, margin term 50,
			' gintzahyoX 10, gintLetters 4, gintHour 6 gives (1100-100-40)/42/6 ≈ 3.8, so 3 days.
			' The 0.001 lifts exact quotients past float error before Int truncates.
			prin.gintPageYobiSu = Int((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2 - prin.gintzahyoX * prin.gintLetters) / (prin.gintzahyoX * prin.gintLetters + 2) / gintHour + 0.001)
		Else
			prin.gintPageYobiSu = Int((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2 - prin.gintzahyoX * prin.gintLetters) / (prin.gintzahyoX * prin.gintLetters + 2) / gintHour + 0.0010)
		End If
		' A zero here would make the outer For loop use Step 0, which never advances.
		If prin.gintPageYobiSu = 0 Then prin.gintPageYobiSu = 1
		
		If prin.gintPageSizeFlg = 1 Or prin.gintWidthSizeFlg = 1 Then
			' Each lesson block is roomCNT rows plus 2 units.
			prin.gintPageClsSu = Int((PPEV.PageBounds.Height - prin.gintRPriterTateyo / 0.254 * 2 - prin.gintzahyoY * 3 - 1) / (prin.gintzahyoY * roomCNT + 2)) - 1
		Else
			prin.gintPageClsSu = Int((PPEV.PageBounds.Height - prin.gintRPriterTateyo / 0.254 * 2 - prin.gintzahyoY * 3 - 1) / (prin.gintzahyoY * roomCNT + 2)) - 1
		End If
		' Keeps at least one lesson block per page.
		If prin.gintPageClsSu = 0 Then prin.gintPageClsSu = 1


        Dim LwkintPAGE As Integer = Nothing
		Dim line As Integer
		Dim LNewG As Integer
		Dim KeyViewCNT As Integer
		Dim KeyPage As Integer
        Dim line2 As Integer
		Dim ser As Integer
        Dim intKoma As Integer

        LwkintPAGE = 0
		LNewG = 0
        suu = ""

		' With gintDay 5 and 3 days per page, KeyCnt takes the values 1 and 4. The second group
		' stops at day 5 through the check on line2.
		For KeyCnt = 1 To gintDay Step prin.gintPageYobiSu 'キー 列
            intS = 0
			For ser = 1 To WKPrnTable(0).iNum 'ひと塊の中を繰り返し
				intLsn = WKPrnTable(ser).iNum
				intS = intS + 1
				
				'改ページをする
				If LNewG = 1 Then
					' A break comes when the row counter passes page capacity, or at the first
					' lesson of each later day group, because LwkintPAGE was set after the
					' previous group.
					If prin.gintPageClsSu < intS Or LwkintPAGE = 1 Then '1段おきの時
						NewP = prin.NewPage(PPEV, PrnSpace)
						' When printing a page range, drawing stops once the page counter passes
						' the last requested page.
						If NewP = False AndAlso prin.gintPrinter = True AndAlso prin.gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
							If prin.gintPrintPage > prin.gintPrintToPage Then GoTo PrintEnd 'ライン印刷を終わる
						ElseIf NewP = False AndAlso prin.gintPrinter = False Then 
							' In preview, a refused page ends at PrintEnd only on the last page.
							' Otherwise the routine leaves without the comment line or sEndDOC.
							If prin.gintPrintPage = prin.gintMAXPage Then
								GoTo PrintEnd 'ライン印刷を終わる
							Else
								Exit Sub 'ライン印刷を終わる
							End If
						End If
						Ans = prin.prnInit(PPEV) 'PrnInit! 印刷の設定
                        ' Rebuilds the font from gintIFontSize scaled by PMRacio over 1.333,
                        ' keeping its style.
                        prin.PFont = New Font(prin.PFont.FontFamily, prin.gintIFontSize * prin.PMRacio / 1.333F, Style:=prin.PFont.Style)
                        prin.PrintXY.X = 0
						prin.PrintXY.Y = 0
						LwkintPAGE = 0
						' The lesson that caused the break becomes row 1 of the new page, and its
						' title shows KeyCnt as the first day.
						intS = 1
						prin.SubHutoAll(ser)
						prnLsnKekaRanM(PPEV, KeyCnt, WKPrnTable(0).iNum) ' ページタイトル部分の印刷
						
					End If
				Else
					' The first lesson draws on the page already supplied by the print event, so
					' it only prints the title, starting at day 1.
					LNewG = 1
					'科目数だけ繰り返し
					prin.SubHutoAll(ser)
                    prnLsnKekaRanM(PPEV, 1, WKPrnTable(0).iNum) ' ページタイトル部分の印刷
                End If
				
				' The lesson label prints on the first row of each page, or when the entry's iCNT
				' is 1.
				If intS = 1 Or WKPrnTable(ser).iCNT = 1 Then
					prin.PrintXY.X = prin.PPen.Width * 1.1F
                    '印刷ページが新しくなった時に，印刷
                    SFont = prin.PFont.Size
					Select Case prin.gintprnRYAKUM
						Case 0
                            suu = Trim(Lesson(intLsn).strName)
                        Case 1
                            suu = Trim(Lesson(intLsn).strName1)
                        Case 2
                            suu = Trim(Lesson(intLsn).strName2)
                    End Select
					' Shrinks long names to fit gintLetters. Example: 4 letters, a 6-character
					' name and size 12 give size 8.
					If prin.gintLetters < Len(suu) Then prin.PFont = New Font(prin.PFont.FontFamily, prin.PFont.Size * prin.gintLetters / Len(suu), Style:=prin.PFont.Style)
					' The block top is intS block heights down, plus the pen width and two header
					' rows, then shifted by the kaishiSNG origin.
					prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.PPen.Width * 1.1F + prin.gintzahyoY * 2
					prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                    PrnSpace.DrawString(suu, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
					prin.PFont = New Font(prin.PFont.FontFamily, SFont, prin.PFont.Style)
					'科目の表示
                    '２つ以上の科目が表示されている時の科目の表示
                    If roomCNT > 1 Then '科目が、複数の時は、科目名を，科目部分に印刷する
                        prin.PrintXY.X = 1
                        ' Places the room name one row below the label, pulled up by any growth of
                        ' the font beyond SFont.
                        prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.gintzahyoY * 3 + 1 - (prin.PFont.Size - SFont) * 1 + prin.gintzahyoY * 2
                        prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                        If prin.gintLetters < Len(Trim(Room(Lesson(intLsn).intRoom).strName)) Then prin.PFont = New Font(prin.PFont.FontFamily, SFont * prin.gintLetters / Len(Trim(Room(Lesson(intLsn).intRoom).strName)), Style:=prin.PFont.Style)
                        PrnSpace.DrawString(Trim(Room(Lesson(intLsn).intRoom).strName), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                    prin.PFont = New Font(prin.PFont.FontFamily, SFont, prin.PFont.Style)
                End If

				' line numbers the day columns within the current group, starting at 1.
				line = 0 '40度の改行(rint.gintRPTSITE に依っての)
				For KeyPage = KeyCnt To KeyCnt + prin.gintPageYobiSu - 1 '１行に印刷される列の数
					line2 = KeyPage
					If line2 > gintDay Then Exit For
					
					line = line + 1

					For KeyViewCNT = 1 To gintHour 'コマ数だけ繰り返し (1時間の中のコマ有明
                        intKoma = (line2 - 1) * 8 + KeyViewCNT
                        ' Fills kinno for this day, this slot and this lesson entry. Its KakuFLG
                        ' is passed to subPrnStar before each item is drawn.
                        sPLSNJCRLT(line2, KeyViewCNT, WKPrnTable(ser), kinno) ' 基本データの取り出し
                        strStar = kinno.KakuFLG
                        ' FontBI changes the font style for this cell; the rebuild after the LP
                        ' loop sets the configured style again.
                        FontBI(ItteModosi.sItteModosiTZN(lwkTickCJ + 1, lwkJNo, 0, line2, KeyViewCNT))
                        ' Row LP draws whichever item has gintLPflg equal to LP: index 1 teacher,
                        ' 2 class, 3 item name, 4 room. A flag of 0 never matches, so that item is
                        ' hidden.
                        For LP = 1 To roomCNT
                            If prin.gintLPflg(1) = LP Then '科目
                                ' Example: cell width 42, gintPrnHmax 6, second day column, slot 3
                                ' gives 42*6 + 42*3 + pen = 378 + pen. Slots start at 1, so the
                                ' first cell width of the first day is left for the label.
                                prin.PrintXY.X = (line - 1) * (prin.gintzahyoX * prin.gintLetters + 2) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2) * KeyViewCNT + prin.PPen.Width
                                ' Each stacked row sits one gintzahyoY below the previous row
                                ' within the block.
                                prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.gintzahyoY * (LP - 1) + ((prin.PPen.Width / 1.333F)) + prin.gintzahyoY * 2
                                prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                                prin.subPrnStar(PrnSpace, strStar)
                                prin.prnTColorSet(PrnSpace, kinno.intT)
                                ' gintprnRYAKU picks the full name or one of the two alternate
                                ' name fields, and fstrMoji fits the text to gintLetters.
                                Select Case prin.gintprnRYAKU
                                    Case 0
                                        PrnSpace.DrawString(prin.fstrMoji(Teach(kinno.intT).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PrnSpace.DrawString(prin.fstrMoji(Teach(kinno.intT).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PrnSpace.DrawString(prin.fstrMoji(Teach(kinno.intT).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select
                            End If
                            If prin.gintLPflg(2) = LP Then 'クラス
                                prin.PrintXY.X = (line - 1) * (prin.gintzahyoX * prin.gintLetters + 2) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2) * KeyViewCNT + prin.PPen.Width
                                prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.gintzahyoY * (LP - 1) + ((prin.PPen.Width / 1.333F)) + prin.gintzahyoY * 2
                                prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                                prin.subPrnStar(PrnSpace, strStar)
                                prin.prnCColorSet(PrnSpace, kinno.intC)
                                Select Case prin.gintprnRYAKU
                                    Case 0
                                        PrnSpace.DrawString(prin.fstrMoji(Class_Renamed(kinno.intC).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PrnSpace.DrawString(prin.fstrMoji(Class_Renamed(kinno.intC).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PrnSpace.DrawString(prin.fstrMoji(Class_Renamed(kinno.intC).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select
                            End If
                            If prin.gintLPflg(4) = LP Then 'ルーム （部屋）
                                prin.PrintXY.X = (line - 1) * (prin.gintzahyoX * prin.gintLetters + 2) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2) * KeyViewCNT + prin.PPen.Width
                                prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.gintzahyoY * (LP - 1) + ((prin.PPen.Width / 1.333F)) + prin.gintzahyoY * 2
                                prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                                prin.subPrnStar(PrnSpace, strStar)
                                prin.prnRColorSet(PrnSpace, JUGYO(lwkJNo).CRLT.intR)
                                Select Case prin.gintprnRYAKU
                                    Case 0
                                        PrnSpace.DrawString(prin.fstrMoji(Room(kinno.intR).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PrnSpace.DrawString(prin.fstrMoji(Room(kinno.intR).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PrnSpace.DrawString(prin.fstrMoji(Room(kinno.intR).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select
                            End If

                            ' Item 3 prints the record's own name, colored from its class, room,
                            ' lesson and teacher together.
                            If prin.gintLPflg(3) = LP Then '実科目ごと
                                prin.PrintXY.X = (line - 1) * (prin.gintzahyoX * prin.gintLetters + 2) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2) * KeyViewCNT + prin.PPen.Width
                                prin.PrintXY.Y = intS * (prin.gintzahyoY * roomCNT + 2) + prin.gintzahyoY * (LP - 1) + ((prin.PPen.Width / 1.333F)) + prin.gintzahyoY * 2
                                prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                                prin.subPrnStar(PrnSpace, strStar)
                                prin.prnJColorSet(PrnSpace, kinno.intC, kinno.intR, kinno.intL, kinno.intT)
                                PrnSpace.DrawString(prin.fstrMoji(kinno.sName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                            End If
                        Next LP

                        ' Because True is -1, Bold And True gives Bold and Bold And False gives 0.
                        ' With bold on and italic off, the style becomes Bold.
                        prin.PFont = New Font(prin.PFont.FontFamily, prin.PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And (prin.gstrRFontBold = True)) Or Math.Abs(FontStyle.Italic And (prin.gstrRFontItalic = True)), FontStyle))
                    Next KeyViewCNT

				Next KeyPage
			Next ser
			' Forces a page break before the next group of days.
			LwkintPAGE = 1
			
		Next KeyCnt

PrintEnd:
		' The comment line prints only when enabled and gintKobetu is 0. It sits two rows below
		' the last drawn Y, half a row up, offset by the origin height.
		If prin.gintCMTFlg = 1 Then
			If prin.gintKobetu = 0 Then
				
				prin.PrintXY.Y = prin.PrintXY.Y - prin.gintzahyoY / 2 + 1 + prin.kaishiSNG.Height + (prin.gintzahyoY * 2)
				prin.PrintXY.X = prin.kaishiSNG.Width
				PrnSpace.DrawString(prin.gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
			End If
		End If

        ' Both the normal path and PrintEnd finish the document here. The completion message shows
        ' only for real printer output.
        prin.sEndDOC(PPEV)
		If prin.gintPrinter = True Then
			MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
		End If
		Exit Sub
LabelHyouji: 
        ' Retry runs the failing statement again through Resume. Cancel jumps to EndP, which
        ' clears the error and exits without calling sEndDOC.
        Select Case MsgBox(prin.printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Retry
                Resume
            Case MsgBoxResult.Cancel
                GoTo EndP
        End Select
        Exit Sub
EndP: 
        If prin.gintPrinter = True Then
        End If
        Err.Clear()
    End Sub
End Module
