' Prints the header and row labels of one page of the class-and-teacher lesson list, and compares
' pairs of timetable tables slot by slot. The print routine takes the total column count (iNum +
' jnum) and the first day for the page. From them it works out the column count and row height,
' then hands grid drawing to SenDraw4T. It then writes the title, page number, total label and the
' day/hour labels down the left side. The two compare functions return 0 when the tables match, or
' a code for the first kind of difference they meet.
Option Strict Off
Option Explicit On
Partial Module prin2
	
	
	''' <summary>
	''' Relies on shared globals such as PFont, PrintXY and kaishiSNG; every drawn position is
	''' shifted by kaishiSNG before use.
	''' </summary>
	Private Sub prnCTKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer, ByRef jnum As Integer)
        Dim e As System.Drawing.Graphics = PPEV.Graphics
        Dim i, j As Integer
        Dim k As Integer
        Dim m As Integer
		
        Dim x As Integer
		Dim y As Integer
		Dim ii As Integer

        Dim No As Integer
		
		'最大列数
		x = 0 : y = 0
		' CShort(True) is -1, so subtracting it counts the set flags; x and y each end between 0
		' and 4.
		For ii = 1 To 4
			x = x - CShort(gintCPflg(ii) > 0)
			y = y - CShort(gintTPflg(ii) > 0)
		Next ii
        ' j is the larger flag count and sets the text lines per timetable row, so one row is
        ' gintzahyoY * j + 2 high.
        j = x : If y > j Then j = y
		'１ページの枚数
		i = Int((iNum + jnum) / gintPageTeaSu) - CShort(((iNum + jnum) Mod gintPageTeaSu > 0))
		'タイトル１部
		If gintPageTeaSu > iNum + jnum Then
            k = iNum + jnum
        Else
            If gintPrintPage Mod i <> 0 Then
                k = gintPageTeaSu
            Else
                k = (iNum + jnum) Mod gintPageTeaSu
                If k = 0 Then
                    k = gintPageTeaSu
                End If
            End If
        End If
		
		Call SenDraw4T(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * j + 2, gintPageYobiSu, k)
		
		PrintXY.X = gintzahyoX * 2
		PrintXY.Y = 0
		PrintXY += kaishiSNG
		
		'フォントの大きさを記録
		gBakFontSize = PFont.Size
		' The original font is kept so that only fonts made by the shrink loop below are disposed,
		' never the shared one.
		Dim origFont As System.Drawing.Font = PFont
		Dim oldFont As System.Drawing.Font
		
		'タイトルに表を書く領域があったら小さい文字にする
		Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
			oldFont = PFont
			PFont = New System.Drawing.Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style)
			If oldFont IsNot origFont Then oldFont.Dispose()
		Loop 
		
		' The shrunken size is recorded before the original font is restored.
		gHEADFontSize = PFont.Size
		
		'タイトルを記入
		If gintNNoPage = 0 Then
			' Without page numbering the title gets a fixed prefix; with it, the title prints only
			' when gintNNoPageN is nonzero.
			e.DrawString("＜クラスと先生の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
		Else
			If gintNNoPage <> 0 And gintNNoPageN <> 0 Then
				e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		End If
		
		' Places the page number four fifths of the way across the width left after removing twice
		' the gintRPriterYokoyo margin, scaled by 1/0.254.
		PrintXY.X = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2
		PrintXY.Y = 0
		PrintXY += kaishiSNG
		
		If gintPrinter Then 
			If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
				e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		Else
			If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
				e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		End If
		
		'フォントの大きさを戻す
		If PFont IsNot origFont Then PFont.Dispose()
		' The total label and the day/hour labels below use the original font again.
		PFont = origFont
		
		' CShort(j > 2) is -1, so the extra offset is 2 * gintzahyoY for j = 1, 2 or 3 and 3 *
		' gintzahyoY for j = 4.
		If j > 1 Then
			PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * j + 2) + gintzahyoY * CShort(j + CShort(j > 2)) + 2 + 1
		Else
			PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * j + 2) + gintzahyoY * j + 2 + gintzahyoY + 1
		End If
		
		PrintXY.X = 2
		PrintXY += kaishiSNG
		e.DrawString(" 計", PFont, PBrush, PrintXY.X, PrintXY.Y)
		
		For No = 1 To gintPageYobiSu
			' Leaves the sub when the page runs past the last day, so a short final page gets
			' labels only for real days.
			If Youbi + No - 1 > gintDay Then
				Exit Sub
			End If
			
			For m = 1 To gintHour
                ' Row m of day No starts ((No - 1) * gintHour + m) row heights down, below a
                ' two-line header.
                PrintXY.Y = ((No - 1) * gintHour) * (gintzahyoY * j + 2) + ((m) * (gintzahyoY * j + 2)) + (gintzahyoY * 2) + 1
				
				' The k reused here no longer holds the column count, which was only needed by
				' SenDraw4T.
				If gintOBIFLG > 0 Then
					'曜日を書かないとき、時数(黄色)を書く
					k = gintobiNum(Youbi + No - 1, m)
					If k > 0 Then
						PrintXY.X = 1 + PFont.Size * gintLetters * 7
						PrintXY += kaishiSNG
						e.DrawString(Trim(Str(k)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				Else
					' With several lines per row, the day goes on the first line and the hour one
					' gintzahyoY lower, shifted right by gintLetters character widths.
					If j > 1 Then
						PrintXY.X = 1
						PrintXY += kaishiSNG
						e.DrawString(fstrMoji(gstrDay(No + Youbi - 1), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
						
						PrintXY.X = 1 + PFont.Size * gintLetters
						PrintXY.Y = ((No - 1) * gintHour) * (gintzahyoY * j + 2) + ((m) * (gintzahyoY * j + 2)) + (gintzahyoY * 3) + 1
						PrintXY += kaishiSNG
						e.DrawString(Trim(gstrHour(m)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					Else
						' With one line per row, the day is given one less character so the hour
						' fits after it.
						PrintXY.X = 1
						PrintXY += kaishiSNG
						e.DrawString(fstrMoji(gstrDay(No + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(m)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				End If
			Next m
		Next No
		
	End Sub
	''' <summary>
	''' Scans days, then hours, then entries, and returns at the first difference. It returns 1 for
	''' a different entry count, 3 for a different entry, and 4 for a different intHOPT. Entry
	''' counts come from the tbl1 tables only.
	''' </summary>
	Public Function fintCMPInHn(ByRef Intbl1 As tblIN, ByRef Hntbl1 As tblIN, ByRef Intbl2 As tblIN2, ByRef Hntbl2 As tblIN2) As Integer
        Dim DD, HH, i As Integer

        fintCMPInHn = 0


        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If Intbl1.DDHH(DD, HH).intNum(0) > Hntbl1.DDHH(DD, HH).intNum(0) Then
                    fintCMPInHn = 1
                    Exit Function
                ElseIf Intbl1.DDHH(DD, HH).intNum(0) < Hntbl1.DDHH(DD, HH).intNum(0) Then
                    fintCMPInHn = 1
                    Exit Function
                End If
                ' intNum(i) is checked before intHOPT(i), so for the same entry code 3 wins over
                ' 4.
                For i = 1 To Intbl1.DDHH(DD, HH).intNum(0)
                    If Intbl1.DDHH(DD, HH).intNum(i) <> Hntbl1.DDHH(DD, HH).intNum(i) Then
                        fintCMPInHn = 3
                        Exit Function
                    End If
                    If Intbl2.DDHH(DD, HH).intHOPT(i) <> Hntbl2.DDHH(DD, HH).intHOPT(i) Then
                        '*********************************************************
                        '2004.8.29 Start  (フォロー)
                        '交換して元に戻した時も報告が出るのを防止
                        '同じ場所だけでチェックして、報告が出るのを防ぐ
                        '*********************************************************
                        If Math.Abs(Intbl2.DDHH(DD, HH).intHOPT(i) - Hntbl2.DDHH(DD, HH).intHOPT(i)) <> 10 Then
                            ' A difference of exactly 10 counts only when both values lie in 1 to
                            ' 39. For example, 5 against 15 returns 4, while 35 against 45 is
                            ' ignored.
                            fintCMPInHn = 4
                            Exit Function
                        Else
                            If Intbl2.DDHH(DD, HH).intHOPT(i) >= 1 And Intbl2.DDHH(DD, HH).intHOPT(i) < 40 And Hntbl2.DDHH(DD, HH).intHOPT(i) >= 1 And Hntbl2.DDHH(DD, HH).intHOPT(i) < 40 Then
                                fintCMPInHn = 4
                                Exit Function
                            End If
                        End If
                    End If
                Next i
            Next HH
        Next DD

    End Function
    ''' <summary>
    ''' Applies the same codes as fintCMPInHn to the single slot DD, HH. Exit For ends the check
    ''' with the code already set.
    ''' </summary>
    Public Function fintCMPInHnDDHH(ByRef Intbl1 As tblIN, ByRef Hntbl1 As tblIN, ByRef Intbl2 As tblIN2, ByRef Hntbl2 As tblIN2, ByRef DD As Integer, ByRef HH As Integer) As Integer
        Dim i As Integer
        fintCMPInHnDDHH = 0
        If Intbl1.DDHH(DD, HH).intNum(0) > Hntbl1.DDHH(DD, HH).intNum(0) Then
            fintCMPInHnDDHH = 1
        ElseIf Intbl1.DDHH(DD, HH).intNum(0) < Hntbl1.DDHH(DD, HH).intNum(0) Then
            fintCMPInHnDDHH = 1
        Else
            For i = 1 To Intbl1.DDHH(DD, HH).intNum(0)
                If Intbl1.DDHH(DD, HH).intNum(i) <> Hntbl1.DDHH(DD, HH).intNum(i) Then
                    fintCMPInHnDDHH = 3
                    Exit For
                End If
                If Intbl2.DDHH(DD, HH).intHOPT(i) <> Hntbl2.DDHH(DD, HH).intHOPT(i) Then
                    If Math.Abs(Intbl2.DDHH(DD, HH).intHOPT(i) - Hntbl2.DDHH(DD, HH).intHOPT(i)) <> 10 Then
                        fintCMPInHnDDHH = 4
                        Exit For
                    Else
                        '*********************************************************
                        '2004.8.29 Start  (フォロー)
                        '交換して元に戻した時も報告が出るのを防止
                        '同じ場所だけでチェックして、報告が出るのを防ぐ
                        '*********************************************************
                        If Intbl2.DDHH(DD, HH).intHOPT(i) >= 1 And Intbl2.DDHH(DD, HH).intHOPT(i) < 40 And Hntbl2.DDHH(DD, HH).intHOPT(i) >= 1 And Hntbl2.DDHH(DD, HH).intHOPT(i) < 40 Then
                            fintCMPInHnDDHH = 4
                            Exit For
                        End If
                    End If
                End If
            Next i
        End If
    End Function
End Module
