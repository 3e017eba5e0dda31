' Produces a timetable listing of the selected classes per day and period in two ways:
' prnClsKekaRanTF writes it to a text file, and prnClsKekaRanTM draws the title, page number and
' row labels of one printed page. Both read the class selection from WKintPrnOptClass, where
' element 0 holds the count and elements 1 to count hold class indices. Both walk days and periods
' using module state such as gintDay, gintHour and gintOBIFLG. The page routine also changes the
' module-level PrintXY and PFont, and relies on its caller to pass the first day of the page in
' Youbi.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Font
Imports System.Math
Imports System.Runtime.InteropServices


Partial Module prin

#Region " Sub prnClsKekaRanTF() "

	''' <summary>
	''' Asks fstrGetPathName for an output path and writes the table with Write, which emits quoted,
	''' comma-separated fields; an empty path ends the routine before any file is opened.
	''' </summary>
	Public Sub prnClsKekaRanTF()

		Dim X As Integer, Y As Integer, H As Integer, s1 As Integer, n1 As Integer, i1 As Integer
		Dim sFname As String
		Dim pY As Integer

		sFname = MainAndSub.fstrGetPathName(-8, "クラス一覧.txt")

		If sFname = "" Then Exit Sub

		' intLetters is module state set before any formatter runs; a gintLetters of 6 is stored
		' as 99, and any other value is copied as it is.
		intLetters = gintLetters
		If gintLetters = 6 Then intLetters = 99

		Dim FB As String
		Dim FF As Integer

		FB = sFname
		FF = FreeFile()

		' Only FileOpen is routed to ErrFile. After it, write errors go to ErrWrite, which closes
		' the file and passes the error on.
		On Error GoTo ErrFile
		' If the user picks Retry in ErrFile, Resume runs this FileOpen again.
		FileOpen(FF, FB, OpenMode.Output)
		On Error GoTo ErrWrite
		'見出し
		WriteLine(FF, "＜クラスの授業時間割一覧＞")

		'クラス名印字
		Write(FF, "ｸﾗｽ名 ")
		' The header row has one field per selected class, in WKintPrnOptClass order; s1 maps each
		' position to an index in Class_Renamed.
		For Y = 1 To WKintPrnOptClass(0).iNum
			s1 = WKintPrnOptClass(Y).iNum
			Write(FF, sPH & Trim(Class_Renamed(s1).strName))
		Next Y
		WriteLine(FF, "")

		'本体
		For X = 1 To gintDay
			For H = 1 To gintHour

				i1 = X : pY = H
				' Each of the four blocks below prints when its gintCCflg slot equals n1, so the
				' flag values set the order of up to four lines per period; a slot whose value is
				' outside 1 to 4 never prints.
				For n1 = 1 To 4
					'科目  全角3文字 は、学級担任・授業者・教室
					If gintCCflg(1) = n1 Then
						If gintOBIFLG > 0 Then
							If gintobiNum(i1, pY) > 0 And n1 = 1 Then
								Write(FF, Trim(Str(gintobiNum(i1, pY))))
							Else
								Write(FF, " ")
							End If

						Else
							If n1 = 1 Then
								If gintCSVDATE = 1 Then
									Write(FF, Trim(gstrCSVDATE(X)) & " " & Trim(gstrHour(H)))
								Else
									Write(FF, Trim(gstrDay(X)) & " " & Trim(gstrHour(H)))
								End If
							Else
								Write(FF, " ")
							End If
						End If

						Dim sYSU As Integer, s As String
						If WKintPrnOptClass(0).iNum > 0 Then
							sYSU = WKintPrnOptClass(0).iNum
							For Y = 1 To sYSU
								s1 = WKintPrnOptClass(Y).iNum
								'氏名を、教科名の位置に
								'クラス表式
								If InClass2(s1).DDHH(i1, pY).intHOPT(1) < 29 Then
									s = fstrJL(InClass(s1).DDHH(i1, pY))
								Else
									s = fstrSL(InClass(s1).DDHH(i1, pY), s1, 1)
								End If
								Write(FF, s)
							Next Y
						End If

						' WriteLine with "" adds one empty quoted field and then ends the row.
						WriteLine(FF, "")
					End If
					'クラス表式   科目  全角3文字 は、学級担任・授業者・教室
					If gintCCflg(2) = n1 Then
						If gintOBIFLG > 0 Then
							If gintobiNum(i1, pY) > 0 And n1 = 1 Then
								Write(FF, Trim(Str(gintobiNum(i1, pY))))
							Else
								Write(FF, " ")
							End If

						Else
							If n1 = 1 Then
								If gintCSVDATE = 1 Then
									Write(FF, Trim(gstrCSVDATE(X)) & " " & Trim(gstrHour(H)))
								Else
									Write(FF, Trim(gstrDay(X)) & " " & Trim(gstrHour(H)))
								End If
							Else
								Write(FF, " ")
							End If
						End If

						Dim sYSU As Integer, s As String
						If WKintPrnOptClass(0).iNum > 0 Then
							sYSU = WKintPrnOptClass(0).iNum
							For Y = 1 To sYSU
								s1 = WKintPrnOptClass(Y).iNum
								'氏名を、教科名の位置に
								'クラス表式
								If InClass2(s1).DDHH(i1, pY).intHOPT(1) < 29 Then
									s = fstrJT(InClass(s1).DDHH(i1, pY))
								Else
									s = fstrST(InClass(s1).DDHH(i1, pY), s1, 1)
								End If
								Write(FF, s)
							Next Y
						End If

						WriteLine(FF, "")
					End If
					'クラス表式   科目  全角3文字 は、学級担任・授業者・教室
					If gintCCflg(4) = n1 Then
						If gintOBIFLG > 0 Then
							If gintobiNum(i1, pY) > 0 And n1 = 1 Then
								Write(FF, Trim(Str(gintobiNum(i1, pY))))
							Else
								Write(FF, " ")
							End If

						Else
							If n1 = 1 Then
								If gintCSVDATE = 1 Then
									Write(FF, Trim(gstrCSVDATE(X)) & " " & Trim(gstrHour(H)))
								Else
									Write(FF, Trim(gstrDay(X)) & " " & Trim(gstrHour(H)))
								End If
							Else
								Write(FF, " ")
							End If
						End If

						Dim sYSU As Integer, s As String
						If WKintPrnOptClass(0).iNum > 0 Then
							sYSU = WKintPrnOptClass(0).iNum
							For Y = 1 To sYSU
								s1 = WKintPrnOptClass(Y).iNum
								'氏名を、教科名の位置に
								'クラス表式
								If InClass2(s1).DDHH(i1, pY).intHOPT(1) < 29 Then
									s = fstrJR(InClass(s1).DDHH(i1, pY))
								Else
									s = fstrSR(InClass(s1).DDHH(i1, pY), s1, 1)
								End If
								Write(FF, s)
							Next Y
						End If

						WriteLine(FF, "")
					End If

					'クラス表式   科目  全角3文字 は、学級担任・授業者・教室
					If gintCCflg(3) = n1 Then
						If gintOBIFLG > 0 Then
							If gintobiNum(i1, pY) > 0 And n1 = 1 Then
								Write(FF, Trim(Str(gintobiNum(i1, pY))))
							Else
								Write(FF, " ")
							End If

						Else
							If n1 = 1 Then
								If gintCSVDATE = 1 Then
									Write(FF, Trim(gstrCSVDATE(X)) & " " & Trim(gstrHour(H)))
								Else
									Write(FF, Trim(gstrDay(X)) & " " & Trim(gstrHour(H)))
								End If
							Else
								Write(FF, " ")
							End If
						End If

						Dim sYSU As Integer, s As String
						If WKintPrnOptClass(0).iNum > 0 Then
							sYSU = WKintPrnOptClass(0).iNum
							For Y = 1 To sYSU
								s1 = WKintPrnOptClass(Y).iNum
								'氏名を、教科名の位置に
								'クラス表式
								If InClass2(s1).DDHH(i1, pY).intHOPT(1) < 29 Then
									s = fstrJJ(InClass(s1).DDHH(i1, pY))
								Else
									s = fstrSS(InClass(s1).DDHH(i1, pY), s1, 1)
								End If
								Write(FF, s)
							Next Y
						End If

						WriteLine(FF, "")
					End If
				Next n1
			Next H
		Next X

		' The file is closed here only on success; write errors close it through ErrWrite.
		FileClose(FF)

		If GBolTextFile = True Then
			MsgBox(printEnd, , "終了")
		End If

		Exit Sub
