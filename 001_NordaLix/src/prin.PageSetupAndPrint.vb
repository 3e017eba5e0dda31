' Sizes, sets up and dispatches timetable printing. The size routines each compute the module-wide
' gintIFontSize from the page bounds, the margins in gintRPriterYokoyo and gintRPriterTateyo, and
' the grid dimensions gintLetters, gintDay and gintHour, keeping the smaller of a width-based and
' a height-based candidate. prnInit reads that size to build the font, pen, margins, row pitch and
' rows per page, so a size routine must run first for its result to be used. TprnTBLSet turns
' per-item order numbers into a gap-free ordered table. CDLinsatu handles the print command: it
' shows a preview, writes file or CSV output with temporarily swapped settings, or prints through
' sINSATU, which picks a line-width factor and print controller and starts the document.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin


	''' <summary>
	''' Sizes the font for a grid of gintDay × gintHour cells plus two extra cell widths, each
	''' gintLetters characters wide, limited by height only when gintWidthSizeFlg is 0.
	''' </summary>
	Public Sub prnITIRANSize2(ByVal LCNT As Integer, ByVal lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single

		' Width candidate: the page width less twice the margin (dividing by 0.127 is twice
		' dividing by 0.254), less a grid-line share scaled by 1 + AddWidth, over the character
		' cells across, divided by 1.333. Example: width 827, margin 10 (usable 748.26), AddWidth
		' 0, gintLetters 2, gintDay 5, gintHour 6: share 748.26/8/62/1.333*89 = 100.72, then
		' (748.26 - 100.72)/64/1.333 ≈ 7.59.
		gintIFontSize = (((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F)) - ((1 + AddWidth) / 8 * (PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F)) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F * (4 + (3 * gintDay * gintHour - gintDay)))) / ((gintLetters * 2) + (gintLetters * gintHour * gintDay))) / 1.333F
		' A nonzero gintWidthSizeFlg skips the height limit, so width alone decides the size.
		If gintWidthSizeFlg = 0 Then
			' Height candidate: usable height less 3 and 2 per row, over 3 + (LCNT + 1) ×
			' gintLetters lines, divided by 1.333. With height 1169, margin 10, LCNT 10,
			' gintLetters 2: (1090.26 - 23)/25/1.333 ≈ 32.0, so the width value 7.59 stays.
			sngYFH = (((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.127F)) - 3 - (2 * LCNT)) / ((3 + ((LCNT + 1) * gintLetters)))) / 1.333F
			' A non-positive height result is ignored instead of forcing a zero or negative size.
			If sngYFH > 0 Then
				If gintIFontSize > sngYFH Then gintIFontSize = sngYFH
			End If
		End If

		' Floors a zero or negative size so prnInit's Font constructor gets a positive size.
		If gintIFontSize <= 0 Then gintIFontSize = 0.6
	End Sub
	''' <summary>
	''' Same width formula as prnITIRANSize2; the height limit divides by lcnt2 × (LCNT + 1) + 3
	''' lines, and gintRPriterTateyo * 2 / 0.254 equals the /0.127 used elsewhere.
	''' </summary>
	Public Sub prnTITIRANSize(ByVal LCNT As Integer, ByVal lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single
		gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F) - ((1 + AddWidth) / 8 * (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F)) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F * (4 + (3 * gintDay * gintHour - gintDay))) / ((gintLetters * 2) + (gintLetters * gintHour * gintDay)) / 1.333F

		If gintWidthSizeFlg = 0 Then
			sngYFH = ((PPEV.PageBounds.Height - (gintRPriterTateyo * 2 / 0.254) - (2.0F * LCNT) - 3) / (LCNT * lcnt2 + lcnt2 + 3)) / 1.333F
			If gintIFontSize > sngYFH Then gintIFontSize = sngYFH
		End If

		' Only a negative size is floored here; an exact zero passes through and prnInit then
		' falls back to gintRFontSize.
		If gintIFontSize < 0 Then
			gintIFontSize = 0.6
		End If
		' Scales AddWidth by size/10: unchanged at size 10, halved at 5. AddWidth also feeds the
		' width formula, so a repeated call before AddWidth is reset starts from the scaled value.
		AddWidth = AddWidth * (gintIFontSize / 10)
	End Sub
	''' <summary>
	''' Sizes the font for the time layout. Each comparison with gintPrintNPP is a Boolean that
	''' counts as -1, so subtracting it adds one to a divisor when it holds.
	''' </summary>
	Public Sub prnJIKANSize(ByVal lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single
		' Example: gintDay 5 with gintPrintNPP 4 gives a divisor of 5 + 2 + 1 = 8; a gintPrintNPP
		' other than 4, 6 or 8 leaves it at 7.
		gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo * 56.7 / (gintDay + 2 - (gintPrintNPP = 4) - (gintPrintNPP = 6) - (gintPrintNPP = 8)) - 60) / gintLetters - 0.5) / 21
		' With gintPageSizeFlg 1 and gintPrintNPP 4, 6 or 8, the width candidate is cut to 1/2.2.
		If gintPageSizeFlg = 1 And (gintPrintNPP = 4 Or gintPrintNPP = 6 Or gintPrintNPP = 8) Then gintIFontSize = gintIFontSize / 2.2
		' Abs keeps the height candidate non-negative, so the final floor only catches a negative
		' width result.
		sngYFH = System.Math.Abs(((PPEV.PageBounds.Height - gintRPriterTateyo * 86.7 - (gintHour + 1) * 37.8 * lcnt2 / (gintHour + 2 - (gintPrintNPP = 4) - (gintPrintNPP = 6) - (gintPrintNPP = 8))) - 2) / lcnt2 - 1) / 21
		If gintPageSizeFlg = 1 And gintPrintNPP = 6 Then sngYFH = sngYFH / 3.3
		If gintPageSizeFlg = 1 And gintPrintNPP = 8 Then sngYFH = sngYFH / 4.5
		If gintIFontSize > sngYFH Then
			gintIFontSize = sngYFH
		Else
			sngYFH = gintIFontSize
		End If
		If gintIFontSize < 0 Then gintIFontSize = 0.6
	End Sub
	Public Sub prnJIKANSizeY(ByVal lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single
		' The >= tests add 1 for gintPrintNPP 4 or 5, 2 for 6 or 7 and 3 for 8; e.g. gintDay 5 and
		' gintPrintNPP 6 give 5 + 2 + 2 = 9.
		gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo * 56.7 / (gintDay + 2 - (gintPrintNPP >= 4) - (gintPrintNPP >= 6) - (gintPrintNPP = 8)) - 60) / gintLetters - 0.5) / 21
		gintIFontSize = gintIFontSize

		' Single-line If chain: with gintPageSizeFlg 1, only the branch matching gintPrintNPP 4, 6
		' or 8 applies its divisor to the width candidate.
		If gintPageSizeFlg = 1 And gintPrintNPP = 4 Then gintIFontSize = gintIFontSize / 2.2 Else If gintPageSizeFlg = 1 And gintPrintNPP = 6 Then gintIFontSize = gintIFontSize / 3.3 Else If gintPageSizeFlg = 1 And gintPrintNPP = 8 Then gintIFontSize = gintIFontSize / 4.5
		sngYFH = (((PPEV.PageBounds.Height - gintRPriterTateyo * 86.7 - (gintHour + 1) * 37.8 * lcnt2 / (gintHour + 2 - (gintPrintNPP = 4) - (gintPrintNPP = 6) - (gintPrintNPP = 8))) - 2) / lcnt2 - 1) / 21
		' The height candidate is halved for the same three settings, where prnJIKANSize divides
		' it by 3.3 or 4.5.
		If gintPageSizeFlg = 1 And (gintPrintNPP = 4 Or gintPrintNPP = 6 Or gintPrintNPP = 8) Then sngYFH = sngYFH / 2
		If gintIFontSize > sngYFH Then
			gintIFontSize = sngYFH
		Else
			sngYFH = gintIFontSize
		End If
		' Unlike the other routines, any size below 0.6, not just a non-positive one, is raised to
		' 0.6.
		If gintIFontSize < 0.6 Then
			gintIFontSize = 0.6
		End If
	End Sub
	''' <summary>
	''' The width denominator is gintLetters × (1 + gintHour × gintDay), one cell width fewer than
	''' prnITIRANSize2; the height has no 1.333 division and no floor.
	''' </summary>
	Public Sub prnITIRANSizeT(ByRef LCNT As Integer, ByRef lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single

		gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F) - ((1 + AddWidth) / 8 * (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F)) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F * (4 + (3 * gintDay * gintHour - gintDay))) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F
		If gintWidthSizeFlg = 0 Then
			' Example: height 1169, margin 10, gintDay 5, gintHour 6, lcnt2 2: (1090.26 - 60)/33 =
			' 31.22, minus 2 = 29.22, /2 = 14.61, minus 1 = 13.61. A negative result makes prnInit
			' fall back to gintRFontSize.
			sngYFH = (((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.127F) - (gintDay * gintHour * lcnt2)) / ((gintDay * gintHour) + 3)) - 2) / lcnt2 - 1
			If gintIFontSize > sngYFH Then gintIFontSize = sngYFH
		End If
	End Sub
	Public Sub prnTITIRANSizeT(ByRef LCNT As Integer, ByRef lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single

		' The usable width less 2 is split into LCNT + 4 columns of gintLetters characters:
		' 746.26/14/2 - 0.5 ≈ 26.15 for LCNT 10 and 2 letters.
		gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F - 2) / (LCNT + 4) / gintLetters - 0.5F
		If gintWidthSizeFlg = 0 Then
			' Reserves 37.8 per day-hour cell and line, spreads the rest over gintDay × gintHour +
			' 4 rows and lcnt2 lines, then scales by 1/21.
			sngYFH = (((PPEV.PageBounds.Height - gintRPriterTateyo * 86.7 - 2 - (gintDay * gintHour * 37.8 * lcnt2)) / ((gintDay * gintHour) + 4) - 2) / lcnt2 - 1) / 21
			If gintIFontSize > sngYFH Then gintIFontSize = sngYFH
		End If
	End Sub
	''' <summary>
	''' Same as prnITIRANSize2 except the width denominator gintLetters × (1 + gintHour × gintDay),
	''' as in prnITIRANSizeT.
	''' </summary>
	Public Sub PrnItiranSize(ByRef LCNT As Integer, ByRef lcnt2 As Integer, ByVal PPEV As System.Drawing.Printing.PrintPageEventArgs)
		Dim sngYFH As Single
		gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F) - ((1 + AddWidth) / 8 * (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F)) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F * (4 + (3 * gintDay * gintHour - gintDay))) / (gintLetters + (gintLetters * gintHour * gintDay)) / 1.333F

		If gintWidthSizeFlg = 0 Then
			sngYFH = (((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.127F)) - 3 - (2 * LCNT)) / ((3 + ((LCNT + 1) * gintLetters)))) / 1.333F
			If sngYFH > 0 Then
				If gintIFontSize > sngYFH Then gintIFontSize = sngYFH
			End If
		End If

		If gintIFontSize <= 0 Then gintIFontSize = 0.6
	End Sub
	''' <summary>
	''' Turns gintIFontSize into the page's drawing objects and metrics; returns 0 on success and -1
	''' from the error path.
	''' </summary>
	Public Function prnInit(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs) As Integer
		On Error GoTo L0
		On Error GoTo 0

		PrintXY.X = 0
		PrintXY.Y = 0

		PBrush = System.Drawing.Brushes.Black
		If PPen IsNot Nothing Then PPen.Dispose()
		PPen = New System.Drawing.Pen(PBrush, 2 + (Int(PFont.Size / 33)) + AddWidth * 2)

		' A size at or below 0.01, such as a zero or negative result from a size routine, falls
		' back to gintRFontSize.
		If gintIFontSize <= 0.01 Then
			gintIFontSize = gintRFontSize
		End If

		Dim OldFont As System.Drawing.Font = PFont
		' An interim font at the computed size whose SizeInPoints carries the size into the
		' configured font below.
		PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize, PFont.Style)
		' The font dialog's own font (PFont's first value) is used there again, so it stays.
		If OldFont IsNot mdi2019.CmnDialogFont.Font Then OldFont.Dispose()

		OldFont = PFont
		' Style bits come from masking each flag with its FontStyle value (Bold 1, Italic 2,
		' Underline 4, Strikeout 8): a True flag (-1) keeps the bit, 0 drops it.
		PFont = New System.Drawing.Font(Trim(gstrRFontName), PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic) Or Math.Abs(8 And gstrRFontStrike) Or Math.Abs(4 And gstrRFontLine), FontStyle))
		OldFont.Dispose()

		PBrush = System.Drawing.Brushes.Black
		' Margins are in hundredths of an inch, so the stored margin is divided by 0.254; the size
		' routines subtract twice this amount.
		PPEV.PageSettings.Margins.Top = CInt(gintRPriterTateyo / 0.254)
		PPEV.PageSettings.Margins.Left = CInt(gintRPriterYokoyo / 0.254)

		PPen.Dispose()
		' Final pen width grows with font size and AddWidth: size 8 with AddWidth 0.1 gives 8/33 +
		' 0.1 ≈ 0.34.
		PPen = New System.Drawing.Pen(System.Drawing.Color.Black, PFont.Size / 33 + AddWidth)
		' Row and column pitch are the size times 1.333, the inverse of the division in the size
		' routines.
		gintzahyoY = gintIFontSize * 1.333F
		gintzahyoX = gintIFontSize * 1.333F
		kaishiSNG.Width = gintRPriterYokoyo / 0.254F + PPen.Width
		kaishiSNG.Height = gintRPriterTateyo / 0.254F + PPen.Width

		' Rows per page are the usable height over the pitch, truncated: 1090.26 / (7.59 × 1.333 ≈
		' 10.12) gives 107.
		gintprnRowALL = Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.127F)) / gintzahyoY)

		PrintXY.X = 0
		PrintXY.Y = 0
		' The thick line is twice the thin one: (2 + 2A)·s/8 = 2·(1 + A)·s/8, so 2 and 1 at size 8
		' and AddWidth 0.
		GSngThickL = (2 + AddWidth * 2) * (PFont.Size / 8)
		GSngThinL = (1 + AddWidth) * (PFont.Size / 8)
		Return 0
