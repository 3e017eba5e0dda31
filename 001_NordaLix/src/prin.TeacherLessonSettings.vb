' Builds a per-teacher report of assigned lessons, either drawn onto print pages by prnTeaOpt or
' written as a text file by prnTeaOptF. Both walk the teacher numbers listed in WKintPrnOptTeach.
' For each teacher they list first the elective entries in Sentaku whose CRLT teacher matches,
' then the regular lessons in JUGYO, showing name, subject, class, room, slot count and lesson
' count. subTeaJyuPRN counts a teacher's rows so the printer can decide whether the block fits on
' the page. After each teacher, fTJcheck is called with intSJuke, and that value is output as the
' total before the next teacher and at the end.
Option Strict Off
Option Explicit On
Partial Module prin

    'ﾃｷｽﾄﾌｧｲﾙ書込み成功ﾌﾗｸﾞ 2003/05/15 Add

	Public Sub prnTeaOpt(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
		' Draws the whole report inside one PrintPage call, starting new pages through NewPage
		' when a teacher block would not fit. Sro is the current row, and every Y position is
		' gintzahyoY times Sro, offset by kaishiSNG.
		Dim gr As System.Drawing.Graphics = PPEV.Graphics
		Dim ii, ij, jj As Integer
		Dim intJyugyoDay As Integer
		Dim Sro As Integer
		Dim TTa, TJu As Integer
		Dim TJu1 As Integer
		Dim intTaNum As Integer
		Dim ck, Ret As Integer
		Dim IR As Integer
		Dim intSJjyami, intSJjytt, intSJuke, intSJyosei As Integer

		On Error GoTo ErrP
		gintPrintPage = 1
		gintIFontSize = gintRFontSize

		' A nonzero result from prnInit ends printing before anything is drawn.
		If prnInit(PPEV) <> 0 Then
			Exit Sub
		End If

		' The font is rebuilt from the scaled size gintIFontSize * PMRacio, keeping the existing
		' family and style.
		PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

		Sro = 0
		PrintXY.X = gintzahyoX
		PrintXY.Y = gintzahyoY * Sro
		PrintXY = PrintXY + kaishiSNG

		gr.DrawString("＜先生の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

		' Puts the page number two thirds of the way across the width left after the converted
		' left margin. For example, width 827 and margin 100 give 25.4, so (827 - 25.4) / 3 * 2 +
		' 25.4 = 559.8.
		PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 3 * 2 + (PPEV.PageSettings.Margins.Left * 0.254) 'X座標の設定
		PrintXY.Y = gintzahyoY * Sro
		PrintXY = PrintXY + kaishiSNG
		If gintPrinter = True Then
			gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
		Else
			gr.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
		End If

		' Entry 0 of WKintPrnOptTeach holds the number of selected teachers, and entries 1 to that
		' count hold teacher numbers.
		If WKintPrnOptTeach(0).iNum > 0 Then
			For ii = 1 To WKintPrnOptTeach(0).iNum

				TJu1 = WKintPrnOptTeach(ii).iNum
				' TTa briefly holds this teacher's row count for the fit test below, and is reused
				' later as a comparison value.
				TTa = subTeaJyuPRN(TJu1)
				' Sro is zero only at the top of the first page, so the previous teacher's total
				' (intSJuke from the last fTJcheck) is printed before each later teacher but not
				' before the first.
				If Sro <> 0 Then
					Sro = Sro + 1
					PrintXY.X = gintzahyoX * 23
					PrintXY.Y = gintzahyoY * Sro
					PrintXY = PrintXY + kaishiSNG
					gr.DrawString("　　合計時間　", PFont, PBrush, PrintXY.X, PrintXY.Y)

					PrintXY.X = gintzahyoX * 33
					PrintXY.Y = gintzahyoY * Sro
					PrintXY = PrintXY + kaishiSNG
					gr.DrawString(intSJuke, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    intJyugyoDay = 0
                End If
				' The block needs the teacher's rows plus 5 for spacing, name, headings and total.
				' With 60 rows per page, Sro 50 and TTa 6, 10 < 11 forces a new page.
				If gintprnRowALL - Sro < (TTa + 5) Then
					NewP = NewPage(PPEV, gr)
					' When printing a page range, stop once the page counter passes
					' gintPrintToPage. In preview mode, a false NewP stops at once.
					If ((NewP = False) And (gintPrinter = True) And (gintPrintRange = System.Drawing.Printing.PrintRange.SomePages)) Then
						'指定ページ印刷で指定ページ最終確認
						If gintPrintPage > gintPrintToPage Then
							Exit Sub
						End If
					ElseIf NewP = False And gintPrinter = False Then
						Exit Sub
					End If
					If prnInit(PPEV) <> 0 Then
						Exit Sub
					End If

					PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

					Sro = 0
					PrintXY.X = gintzahyoX
					PrintXY.Y = gintzahyoY * Sro
					PrintXY = PrintXY + kaishiSNG

					gr.DrawString("＜先生の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

					PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 3 * 2 + (PPEV.PageSettings.Margins.Left * 0.254) 'X座標の設定
					PrintXY.Y = gintzahyoY * Sro
					PrintXY = PrintXY + kaishiSNG
					If gintPrinter = True Then
						gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
					Else
						gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				End If

				' Skips one blank row before the teacher name.
				Sro = Sro + 2
				PrintXY.X = gintzahyoX * 0
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				' Each prn*ColorSet call runs just before the draw it affects and takes the index
				' of the item being drawn.
				prnTColorSet(gr, TJu1)
				gr.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 4 + kaishiSNG.Width
				gr.DrawString(Trim(Teach(TJu1).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

				Sro = Sro + 1
				PrintXY.X = gintzahyoX * 0
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("授業ID　", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 9
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("選択授業名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 17
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("科目　", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 25
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("クラス名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 33
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("教室名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

				PrintXY.X = gintzahyoX * 41
				PrintXY.Y = gintzahyoY * Sro
				PrintXY = PrintXY + kaishiSNG
				gr.DrawString("授業時数（回数）", PFont, PBrush, PrintXY.X, PrintXY.Y)

				'選択授業
				For IR = 1 To gintSJyugyo '選択授業数

					' Each elective has intCRLTMAX entries, each holding class, room, subject and
					' teacher indexes; only entries for this teacher are printed.
					For ij = 1 To Sentaku(IR).intCRLTMAX '選択内容数
						If Sentaku(IR).CRLT(ij).intT = TJu1 Then
							Sro = Sro + 1
							PrintXY.X = gintzahyoX * 0
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							prnJColorSet(gr, Sentaku(IR).CRLT(ij).intC, Sentaku(IR).CRLT(ij).intR, Sentaku(IR).CRLT(ij).intL, Sentaku(IR).CRLT(ij).intT)
							gr.DrawString(Trim(Sentaku(IR).JName(ij)), PFont, PBrush, PrintXY.X, PrintXY.Y)

							PrintXY.X = gintzahyoX * 9
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							prnSColorSet(gr, IR)
							gr.DrawString(Trim(Sentaku(IR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

							PrintXY.X = gintzahyoX * 17
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							prnLColorSet(gr, Sentaku(IR).CRLT(ij).intL)
							gr.DrawString(Trim(Lesson(Sentaku(IR).CRLT(ij).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

							PrintXY.X = gintzahyoX * 25
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							prnCColorSet(gr, Sentaku(IR).CRLT(ij).intC)
							gr.DrawString(Trim(Class_Renamed(Sentaku(IR).CRLT(ij).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

							PrintXY.X = gintzahyoX * 33
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							prnRColorSet(gr, Sentaku(IR).CRLT(ij).intR)
							gr.DrawString(Trim(Room(Sentaku(IR).CRLT(ij).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

							PrintXY.X = gintzahyoX * 41
							PrintXY.Y = gintzahyoY * Sro
							PrintXY = PrintXY + kaishiSNG
							intTaNum = 0
							TTa = 0
							TJu = 0
							If Sentaku(IR).JYU.numMAX > 0 Then
								For jj = 1 To Sentaku(IR).JYU.numMAX
									' jFlg has one character per slot in JYU, and "○" marks a slot
									' this entry uses. TJu counts marked slots, while intTaNum
									' counts changes in intJnum, so neighbouring slots with the
									' same number are one lesson. For example, marked slots with
									' intJnum 3, 3, 5 give TJu 3 and intTaNum 2.
									If Mid(Sentaku(IR).CRLT(ij).jFlg, jj, 1) = "○" Then
										TJu = TJu + 1
										'2002/10/26  授業数が2時間以上の授業の集計
										If Sentaku(IR).JYU.intJnum(jj) <> TTa Then
											intTaNum = intTaNum + 1
											TTa = Sentaku(IR).JYU.intJnum(jj)
										End If
									End If
								Next jj
							End If
							' Str gives a leading space for positive numbers, and Right pads the
							' result to two characters: 7 becomes " 7" and 12 stays "12".
							gr.DrawString(Right("  " & Str(TJu), 2) & "(" & Right("  " & Str(intTaNum), 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
							intJyugyoDay = intJyugyoDay + TJu
						End If
					Next ij
				Next IR

				' Regular lessons have no slot flags, so every slot counts and numMAX is printed
				' as the slot total. Lessons are counted with the same change rule as above.
				For IR = 1 To gintJyugyo
					'通常授業
					If JUGYO(IR).CRLT.intT = TJu1 Then
						Sro = Sro + 1
						PrintXY.X = gintzahyoX * 0
						PrintXY.Y = gintzahyoY * Sro
						PrintXY = PrintXY + kaishiSNG
						prnJColorSet(gr, JUGYO(IR).CRLT.intC, JUGYO(IR).CRLT.intR, JUGYO(IR).CRLT.intL, JUGYO(IR).CRLT.intT)
						gr.DrawString(Trim(JUGYO(IR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

						PrintXY.X = gintzahyoX * 17
						PrintXY.Y = gintzahyoY * Sro
						PrintXY = PrintXY + kaishiSNG
						prnLColorSet(gr, JUGYO(IR).CRLT.intL)
						gr.DrawString(Trim(Lesson(JUGYO(IR).CRLT.intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

						PrintXY.X = gintzahyoX * 25
						PrintXY.Y = gintzahyoY * Sro
						PrintXY = PrintXY + kaishiSNG
						prnCColorSet(gr, JUGYO(IR).CRLT.intC)
						gr.DrawString(Trim(Class_Renamed(JUGYO(IR).CRLT.intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

						PrintXY.X = gintzahyoX * 33
						PrintXY.Y = gintzahyoY * Sro
						PrintXY = PrintXY + kaishiSNG
						prnRColorSet(gr, JUGYO(IR).CRLT.intR)
						gr.DrawString(Trim(Room(JUGYO(IR).CRLT.intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

						PrintXY.X = gintzahyoX * 41
						PrintXY.Y = gintzahyoY * Sro
						PrintXY = PrintXY + kaishiSNG
						intTaNum = 0
						TTa = 0
						If JUGYO(IR).JYU.numMAX > 0 Then
							For jj = 1 To JUGYO(IR).JYU.numMAX
								'2002/10/26  授業数が2時間以上の授業の集計
								If JUGYO(IR).JYU.intJnum(jj) <> TTa Then
									intTaNum = intTaNum + 1
									TTa = JUGYO(IR).JYU.intJnum(jj)
								End If
							Next jj
						End If
						gr.DrawString(Right("  " & Str(JUGYO(IR).JYU.numMAX), 2) & "(" & Right("  " & Str(intTaNum), 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
						intJyugyoDay = intJyugyoDay + JUGYO(IR).JYU.numMAX
					End If
				Next IR
				' Runs after this teacher's rows; the intSJuke passed here is what gets printed as
				' this teacher's total.
				ck = fTJcheck(TJu1, intSJjyami, intSJjytt, intSJuke, intSJyosei)
			Next ii
		End If

		' After a completed loop ii is iNum + 1, and with no teachers ii stays 0, so the closing
		' total is printed in both cases.
		If ii >= WKintPrnOptTeach(0).iNum Then
			Sro = Sro + 1
			PrintXY.X = gintzahyoX * 23
			PrintXY.Y = gintzahyoY * Sro
			PrintXY = PrintXY + kaishiSNG
			gr.DrawString("　　合計時間　", PFont, PBrush, PrintXY.X, PrintXY.Y)

			PrintXY.X = gintzahyoX * 33
			PrintXY.Y = gintzahyoY * Sro
			PrintXY = PrintXY + kaishiSNG
			gr.DrawString(intSJuke, PFont, PBrush, PrintXY.X, PrintXY.Y)

			intJyugyoDay = 0
		End If

		' The optional comment line gstrCMT is drawn in black, whatever colour was set last.
		If gintCMTFlg = 1 Then
			Sro = Sro + 1

			PrintXY.X = 0
			PrintXY.Y = gintzahyoY * Sro
			PrintXY = PrintXY + kaishiSNG
			gr.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
		End If

		' The whole report is produced in this single call; later pages come from NewPage, not
		' from further PrintPage events.
		PPEV.HasMorePages = False
		If gintPrinter = True Then
			MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
		End If

		Exit Sub

ErrP:
		' Retry re-runs the statement that failed; Cancel leaves through ErrExit after clearing
		' the error.
		Select Case (MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー"))
			Case MsgBoxResult.Retry
				Resume
			Case MsgBoxResult.Cancel
				GoTo ErrExit
		End Select

		Exit Sub
ErrExit:
		If gintPrinter = True Then
		End If
		Err.Clear()
	End Sub

	''' <summary>
	''' Writes the same report with WriteLine, which quotes and comma-separates each field, to a
	''' file whose path comes from fstrGetPathName.
	''' </summary>
	Public Sub prnTeaOptF()
		Dim i, ii, ij, ik, jj As Integer
		Dim intJyugyoDay As Integer
		Dim wstrPath As String
		Dim strFileName As String
		Dim strLineText As String
		Dim TTa, TJu, TTa1, TJu1 As Integer
		Dim ck As Integer
		Dim Ret As Integer
		Dim intSJjyami, intSJjytt, intSJuke, intSJyosei As Integer

		strFileName = "先生の授業設定.txt"
		' An empty path means no file was chosen, and nothing is written.
		wstrPath = fstrGetPathName(-8, strFileName)
		If wstrPath = "" Then
			Exit Sub
		End If
		strLineText = wstrPath
		i = FreeFile
		On Error GoTo ErrP
		' The error handler covers only FileOpen. Errors from the writes below go to L1, which
		' closes the file and passes them to the caller.
		FileOpen(i, strLineText, OpenMode.Output)
		On Error GoTo L1
		WriteLine(i, "＜先生毎の授業設定＞")

		If WKintPrnOptTeach(0).iNum > 0 Then
			For ii = 1 To WKintPrnOptTeach(0).iNum
				TJu1 = WKintPrnOptTeach(ii).iNum
				' Unlike the printed version, a total is written before the next teacher only when
				' the previous teacher added at least one slot to intJyugyoDay.
				If intJyugyoDay <> 0 Then
					WriteLine(i, "合計時間", intSJuke)
					WriteLine(i, " ")
					intJyugyoDay = 0
				End If

				WriteLine(i, "先生名", " " & Trim(Teach(TJu1).strName))
				WriteLine(i, "授業ID", "選択授業名", "科目", "クラス名", "教室名", "授業時数", "授業回数")

				'選択授業
				For ij = 1 To gintSJyugyo '選択授業数
					For ik = 1 To Sentaku(ij).intCRLTMAX '選択内容数
						If Sentaku(ij).CRLT(ik).intT = TJu1 Then
							TJu = 0
							TTa = 0
							TTa1 = 0
							If Sentaku(ij).JYU.numMAX > 0 Then
								For jj = 1 To Sentaku(ij).JYU.numMAX
									' The counter names are swapped compared with prnTeaOpt: here
									' TTa1 counts marked slots and TJu counts lessons, by the same
									' intJnum change rule.
									If Mid(Sentaku(ij).CRLT(ik).jFlg, jj, 1) = "○" Then
										TTa1 = TTa1 + 1

										If Sentaku(ij).JYU.intJnum(jj) <> TTa Then
											TJu = TJu + 1
											TTa = Sentaku(ij).JYU.intJnum(jj)
										End If

									End If
								Next
							End If

							WriteLine(i, Trim(Sentaku(ij).JName(ik)), Trim(Sentaku(ij).strName), Trim(Lesson(Sentaku(ij).CRLT(ik).intL).strName), Trim(Class_Renamed(Sentaku(ij).CRLT(ik).intC).strName), _
								Trim(Room(Sentaku(ij).CRLT(ik).intR).strName), Str(TTa1), Str(TJu))

							intJyugyoDay = intJyugyoDay + TTa1
						End If
					Next
				Next

				For ij = 1 To gintJyugyo
					If JUGYO(ij).CRLT.intT = TJu1 Then
						TJu = 0
						TTa = 0
						If JUGYO(ij).JYU.numMAX > 0 Then
							For jj = 1 To JUGYO(ij).JYU.numMAX
								If JUGYO(ij).JYU.intJnum(jj) <> TTa Then
									TJu = TJu + 1
									TTa = JUGYO(ij).JYU.intJnum(jj)
								End If
							Next
						End If

						WriteLine(i, Trim(JUGYO(ij).strName), TAB, TAB, Trim(Lesson(JUGYO(ij).CRLT.intL).strName), Trim(Class_Renamed(JUGYO(ij).CRLT.intC).strName), Trim(Room(JUGYO(ij).CRLT.intR).strName), Str(JUGYO(ij).JYU.numMAX), Str(TJu))

						intJyugyoDay = intJyugyoDay + JUGYO(ij).JYU.numMAX
					End If
				Next
				ck = fTJcheck(TJu1, intSJjyami, intSJjytt, intSJuke, intSJyosei)
			Next
		End If

		' The final total is written even when no teacher was selected.
		WriteLine(i, "合計時間", intSJuke)
		intJyugyoDay = 0
		FileClose(i)
		' The completion message appears only when GBolTextFile is True.
		If GBolTextFile = True Then
			MsgBox(printEnd, MsgBoxStyle.OkOnly, "終了")
		End If

		Exit Sub
L1:
		' The file is closed before the write error is rethrown, so the file number is released.
		Dim exWrite As Exception = Err.GetException()
		FileClose(i)
		Throw exWrite

ErrP:
		' These are the standard Visual Basic file error numbers raised by FileOpen. The two Retry
		' branches run FileOpen again through Resume, and every other case shows a message and
		' returns without writing.
		Select Case (Err.Number)
			Case 53
				MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 55
				MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 57
				MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 61
				MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 70
				ck = MsgBox("ディスクに書き込みできません。", MsgBoxStyle.YesNo Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "エラー")
				If ck = MsgBoxResult.Retry Then
					Err.Clear()
					Resume
				End If
				Err.Clear()
			Case 68, 71
				ck = MsgBox("ディスクの準備ができていません。", MsgBoxStyle.YesNo Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "エラー")
				If ck = MsgBoxResult.Retry Then
					Err.Clear()
					Resume
				End If
				Err.Clear()
			Case 75, 76
				MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case Else
				MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
		End Select
	End Sub

	''' <summary>
	''' Returns how many report rows a teacher has: regular lessons whose CRLT teacher matches, plus
	''' matching elective entries. Teacher 0 gives 0. For example, 3 regular lessons and 2 elective
	''' entries give 5.
	''' </summary>
	Public Function subTeaJyuPRN(ByRef Teanum As Integer) As Integer
		Dim ii, ij As Integer
		Dim tempR As Integer

		tempR = 0
		If Teanum = 0 Or gintJyugyo = 0 Then
		Else
			For ii = 1 To gintJyugyo
				If JUGYO(ii).CRLT.intT = Teanum Then
					tempR = tempR + 1
				End If
			Next
		End If

		If Teanum = 0 Or gintSJyugyo = 0 Then
		Else
			For ij = 1 To gintSJyugyo
				For ii = 1 To Sentaku(ij).intCRLTMAX '選択内容数
					If Sentaku(ij).CRLT(ii).intT = Teanum Then
						tempR = tempR + 1
					End If
				Next
			Next
		End If

		subTeaJyuPRN = tempR

	End Function

End Module
