' Prints a class-by-class timetable overview onto one PrintPageEventArgs page stream. Days run
' across the page in blocks of gintPageYobiSu days, and classes from WKPrnTable run down it. For
' each class the routine prints a header with the class name, then up to four text rows per hour
' cell, placed according to gintCPflg. Page breaks go through NewPage, followed by prnInit and a
' header redraw. At the end an optional trailing comment is drawn and sEndDOC is called.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin2
	
	Public Sub prnClsKekaRanA(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
		
		
		' Only some entries of gintCPflg(1..4) are switched on, and each one holds the row number
		' for its item.
		Dim pb, act, i, j, KJKK, tGyou As Integer
		Dim k, L, cntt, NKJ1, Gno As Integer
		Dim MSG_Renamed As String
		Dim MyScrGrp As tblCRLTStar
		Dim charH As Single
		Dim G As System.Drawing.Graphics
		G = PPEV.Graphics
		
		On Error GoTo ERR_PRN_INIT
		' The starting font size is kept here so that it can be restored if prnInit fails.
		charH = PFont.Size
		
		'印刷機準備
		'印刷するための各設定始め
		sPCLSJCount(WKintPrnOptClass)
		' This resets the page counter that the NewPage checks below compare with gintPrintToPage
		' and gintMAXPage.
		gintPrintPage = 1
		'印刷行数に合わせてフォントサイズ変更
		tGyou = 0
		For KJKK = 1 To 4
			' CShort(True) is -1, so subtracting it adds one for each enabled row. With three
			' flags set, tGyou is 3.
			tGyou = tGyou - CShort(gintCPflg(KJKK) > 0)
		Next 
		
		cntt = WKPrnTable(0).iNum
		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
			Call PrnItiranSize(cntt, tGyou, PPEV)
		Else
			gintIFontSize = gintRFontSize
		End If
		' If initialisation fails, PFont gets back its original size and nothing is printed.
		If prnInit(PPEV) <> 0 Then
			PFont = New Font(PFont.FontFamily, charH, PFont.Style)
			'エラー処理
			Exit Sub
		End If
		PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
		'ここまで印刷するための各設定始め----------------
		
		'１頁に何列印刷するか事前計算
		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then '自動サイズ調整
			' Dividing by 0.254 treats the margin as millimetres and turns it into the hundredths
			' of an inch that PageBounds uses. For example, width 827, margin 10 (about 78.7 per
			' side), a label column of 40, a cell of 42 and 6 hours give (827-157.5-40)/42/6 ≈
			' 2.5, so 2 days fit per page. The +0.001 keeps near-whole results from rounding down.
			gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
		Else
			gintPageYobiSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.254 * 2) - (gintzahyoX * gintLetters)) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
		End If
		'*******************************************************
		
		If gintPageYobiSu = 0 Then gintPageYobiSu = 1
		
		'１頁に何行印刷するか事前計算
		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
			' The top margin, three header rows and one unit are subtracted, and the rest is
			' divided by the class row height. For example, with height 1169, margin 10, zahyoY 15
			' and tGyou 3: (1169-78.7-45-1)/47 ≈ 22.2, so 22-1 = 21 classes per page.
			gintPageClsSu = Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254 * 2) - (gintzahyoY * 3) - 1) / (gintzahyoY * tGyou + 2)) - 1
		Else
			
			gintPageClsSu = Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254 * 2) - (gintzahyoY * 3) - 1) / (gintzahyoY * tGyou + 2)) - 1
		End If
		'*******************************************************
		
		If gintPageClsSu = 0 Then gintPageClsSu = 1
		
		Dim CntClass As Integer
		Dim NewClassFlg, NewH, Njjj, Gyou, prnRet As Integer
		Dim prgMoji As String = ""
		
		' NewClassFlg stays 0 until the first header is drawn. NewH forces a page break before
		' each new day block.
		NewClassFlg = 0 '新しいクラス
		'１頁に何枚印刷するか行数計算
		NewH = 0
    For i = 1 To gintDay Step gintPageYobiSu
			'1-01 ----------------------　授業ごとの印刷チェック
			CntClass = 0
			For j = 1 To WKPrnTable(0).iNum
        Gno = basLogging.WKPrnTable(j).iNum
        CntClass = CntClass + 1
        '新しいページが必要なら追加
        If NewClassFlg = 1 Then
          ' A new page starts when this class would be past the page's class capacity, or when a
          ' new day block begins.
          If gintPageClsSu < CntClass Or NewH = 1 Then
						NewP = NewPage(PPEV, G)
						
						' When NewPage returns False, printing to a printer with a page range
						' jumps to the comment once past gintPrintToPage. A preview stops here,
						' and goes to the comment first only if the current page is gintMAXPage.
						If NewP = False And gintPrinter = True And gintPrintRange = Printing.PrintRange.SomePages Then
							If gintPrintPage > gintPrintToPage Then GoTo PRN_CMT
						ElseIf NewP = False And gintPrinter = False Then 
							If gintPrintPage = gintMAXPage Then GoTo PRN_CMT
							Exit Sub
						End If
						
						prnRet = prnInit(PPEV)
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
						PrintXY.X = 0
						PrintXY.Y = 0
						NewH = 0
						CntClass = 1
						'２行目以降　途中で切れている授業の見出し
						Call SubHutoAll((j))
						Call prnClsKekaRanM(PPEV, i, WKPrnTable(0).iNum)
					End If
        Else
          NewClassFlg = 1
					'授業のタイトル部分
          Call SubHutoAll(j) 'ここが固定ヘッダー部分のコール
          Call prnClsKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
				End If
				' The class label is drawn for the first class on a page or when iCNT is 1.
				If CntClass = 1 Or WKPrnTable(j).iCNT = 1 Then
					'１行目に授業名を印刷
					PrintXY.X = 3
					charH = PFont.Size
					' Only values 0, 1 and 2 choose a name. Any other value leaves prgMoji
					' unchanged.
					Select Case gintprnRYAKUM
						Case 0
							prgMoji = Trim(Class_Renamed(Gno).strName)
						Case 1
							prgMoji = Trim(Class_Renamed(Gno).strName1)
						Case 2
							prgMoji = Trim(Class_Renamed(Gno).strName2)
					End Select
					'授業名が文字数より多い場合文字サイズを変更
					If gintLetters < Len(prgMoji) Then
						' The font shrinks in proportion so the name fits. For example, a 10pt
						' font with 4 letters and an 8-character name gives 5pt.
						PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(prgMoji), PFont.Style)
					End If
					'行数計算
          PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY * 2) + 1 - ((PFont.Size - charH) * 1)
          '表の開始位置
          PrintXY = PrintXY + kaishiSNG
          G.DrawString(prgMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
          '２行目に局を印刷

          PFont = New Font(PFont.FontFamily, charH, PFont.Style)
          ' The strZoku3 line takes the second row, so it is drawn only when at least two rows are
          ' enabled.
          If tGyou > 1 Then
            PrintXY.X = 1
            PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY * 3) + 1 - ((PFont.Size - charH) * 1)
            PrintXY = PrintXY + kaishiSNG
            If gintLetters < Len(Trim(Class_Renamed(Gno).strZoku3)) Then
              PFont = New Font(PFont.FontFamily, charH * gintLetters / Len(Trim(Class_Renamed(Gno).strZoku3)), PFont.Style)
            End If
            G.DrawString(Trim(Class_Renamed(Gno).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
          End If
          PFont = New Font(PFont.FontFamily, charH, PFont.Style)
        End If
        'ここまで-------------------------------------------------
        '2006 0530 当該時間内授業が無い場合もブランクわくを出力
        k = 0
        ' k is the day's position within the page block. Exit For stops the last block at gintDay
        ' when it holds fewer days.
        For L = i To (i + gintPageYobiSu - 1)
          Njjj = L
          If Njjj > gintDay Then Exit For
          k = k + 1
          For NKJ1 = 1 To gintHour
            ' Days are spaced 8 slots apart, so day 2, hour 3 gives 11.
            KJKK = (Njjj - 1) * 8 + NKJ1

            ' MyScrGrp is set only by this call, so every field read below belongs to day Njjj and
            ' hour NKJ1.
            Call sPCLSJCRLT((Njjj), (NKJ1), WKPrnTable(j), MyScrGrp)
            MSG_Renamed = MyScrGrp.KakuFLG
            FontBI(ItteModosi.sItteModosiTZN(act + 1, pb, 0, Njjj, NKJ1))
            ' Each enabled item is drawn on the row that gintCPflg gives it. Two items with the
            ' same row number overprint each other.
            For Gyou = 1 To tGyou
              If gintCPflg(1) = Gyou Then '１行目　クラス
                ' Columns start at NKJ1 = 1, which leaves column 0 for the class label. Day blocks
                ' are gintPrnHmax cells wide. With a cell of 42 and gintPrnHmax 6, day k=2, hour 3
                ' lands at 42*6+42*3 = 378 before kaishiSNG.
                PrintXY.X = ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1))
                ' Row 1 lands at CntClass*(rowHeight)+2*zahyoY+1, which is the same line as the
                ' class label.
                PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY) + (gintzahyoY * Gyou) + 1
                PrintXY = PrintXY + kaishiSNG
                subPrnStar(G, MSG_Renamed)
                'プリンター印刷でモノクロ・グレースケールへ---------------------------
                prnLColorSet(G, MyScrGrp.intL)
                Select Case gintprnRYAKU
                  Case 0
                    G.DrawString(fstrMoji(Lesson(MyScrGrp.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 1
                    G.DrawString(fstrMoji(Lesson(MyScrGrp.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 2
                    G.DrawString(fstrMoji(Lesson(MyScrGrp.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select
              End If
              If gintCPflg(2) = Gyou Then '２行目　講師
                PrintXY.X = ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1))
                PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY) + (gintzahyoY * Gyou) + 1
                PrintXY = PrintXY + kaishiSNG
                subPrnStar(G, MSG_Renamed)
                prnTColorSet(G, MyScrGrp.intT) 'プリンター印刷でモノクロ・グレースケールへ---------------------------
                Select Case gintprnRYAKU
                  Case 0
                    G.DrawString(fstrMoji(Teach(MyScrGrp.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 1
                    G.DrawString(fstrMoji(Teach(MyScrGrp.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 2
                    G.DrawString(fstrMoji(Teach(MyScrGrp.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select
              End If
              If gintCPflg(4) = Gyou Then '３行目　教室
                PrintXY.X = ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1))
                PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY) + (gintzahyoY * Gyou) + 1
                PrintXY = PrintXY + kaishiSNG
                subPrnStar(G, MSG_Renamed)
                prnRColorSet(G, MyScrGrp.intR) 'プリンター印刷でモノクロ・グレースケールへ---------------------------
                Select Case gintprnRYAKU
                  Case 0
                    G.DrawString(fstrMoji(Room(MyScrGrp.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 1
                    G.DrawString(fstrMoji(Room(MyScrGrp.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                  Case 2
                    G.DrawString(fstrMoji(Room(MyScrGrp.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select
              End If
              If gintCPflg(3) = Gyou Then
                PrintXY.X = ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1))
                PrintXY.Y = (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY) + (gintzahyoY * Gyou) + 1
                PrintXY = PrintXY + kaishiSNG
                subPrnStar(G, MSG_Renamed)
                prnJColorSet(G, MyScrGrp.intC, MyScrGrp.intR, MyScrGrp.intL, MyScrGrp.intT) 'プリンター印刷でモノクロ・グレースケールへ---------------------------
                G.DrawString(fstrMoji(MyScrGrp.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
              End If
            Next Gyou
            '文字スタイルを通常に戻す
            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And CInt(gstrRFontBold)) Or Math.Abs(2 And CInt(gstrRFontItalic)), FontStyle))
            'プリンターアピール策強化 2008/07/06 Start
            '一番下の区切り線を描く
            If gintPrintNaname = 0 Then
              If Class_Renamed(Gno).iOPT.iNM(Njjj, NKJ1) = 0 Or Class_Renamed(Gno).iOPT.iNM(Njjj, NKJ1) > 89 Then
                ' The line runs from the cell's top-left corner to its bottom-right corner, one
                ' row height lower.
                G.DrawLine(PPen, ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1)) + kaishiSNG.Width, (CntClass * (gintzahyoY * tGyou + 2)) + (gintzahyoY * 2) + kaishiSNG.Height, ((k - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax) + ((gintzahyoX * gintLetters + 2) * (NKJ1 + 1)) + kaishiSNG.Width, ((CntClass + 1) * (gintzahyoY * tGyou + 2)) + (gintzahyoY * 2) + kaishiSNG.Height)
              End If
            End If
            'プリンターアピール策強化 2008/07/06 End
          Next NKJ1
        Next L
      Next j
      ' After every class has been printed for a day block, the next block starts on a new page.
      NewH = 1
    Next i
		
PRN_CMT:
		'インクジェットの場合は後ろに残しておいたコメントを表示
		If gintCMTFlg = 1 And gintKobetu = 0 Then
			G.DrawString("", PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
			PrintXY.X = kaishiSNG.Width
			PrintXY.Y = PrintXY.Y + gintzahyoY + 1
			G.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
		End If
    Call sEndDOC(PPEV)
    ' The completion message is shown only for real printer output, not for preview.
    If gintPrinter = True Then
			MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
		End If
		Exit Sub
		
ERR_PRN_INIT: 
		
		' Retry resumes the statement that raised the error. Cancel falls through, clears the
		' error and ends the routine.
		Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
			Case MsgBoxResult.Retry
                Resume
			Case MsgBoxResult.Cancel
				'中止
		End Select
		
		Err.Clear()
		
	End Sub
End Module