L0:
		prnInit = -1
		If gintPrinter Then
		End If
		Err.Clear()
		MsgBox(printErr, MsgBoxStyle.OkOnly, "プリンタエラー")
	End Function
	''' <summary>
	''' Builds the print order. TypeCode 1 to 4 selects which array (Class_Renamed, Room, Lesson,
	''' Teach) supplies intPRTJun; WKintPrnTBL first maps order to item, then holds the entries
	''' sorted by order.
	''' </summary>
	Public Sub TprnTBLSet(ByRef GintPrnTBL() As tprnTBL, ByRef WKintPrnTBL() As tprnTBL, ByVal GintSize As Integer, ByVal TypeCode As Integer)

		Dim i As Integer '=條名用
		Dim j As Integer '=條名用
		Dim intPRT As Integer '=條名用
		Dim intCMP As Integer

		' Slot 0 is scratch and slots 1..GintSize hold entries, so both arrays need GintSize + 1
		' slots. GintPrnTBL keeps its values; WKintPrnTBL starts empty, since it is indexed by
		' order number below and a stale entry would hide a gap.
		ReDim Preserve GintPrnTBL(GintSize + 1)
		ReDim WKintPrnTBL(GintSize + 1)
		'<<<< GINTPRNTBL()に条件順をセットする >>>>

		For j = 1 To GintSize     '配列の上限まで繰り返す。
			Select Case TypeCode
				Case 1
					intPRT = Class_Renamed(j).intPRTJun
				Case 2
					intPRT = Room(j).intPRTJun
				Case 3
					intPRT = Lesson(j).intPRTJun
				Case 4
					intPRT = Teach(j).intPRTJun
			End Select

			GintPrnTBL(j).iJUN = intPRT

			' An order above GintSize, or one equal to an earlier item's, is dropped; the first
			' item keeps a duplicated number.
			If (GintPrnTBL(j).iJUN > GintSize) Then
				GintPrnTBL(j).iJUN = 0
				GintPrnTBL(j).FLG = 0
			Else
				If j > 1 Then
					For i = 1 To j - 1
						If GintPrnTBL(j).iJUN = GintPrnTBL(i).iJUN Then
							GintPrnTBL(j).iJUN = 0
							GintPrnTBL(j).FLG = 0
						End If
					Next
				End If
			End If
			' Slot k names the item with order k; dropped items land in scratch slot 0. With
			' GintSize 4 and orders 2,1,1,4, item 3 is dropped: WK(1)=2, WK(2)=1, WK(3)=0,
			' WK(4)=4.
			WKintPrnTBL(GintPrnTBL(j).iJUN).iNum = j
		Next j

		' WK(0).iJUN becomes a gap flag: once an order has no item, every later order's item is
		' dropped, and gintPrnTjunMax keeps the last order reached before the gap.
		WKintPrnTBL(0).iJUN = 0
		gintPrnTjunMax = 0
		'<<<< 値抜け調査 >>>>>
		For j = 1 To GintSize
			If Not gintPrnBANGO = 55 Then
				' In the example, orders 1 and 2 pass (max 2), order 3 sets the flag, and item 4
				' is dropped though its number was valid.
				If WKintPrnTBL(j).iNum = 0 Then WKintPrnTBL(0).iJUN = 1
				If WKintPrnTBL(0).iJUN = 1 Then
					GintPrnTBL(WKintPrnTBL(j).iNum).iJUN = 0
					GintPrnTBL(WKintPrnTBL(j).iNum).FLG = 0
				Else
					gintPrnTjunMax = j
				End If
			Else
				' With gintPrnBANGO 55, items for which fintCMPInHn returns 0 are dropped too,
				' without setting the gap flag or advancing gintPrnTjunMax; TypeCode 3 always
				' passes.
				Select Case TypeCode
					Case 1
						intCMP = fintCMPInHn(InClass(WKintPrnTBL(j).iNum), HnClass(WKintPrnTBL(j).iNum), InClass2(WKintPrnTBL(j).iNum), HnClass2(WKintPrnTBL(j).iNum))
					Case 2
						intCMP = fintCMPInHn(InRoom(WKintPrnTBL(j).iNum), HnRoom(WKintPrnTBL(j).iNum), InRoom2(WKintPrnTBL(j).iNum), HnRoom2(WKintPrnTBL(j).iNum))
					Case 3
						intCMP = 1
					Case 4
						intCMP = fintCMPInHn(InTeach(WKintPrnTBL(j).iNum), HnTeach(WKintPrnTBL(j).iNum), InTeach2(WKintPrnTBL(j).iNum), HnTeach2(WKintPrnTBL(j).iNum))
				End Select
				If intCMP = 0 Then
					GintPrnTBL(WKintPrnTBL(j).iNum).iJUN = 0
					GintPrnTBL(WKintPrnTBL(j).iNum).FLG = 0
					WKintPrnTBL(j).iNum = 0
				Else
					If WKintPrnTBL(j).iNum = 0 Then WKintPrnTBL(0).iJUN = 1
					If WKintPrnTBL(0).iJUN = 1 Then
						GintPrnTBL(WKintPrnTBL(j).iNum).iJUN = 0
						GintPrnTBL(WKintPrnTBL(j).iNum).FLG = 0
					Else
						gintPrnTjunMax = j
					End If
				End If
			End If
		Next
		'<<<< NINCLASS と同様にGintPrnTBL()を並び直す >>>>
		For j = 1 To GintSize
			' Orders up to gintPrnTjunMax take a Clones() result of the matching entry with iNum
			' set to its item index; later slots get FLG 0 and iNum 0. In the example WK(1) comes
			' from item 2, WK(2) from item 1.
			If j <= gintPrnTjunMax Then
				For i = 1 To GintSize
					If (GintPrnTBL(i).iJUN = j) Then
						WKintPrnTBL(j) = GintPrnTBL(i).Clones()
						WKintPrnTBL(j).iNum = i
						Exit For
					End If
				Next i
			Else
				WKintPrnTBL(j).FLG = 0
				WKintPrnTBL(j).iNum = 0
			End If
		Next j

		' WK(0).iNum holds the number of ordered entries: 2 in the example.
		WKintPrnTBL(0).iNum = gintPrnTjunMax

	End Sub

	Public Sub CDLinsatu()
		Dim PrnSet As New System.Drawing.Printing.PrinterSettings
		Dim i, j As Integer
		Dim strP As String
		Dim tmpgintSenflg As Object
		Dim tmpgintSenClsflg, tmpgintSenMeiflg, tmpgintTateFlg As Integer
		Dim tmpgintLetters, tmpintLetters As Integer

		Err.Clear()
		gintPrnMojiNum = gintLetters
		gintPrnDmax = gintDay  'フォームフレームコマ分拡大
		If gintPrnBANGO = 7 Or gintPrnBANGO = 8 Or gintPrnBANGO = 11 Or gintPrnBANGO = 12 Or gintPrnBANGO = 13 Or gintPrnBANGO = 14 Then
			' (gintPrintKei = 0) counts as -1, so for these report numbers the day count gains one
			' column when gintPrintKei is 0.
			gintPrnDmax = gintDay - (gintPrintKei = 0)
		End If
		gintPrnHmax = gintHour

		' With gintPrintKei 0 this is gintPrintKeiMulti - 1 (2 for a multiplier of 3); otherwise
		' gintPrintKei × gintPrintKeiMulti.
		AddWidth = 0 + gintPrintKei * gintPrintKeiMulti - (gintPrintKei = 0) * (gintPrintKeiMulti - 1)
		sPH = ""

		If gintFileMoji > 0 Then
			sPH = gstrFileMoji
		End If
		'<<<< 時間数を数える >>>>
		'----------------------
		Array.Clear(gintobiNum, 0, gintobiNum.Length)
		gintObiMax = 0
		' Numbers the cells with positive gintKihon.iNM in day-then-hour order, 1 to gintObiMax;
		' others stay 0. If only (1,2) and (2,1) are used, they get 1 and 2.
		For i = 1 To gintDay
			For j = 1 To gintHour
				If gintKihon.iNM(i, j) > 0 Then
					gintObiMax = gintObiMax + 1
					gintobiNum(i, j) = gintObiMax
				End If
			Next
		Next
		gstrTitles = Trim(gstrJName)
		' The save stamp is added only when either page flag is 0; a missing or zero date gives
		' the unsaved marker instead.
		If gintNNoPage = 0 Or gintNNoPageN = 0 Then
			If Not IsDate(gSavedDate) Or gSavedDate = DateTime.FromOADate(0) Then
				gstrTitles = gstrTitles & "( 未保存 )"
			Else
				gstrTitles = gstrTitles & "(" & Format(gSavedDate, "yyyy/MM/dd　") & Format(gSavedTime, "HH:mm:ss") & " )"
			End If
		End If

		' Preview path: set up as page 1 of 1 and the preview form shown; nothing is printed here.
		If gintPrinter = False Then
			gintViewPage = 1
			gintMAXPage = 1
			frmPreView.Show()
		Else
			gintViewPage = 0
			mdi2019.CmnDialogPrint.ShowHelp = True
			mdi2019.CmnDialogPrint.PrinterSettings.Collate = True

			' Report numbers 15, 14 and 20 bypass the print dialog; gintFRAME picks the framed
			' variant.
			If gintPrnBANGO = 15 Then
				If gintFRAME = 0 Then
					prnClsKekaDispH()
				Else
					prnClsKekaDispHFr()
				End If
				fmdcPrnSettei2.Show()
			ElseIf gintPrnBANGO = 14 Then
				If gintFRAME = 0 Then
					prnTeaKekaDispH()
				Else
					prnTeaKekaDispHFr()
				End If
				fmdcPrnSettei2.Show()
			ElseIf gintPrnBANGO = 20 Then
				If gintFRAME = 0 Then
					prnRomKekaDispH()
				Else
					prnRomKekaDispHFr()
				End If
				fmdcPrnSettei2.Show()
			Else
				' The dialog is shown only for printer output; file mode goes straight to PRKE1.
				' Cancel leaves without reshowing a settings form.
				If gintFileflg = 0 Then
					On Error GoTo outERR
					gintDAME = 1    'プリントのカルセル時エラーにならないようにするためのフラグ
					If mdi2019.CmnDialogPrint.ShowDialog(mdi2019) = DialogResult.Cancel Then
						Exit Sub
					End If
					gintDAME = 0    'プリントのカルセル時エラーにならないようにするためのフラグ
				End If
				GoTo PRKE1
' An error raised while the dialog is up lands here and returns to the matching settings form.
outERR:
				On Error Resume Next
				If gintFileflg = 0 Then
					fmdcPrnSettei.Show()
				Else
					fmdcPrnSettei1.Show()
				End If
				Exit Sub
PRKE1:
				AddWidth = 0 + gintPrintKei * 3 * gintPrintKeiMulti
				On Error Resume Next
				' For file output the layout globals are swapped for their CSV counterparts, the
				' writer for gintPrnBANGO runs, and the saved values are restored; Resume Next
				' lets execution reach the restore after a failing writer.
				If mdi2019.CmnDialogPrint.PrintToFile Or gintFileflg = 1 Then
					strP = gintprnRYAKU
					tmpgintLetters = gintLetters
					tmpintLetters = intLetters
					tmpgintSenflg = gintSenflg
					tmpgintSenClsflg = gintSenClsflg
					tmpgintSenMeiflg = gintSenMeiflg
					tmpgintTateFlg = gintTateFlg

					gintprnRYAKU = gintCSVRYAKU
					gintLetters = gintCLetters
					intLetters = intCLetters
					gintSenflg = gintCSVSenflg
					gintSenClsflg = gintCSVSenClsflg
					gintSenMeiflg = gintCSVSenMeiflg
					gintTateFlg = gintCSVTateFlg

					' gintTateFlg 1 selects the vertical writer and gintCSVALLFLG 1 the all-items
					' writer; 32 to 37 write name lists or settings files under fixed names.
					Select Case gintPrnBANGO
						Case 1
							prnTeaOptF()
						Case 2
							prnClsOptF()
						Case 3
							prnSenOptF()  'fileに出力
						Case 4
							prnTeaKekaDispF()
						Case 5
							prnClsKekaDispF()
						Case 10
							prnRomKekaDispF()
						Case 6
							prnNokoriKekaF()
						Case 7
							If gintTateFlg = 1 Then
								prnTeaKekaRanTF()
							Else
								If gintCSVALLFLG = 1 Then
									prnTeaKekaRanFA()
								Else
									prnTeaKekaRanF() '先生フォーム
								End If
							End If
						Case 8
							If gintTateFlg = 1 Then
								prnClsKekaRanTF()
							Else
								If gintCSVALLFLG = 1 Then
									prnClsKekaRanFA()
								Else
									prnClsKekaRanF() 'クラスフォーム
								End If
							End If
						Case 11
							If gintTateFlg = 1 Then
								prnRomKekaRanTF()
							Else
								If gintCSVALLFLG = 1 Then
									prnRomKekaRanFA()
								Else
									prnRomKekaRanF() '教室フォーム
								End If
							End If
						Case 12
							If gintTateFlg = 1 Then
								prnLsnKekaRanTF()
							Else
								If gintCSVALLFLG = 1 Then
									prnLsnKekaRanFA()
								Else
									prnLsnKekaRanF() '科目フォーム
								End If
							End If
						Case 13
							If gintTateFlg = 1 Then
							Else
							End If
						Case 32
							subClassPut("クラス名出力.txt")
						Case 33
							subRoomPut("教室名出力.txt")
						Case 34
							subKamPut("科目名出力.txt")
						Case 35
							subTeachPut("先生名出力.txt")
						Case 36
							subJyugyoPut2("授業簡単設定.idx")
						Case 37
							subGakujjiniGet()
							subJyugyoPutG(gstrGoutFile)
						Case 9
					End Select
					' gintprnRYAKU was saved as a string and is converted back with CShort.
					gintprnRYAKU = CShort(strP)
					gintLetters = tmpgintLetters
					intLetters = tmpintLetters
					gintSenflg = tmpgintSenflg
					gintSenClsflg = tmpgintSenClsflg
					gintSenMeiflg = tmpgintSenMeiflg
					gintTateFlg = tmpgintTateFlg
				Else 'Printer
					If gintPrinter Then
						If GBolPrinterSet Then
							' A new PrinterSettings describes the default printer; sINSATU sets
							' AddWidth again from pdPrinter.
							If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 600 Then
								If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 1200 Then
									AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
								Else
									AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
								End If
							Else
								AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
							End If
						Else
							AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
						End If
					End If
					sINSATU(0)
				End If
				' After file output or printing, the matching settings form is shown again.
				If gintFileflg = 0 Then
					fmdcPrnSettei.Show()
				Else
					fmdcPrnSettei1.Show()
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Resets the shared counters as CDLinsatu does, derives AddWidth from pdPrinter's resolution,
	''' renumbers the used cells and starts pdPrinter with a controller for printer or preview
	''' output.
	''' </summary>
	Public Sub sINSATU(ByRef prnPage As Integer)
		Dim PrnSet As New System.Drawing.Printing.PrinterSettings
		Dim i, j As Integer

		gintPrnMojiNum = gintLetters
		gintPrnDmax = gintDay  'フォームフレームコマ分拡大
		If gintPrnBANGO = 7 Or gintPrnBANGO = 8 Or gintPrnBANGO = 11 Or gintPrnBANGO = 12 Or gintPrnBANGO = 13 Or gintPrnBANGO = 14 Then gintPrnDmax = gintDay - (gintPrintKei = 0)
		gintPrnHmax = gintHour
		AddWidth = 0 - (gintPrintKei = 0) * (gintPrintKeiMulti - 1)

		If gintPrinter Then
			PrnSet = mdi2019.pdPrinter.PrinterSettings
			' Resolution 1200 or more gives 3 + 10·k·m, 600 to 1199 gives 1 + 4·k·m, lower gives
			' 5·k·m (k = gintPrintKei, m = gintPrintKeiMulti); at 600 dpi with k 1, m 2 that is 9,
			' then 0.9 after dividing by 10.
			If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 600 Then
				If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 1200 Then
					AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
				Else
					AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
				End If
			Else
				AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
			End If
			' With gintPrintKei 0 the resolution result is replaced by m - 1: m 2 gives 1, then
			' 0.1.
			If gintPrintKei = 0 Then AddWidth = gintPrintKeiMulti - 1
			AddWidth = AddWidth / 10
		Else
			PrnSet = mdi2019.pdPrinter.PrinterSettings
			If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 600 Then
				If Not PrnSet.DefaultPageSettings.PrinterResolution.X < 1200 Then
					AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
				Else
					AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
				End If
			Else
				AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
			End If
			If gintPrintKei = 0 Then AddWidth = gintPrintKeiMulti - 1
			AddWidth = AddWidth / 10
		End If

		Array.Clear(gintobiNum, 0, gintobiNum.Length)
		gintObiMax = 0
		For i = 1 To gintDay
			For j = 1 To gintHour
				If gintKihon.iNM(i, j) > 0 Then
					gintObiMax = gintObiMax + 1
					gintobiNum(i, j) = gintObiMax
				End If
			Next
		Next

		' Stored before Print(), which raises the PrintPage events during the call.
		gintPrintPage = prnPage

		' StandardPrintController sends pages to the printer; PreviewPrintController records them
		' as images for preview instead.
		If gintPrinter = True Then
			mdi2019.pdPrinter.PrintController = New System.Drawing.Printing.StandardPrintController
		Else
			mdi2019.pdPrinter.PrintController = New System.Drawing.Printing.PreviewPrintController
		End If

		mdi2019.pdPrinter.Print()

	End Sub

End Module
