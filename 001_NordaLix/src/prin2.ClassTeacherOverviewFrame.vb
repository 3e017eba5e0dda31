' Prints the header of one page of a monthly class-and-teacher timetable: the grid frame, the
' title, the page number, day labels and period labels. The number of rows on the page comes from
' the class totals and the page size. The header height comes from the flag arrays. The title font
' is shrunk to fit and then restored, so PFont leaves at its original size.
Option Strict Off
Option Explicit On

Partial Module prin2

	'１ヶ月間のクラスと教師の授業時間 縦配置（バインダー）
	Public Sub prnCTKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer, ByRef jnum As Integer)

		Dim s As Integer
		Dim y As Integer
		Dim i As Integer
		Dim jj As Integer
		Dim j As Integer
		Dim k As Integer
		Dim max As Integer

		Dim nm As Integer
		Dim maxy As Integer
		Dim as_Renamed As Integer

		Dim e As Graphics
		e = PPEV.Graphics


		y = 0
		as_Renamed = 0
		' Each flag above zero adds one, since True is -1 in VB; maxy takes the larger count.
		For s = 1 To 4
			y = y - (gintCPflg(s) > 0)
			as_Renamed = as_Renamed - (gintTPflg(s) > 0)
		Next s
		maxy = y
		If as_Renamed > maxy Then maxy = as_Renamed

		If gintPageYobiSu > 定義.gintDay Then
			max = 定義.gintDay
		Else
			max = gintPageYobiSu
		End If

		' Page count rounded up: 25 classes at 10 per page gives 2 + 1 = 3.
		j = Int((iNum + jnum) / gintPageClsSu) - ((iNum + jnum) Mod gintPageClsSu > 0)

		' Rows on this page: all rows if under one page, otherwise a full page unless
		' gintPrintPage is a multiple of j, which takes the remainder (5 for 25 at 10 per page, or
		' 10 if it divides evenly).
		If gintPageClsSu > iNum + jnum Then
			i = iNum + jnum

		ElseIf gintPrintPage Mod j <> 0 Then
			i = gintPageClsSu
		Else
			i = (iNum + jnum) Mod gintPageClsSu
			If i = 0 Then i = gintPageClsSu
		End If

		'縦タイトル

		Call SenDraw3T(PPEV, kaishiSNG.Width - PPen.Width, kaishiSNG.Height + gintzahyoY * 2, 定義.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * maxy + 2, max, i)

		PrintXY.X = gintzahyoX * 2
		PrintXY.Y = 0
		PrintXY = PrintXY + kaishiSNG
		gBakFontSize = PFont.Size
		' Shrinks by 0.8 until the rough title width fits in 80% of the page.
		Do While (PFont.Size * (Len(gstrTitles) + 12)) * 1 > PPEV.PageBounds.Width * 0.8
			PFont = New Font(PFont.FontFamily, CSng(PFont.Size * 0.8), PFont.Style)
		Loop
		gHEADFontSize = PFont.Size
		If gintNNoPage = 0 Then
			e.DrawString("＜クラスと先生の授業一覧＞  " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
		ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
				e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
		End If

		' Dividing the millimetre margin by 0.254 gives hundredths of an inch, matching
		' PageBounds.
		PrintXY.X = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2
		PrintXY.Y = 0
		PrintXY = PrintXY + kaishiSNG

		If gintPrinter = True Then
			If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
					e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		Else
			If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
					e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		End If

		PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
		'曜日の印字

		k = 0
		If gintOBIFLG <= 0 Then
			For jj = Youbi To Youbi + max - 1
				If jj > 定義.gintDay Then Exit For
				' Centres each label over its day's block of gintHour columns.
				PrintXY.X = k * (gintzahyoX * gintLetters + 2) * 定義.gintHour + (gintzahyoX * gintLetters + 2) * (定義.gintHour + 1) / 2
				PrintXY.Y = gintzahyoY
				k = k + 1
				PrintXY = PrintXY + kaishiSNG
				e.DrawString("(" & 定義.gstrDay(jj) & ")", PFont, PBrush, PrintXY.X, PrintXY.Y)
			Next jj
		End If

		PrintXY.X = 3
		' More than one flagged header line pushes period labels one row lower.
		If maxy > 1 Then
			PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
		Else
			PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
		End If
		PrintXY = PrintXY + kaishiSNG
		For y = 1 To max
			For s = 1 To gintPrnHmax
				PrintXY.X = (y - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (s + 1 / 2) + 1 - gintzahyoX / 2
				If maxy > 1 Then
					PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
				Else
					PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
				End If
				PrintXY = PrintXY + kaishiSNG
				' When gintOBIFLG is above zero, cells show gintobiNum values above zero and skip
				' days past gintDay; otherwise period names.
				If gintOBIFLG > 0 Then
					If (Youbi + y - 1) <= 定義.gintDay Then
						nm = gintobiNum(Youbi + y - 1, s)
						If nm > 0 Then e.DrawString(Trim(Str(nm)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				Else
					e.DrawString(Trim(定義.gstrHour(s)), PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
			Next s
		Next y

	End Sub

End Module