' The exception is taken before FileClose, so the caller gets the original write error.
ErrWrite:
		Dim exWrite As Exception = Err.GetException()
		FileClose(FF)
		Throw exWrite
ErrFile:
		' Each FileOpen error number shows its own message. Codes 70, 68 and 71 offer Retry, which
		' resumes at FileOpen; Cancel or any other code exits without writing.
		Select Case Err.Number

			Case 53				' ｴﾗｰ番号
				MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 55				' ｴﾗｰ番号
				MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 57				' ｴﾗｰ番号
				MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 61				' ｴﾗｰ番号
				MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 70				' ｴﾗｰ番号
				If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = vbRetry Then
					Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
					Resume
				End If
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 68, 71				' ｴﾗｰ番号
				If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = vbRetry Then
					Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
					Resume
				End If
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case 75, 76				' ｴﾗｰ番号
				MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

			Case Else
				MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()				' ｴﾗｰ・ｵﾌﾞｼﾞｪｸﾄのｸﾘｱ
				Exit Sub

		End Select

	End Sub

#End Region

#Region " Private Sub prnClsKekaRanTM() "
	''' <summary>
	''' Draws the page heading and the day and period labels for one page, starting at day index
	''' Youbi; this routine draws no table cells.
	''' </summary>
	Private Sub prnClsKekaRanTM(ByRef PPEV As PrintPageEventArgs, ByRef Youbi As Integer)
		Dim e As Graphics = PPEV.Graphics
		Dim X As Integer, Y As Integer, s1 As Integer, s2 As Integer
		Dim i1 As Integer
		Dim oldFont As Font
		Dim YS As Integer
		YS = 0
		' YS counts the gintCPflg slots greater than zero. A True comparison is -1, so subtracting
		' it adds 1; for example, flags 2,0,1,3 give YS=3.
		For s1 = 1 To 4
			YS = YS - (gintCPflg(s1) > 0)
		Next
		'ｸﾗｽ数を複数クラス ÷複数印字数
		i1 = Int(WKintPrnOptClass(0).iNum / gintPageClsSu) - CInt(WKintPrnOptClass(0).iNum Mod gintPageClsSu > 0)
		' s2 is the number of classes on this page: the remainder (or a full page if the remainder
		' is zero) on pages that are multiples of i1, and a full page otherwise. For example, 7
		' classes at 3 per page give 3, 3 and 1.
		If gintPageClsSu <= WKintPrnOptClass(0).iNum Then
			If gintPrintPage Mod i1 = 0 Then
				s2 = WKintPrnOptClass(0).iNum Mod gintPageClsSu
				If s2 = 0 Then s2 = gintPageClsSu
			Else
				s2 = gintPageClsSu
			End If
		Else
			s2 = WKintPrnOptClass(0).iNum
		End If
		' The period height gintzahyoY*YS+2 passed here is the same step used for label positions
		' below, so the two must change together.
		SenDraw4(PPEV, _
					kaishiSNG.Width _
					, kaishiSNG.Height + (gintzahyoY * 2) _
					, gintHour _
					, gintzahyoX * gintLetters + 2 _
					, gintzahyoY * YS + 2 _
					, gintPageYobiSu _
					, s2 _
					)

		PrintXY.X = gintzahyoX * 2
		PrintXY.Y = 0
		PrintXY += kaishiSNG

		gBakFontSize = PFont.Size
		' Shrinks the title font by 0.8 until size×(title length+12) fits in 80% of the page
		' width. For example, width 400, size 10 and 28 characters give 400>320, so the size
		' becomes 8; then 320 is not above 320, and the loop stops.
		Do While (PFont.Size * (Len(gstrTitles) + 12) * 1.0) > PPEV.PageBounds.Width * 0.8
			'フォント変更
			oldFont = PFont
			PFont = New Font( _
			 PFont.FontFamily _
			, CSng(PFont.Size * 0.8) _
			, PFont.Style _
			)
			oldFont.Dispose()
		Loop
		gHEADFontSize = PFont.Size

		' The heading plus title is drawn when gintNNoPage=0, the bare title when gintNNoPageN is
		' nonzero, and nothing otherwise.
		If gintNNoPage = 0 Then
			e.DrawString("＜クラスの授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
		ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
			e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
		End If

		' The page number sits four fifths across the width less the Margins.Left×0.254 term, plus
		' that term again. For example, width 827 and margin 100 give (827−25.4)/5×4+25.4 ≈ 666.7.
		PrintXY.X = CSng(((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4) + (PPEV.PageSettings.Margins.Left * 0.254))
		PrintXY.Y = 0
		PrintXY += kaishiSNG

		If gintPrinter = True Then
			If gintNNoPage = 0 Or _
			  (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
				e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If

		Else
			If gintNNoPage = 0 Or _
			  (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
				e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		End If

		'２１．５．１９でフォントサイズ原始設定に
		oldFont = PFont
		' Rebuilds PFont at the size saved before shrinking, so the labels below are not reduced.
		PFont = New Font( _
			PFont.FontFamily _
		   , gBakFontSize _
		   , PFont.Style _
		   )
		oldFont.Dispose()

		PrintXY.X = 3
		' The label row sits three gintzahyoY rows down when a period has more than one line,
		' otherwise two, plus twice the pen width.
		If YS > 1 Then
			PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
		Else
			PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
		End If
		PrintXY += kaishiSNG

		'クラス印字
		If gintLetters > 2 Then

			If gintNNoPage = 0 Or _
			  (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
				e.DrawString("ｸﾗｽ名", PFont, PBrush, PrintXY.X, PrintXY.Y)
			Else
				e.DrawString("   　", PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If

			oldFont = PFont
			PFont = New Font( _
			 PFont.FontFamily _
			 , gBakFontSize _
			 , PFont.Style _
			 )
			oldFont.Dispose()
		End If

		For s1 = 1 To gintPageYobiSu
			' Stops at the first day beyond gintDay, so a last page can show fewer than
			' gintPageYobiSu days.
			If s1 + Youbi - 1 > gintDay Then Exit Sub
			For X = 1 To gintHour
				' The step is gintzahyoY*YS+2. For example, with gintHour=6, gintzahyoY=10 and
				' YS=3, the step is 32, and day s1=2, period 1 gives 192+32+20+1=245.
				PrintXY.Y = (s1 - 1) * gintHour * (gintzahyoY * YS + 2) + X * (gintzahyoY * YS + 2) + gintzahyoY * 2 + 1
				' In band mode, a nonzero band number is drawn right of the label column at
				' 1+size×gintLetters; zero draws nothing.
				If gintOBIFLG > 0 Then
					'クラス日に対する、XクラスNo(X=gobiNum(X,1))
					Y = gintobiNum(Youbi + s1 - 1, X)
					If Y > 0 Then
						PrintXY.X = 1 + PFont.Size * gintLetters
						PrintXY += kaishiSNG
						e.DrawString(Trim(Str(Y)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				Else
					' For multi-line periods, prin2.sYoubiDate is called with PrintXY at the left
					' edge, and the hour label goes one gintzahyoY lower.
					If YS > 1 Then
						PrintXY.X = 1
						PrintXY += kaishiSNG
						prin2.sYoubiDate(e, s1 + Youbi - 1)
						PrintXY.X = 1 + PFont.Size * gintLetters
						PrintXY.Y = (s1 - 1) * gintHour * (gintzahyoY * YS + 2) + X * (gintzahyoY * YS + 2) + gintzahyoY * 3 + 1
						PrintXY += kaishiSNG

						e.DrawString(Trim(gstrHour(X)), PFont, PBrush, PrintXY.X, PrintXY.Y)
					Else
						PrintXY.X = 1
						PrintXY += kaishiSNG
						' For single-line periods, the day text from fstrMoji (given
						' gintLetters−1) and the hour label share one line at the left edge.
						e.DrawString(fstrMoji(gstrDay(s1 + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(X)), PFont, PBrush, PrintXY.X, PrintXY.Y)

					End If
				End If
			Next
		Next
	End Sub

#End Region	'#Region " Private Sub prnClsKekaRanTM() "

End Module
