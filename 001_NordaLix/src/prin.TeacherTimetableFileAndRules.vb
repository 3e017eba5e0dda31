' Writes a text export of each selected teacher's weekly timetable, and prepares and draws the
' ruled grid lines for printed timetable pages. prnTeaKekaDispF walks the teacher list in
' WKintPrnOptTeach and writes, for each teacher and hour, up to four rows of cell text. The
' subHuto routines fill the shared gintHutoSen array with 1 at each page row that needs a thick
' separator line above it. SenDraw3 then reads gintHutoSen while drawing a page, so the matching
' subHuto routine has to run for that page first.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin
	
	'UPGRADE_WARNING: 配列 gintHutoSen の下限が 1 から 0 に変わりました。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-E31C-476D-831C-24B9F8417F73"' をクリックしてください。
	
	'時間割印刷ルーチン　ロジックは型割と同様
	
	
	'UPGRADE_NOTE: str は str_Renamed にアップグレードされました。詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	Public Sub prnTeaKekaDispF()
		
		' Writes one block per selected teacher: a name line, a line of day labels, the slot rows
		' for each hour, and a total of occupied slots.
		Dim i As String
		Dim str_Renamed As String
		Dim StrData1(16) As String
		Dim strData2(16) As String
		Dim StrData3(16) As String
		Dim StrData4(16) As String
		Dim y As Integer
		Dim WCnt, WCnt1 As Integer
		Dim WCntxx As Integer
		
		' An empty path from the file chooser means nothing was picked, so the Sub leaves before
		' any file is opened.
		i = fstrGetPathName(-8, "先生時間割.txt")
		If i = "" Then
			Exit Sub
		End If
		
		' The shared intLetters is set before the cell-text helpers below run, with the value 6
		' replaced by 99.
		intLetters = gintLetters
		If gintLetters = 6 Then
			intLetters = 99
		End If
		
		
		'先生
		str_Renamed = i
		Dim NewFile As Integer
		NewFile = FreeFile()
		' Only FileOpen runs under errfileopen, which shows a message and then ends the Sub. Every
		' write after it runs under L1, which closes the file before rethrowing.
		On Error GoTo errfileopen
		FileOpen(NewFile, str_Renamed, OpenMode.Output)
		On Error GoTo L1
		
		
		
		Const Title As String = "＜先生の授業時間割＞"
		' WriteLine separates fields with commas and puts quotes around strings, so the output is
		' a comma-delimited file.
		WriteLine(NewFile, Title)
		
		Dim StrDateT() As String
		StrDateT = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
		Dim Cnt As Integer
		' Element 0 holds how many teachers are selected, and elements 1 to n hold their indexes
		' into Teach. With zero teachers, the file gets only the title.
		If WKintPrnOptTeach(0).iNum > 0 Then
			For Cnt = 1 To WKintPrnOptTeach(0).iNum
				Dim WCnt2 As Integer
				WCnt2 = WKintPrnOptTeach(Cnt).iNum
				y = 0
				WriteLine(NewFile, " ")
				WriteLine(NewFile, "先生名", sPH & (Trim(Teach(WCnt2).strName)))
				
				' The labels come from the CSV dates when gintCSVDATE is 1, and from the day names
				' otherwise.
				For WCnt1 = 1 To gintDay
					If gintCSVDATE = 1 Then
						StrDateT(WCnt1) = gstrCSVDATE(WCnt1)
					Else
						StrDateT(WCnt1) = gstrDay(WCnt1)
					End If
				Next WCnt1
				
				' Only day columns 1 to 12 are written. Element 0 is never used as a column.
				WriteLine(NewFile, " ", StrDateT(1), StrDateT(2), StrDateT(3), StrDateT(4), StrDateT(5), StrDateT(6), StrDateT(7), StrDateT(8), StrDateT(9), StrDateT(10), StrDateT(11), StrDateT(12))
				
				For WCnt1 = 1 To gintHour
					' New blank arrays for each hour clear the previous hour's text, and days past
					' gintDay stay as empty strings.
					StrData1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
					strData2 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
					StrData3 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
					StrData4 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
					For WCnt = 1 To gintDay
						WCntxx = (WCnt - 1) * 8 + WCnt1
						
						' y counts the day and hour cells where intNum(0) is at least 1. For
						' example, 3 filled cells on Monday and 2 on Tuesday give a total of 5.
						If InTeach(WCnt2).DDHH(WCnt, WCnt1).intNum(0) >= 1 Then
							y = y + 1
						End If
						
						
						' An intHOPT(1) value below 29 selects the fstrJ helpers. Any other value
						' selects the fstrS helpers, which also take the teacher index and the
						' constant 4.
						If InTeach2(WCnt2).DDHH(WCnt, WCnt1).intHOPT(1) < 29 Then
							StrData1(WCnt) = fstrJL(InTeach(WCnt2).DDHH(WCnt, WCnt1))
							StrData3(WCnt) = fstrJC(InTeach(WCnt2).DDHH(WCnt, WCnt1))
							StrData4(WCnt) = fstrJR(InTeach(WCnt2).DDHH(WCnt, WCnt1))
							strData2(WCnt) = fstrJJ(InTeach(WCnt2).DDHH(WCnt, WCnt1))
						Else
							StrData1(WCnt) = fstrSL(InTeach(WCnt2).DDHH(WCnt, WCnt1), WCnt2, 4)
							StrData3(WCnt) = fstrSC(InTeach(WCnt2).DDHH(WCnt, WCnt1), WCnt2, 4)
							StrData4(WCnt) = fstrSR(InTeach(WCnt2).DDHH(WCnt, WCnt1), WCnt2, 4)
							strData2(WCnt) = fstrSS(InTeach(WCnt2).DDHH(WCnt, WCnt1), WCnt2, 4)
						End If
						
						'コメント処理  5/21
						If gintCSVKome > 0 Then
							' サンプルフラグありの場合
							' ※　のみセット
							If Teach(WCnt2).iOPT.iNM(WCnt, WCnt1) > 89 Then
								
								StrData1(WCnt) = sPH & "※"
								StrData3(WCnt) = sPH & "※"
								StrData4(WCnt) = sPH & "※"
								strData2(WCnt) = sPH & "※"
								
							End If
						End If
						
						
					Next WCnt
					
					
					'出力ページ用計算
					'絞込み無し
					'   同一行印刷　４行とも１行にまとめる
					'   絞込みあり 項目に関わらず４行を行数分印刷
					
					For WCnt = 1 To 4
						' gintTCflg(k) gives the output row for item k, from 1 to 4. For example,
						' with gintTCflg(1)=2 and gintTCflg(2)=1, the StrData3 row prints first
						' and the StrData1 row second. An item whose value is not 1 to 4 is not
						' printed.
						If gintTCflg(1) = WCnt Then ' 項目設定あり
							If WCnt = 1 Then
								' Write adds the field and a comma but no line end, so the hour
								' label becomes the first field of the row that follows. Only
								' output row 1 carries the label.
								Write(NewFile, gstrHour(WCnt1))
							Else
								Write(NewFile, " ")
							End If
							WriteLine(NewFile, StrData1(1), StrData1(2), StrData1(3), StrData1(4), StrData1(5), StrData1(6), StrData1(7), StrData1(8), StrData1(9), StrData1(10), StrData1(11), StrData1(12))
						End If
						
						If gintTCflg(2) = WCnt Then ' 項目設定あり
							If WCnt = 1 Then
								Write(NewFile, gstrHour(WCnt1))
							Else
								Write(NewFile, " ")
							End If
							WriteLine(NewFile, StrData3(1), StrData3(2), StrData3(3), StrData3(4), StrData3(5), StrData3(6), StrData3(7), StrData3(8), StrData3(9), StrData3(10), StrData3(11), StrData3(12))
						End If
						
						' Items are checked in the order 1, 2, 4, 3, so two items set to the same
						' row number come out in that order.
						If gintTCflg(4) = WCnt Then ' 項目設定あり
							If WCnt = 1 Then
								Write(NewFile, gstrHour(WCnt1))
							Else
								Write(NewFile, " ")
							End If
							WriteLine(NewFile, StrData4(1), StrData4(2), StrData4(3), StrData4(4), StrData4(5), StrData4(6), StrData4(7), StrData4(8), StrData4(9), StrData4(10), StrData4(11), StrData4(12))
						End If
						
						If gintTCflg(3) = WCnt Then ' 項目設定あり
							If WCnt = 1 Then
								Write(NewFile, gstrHour(WCnt1))
							Else
								Write(NewFile, " ")
							End If
							WriteLine(NewFile, strData2(1), strData2(2), strData2(3), strData2(4), strData2(5), strData2(6), strData2(7), strData2(8), strData2(9), strData2(10), strData2(11), strData2(12))
						End If
						
					Next WCnt
					
				Next WCnt1
				
				' y is reset after each teacher, so every total covers one teacher only.
				WriteLine(NewFile, "合計時間", y, " 時間")
				y = 0
				
			Next Cnt
			
		End If
		
		
		FileClose(NewFile)
		
		' The completion message appears only when GBolTextFile is set.
		If GBolTextFile = True Then
			MsgBox(printEnd, vbOKOnly, "終了")
		End If
		
		Exit Sub
L1:
		' The exception is captured before FileClose, so the original error is rethrown after the
		' handle is released.
		Dim exWrite As Exception = Err.GetException()
		FileClose(NewFile)
		Throw exWrite
		
errfileopen:
		' Each branch clears the error and shows a message. Execution then reaches End Sub, so no
		' file is written.
		Select Case Err.Number
			Case 53
				MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 55
				MsgBox("指定されたファイルが使用中か、" & _
					"指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 57
				MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 61
				MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 70
				' Choosing Retry resumes at the statement that failed, which is FileOpen. Choosing
				' Cancel ends the Sub.
				If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
					Err.Clear()
					Resume
				End If
				Err.Clear()
			Case 68, 71
				If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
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
	''' Marks thick separator lines for a page of classes that starts at list position cntCCC.
	''' </summary>
	Sub subHutoCls(ByVal cntCCC As Integer)
		Dim KeikaKya As Integer
		Dim cnt, KeikaNow, KeikaJyou As Integer
		' ReDim starts every flag at 0. Flag index cnt - cntCCC + 1 maps the page's first row to
		' 1, the index SenDraw3 treats as the line above data row 1.
		ReDim gintHutoSen(gintPageClsSu + 1)
		
		For cnt = cntCCC To cntCCC + gintPageClsSu
			
			' The first row on a page has no previous row to compare with, so it is never marked
			' by a change of group.
			If cnt = cntCCC Then
				KeikaJyou = 0
			Else
				KeikaJyou = KeikaKya
			End If
			' 歯抜けバージョン
			If cnt > gintClass Then
				Exit Sub
			End If
			
			
			If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
				
				' Without grouping, a thick line goes before list positions 1, 6, 11 and so on.
				' For a page starting at 6, these are flag indexes 1 and 6.
				If cnt Mod 5 = 1 Then
					gintHutoSen(cnt - cntCCC + 1) = 1
				End If
				
			Else
				' With grouping, a row is marked when strZoku1 (if gintPrintKeiN is 1) or strZoku2
				' (if gintPrintKeiL is 1) differs from the previous row's class.
				KeikaNow = WKintPrnOptClass(cnt).iNum
				
				If gintPrintKeiN = 1 And KeikaJyou <> 0 Then
					If Class_Renamed(KeikaNow).strZoku1 <> Class_Renamed(KeikaJyou).strZoku1 Then
						gintHutoSen(cnt - cntCCC + 1) = 1
					End If
				End If
				
				If gintPrintKeiL = 1 And KeikaJyou <> 0 Then
					If Class_Renamed(KeikaNow).strZoku2 <> Class_Renamed(KeikaJyou).strZoku2 Then
						gintHutoSen(cnt - cntCCC + 1) = 1
					End If
				End If
				
				' KeikaKya carries this row's class index forward as the previous row for the next
				' pass.
				KeikaKya = KeikaNow
				
			End If
			
		Next
	End Sub
	
	''' <summary>
	''' Builds one flag for each WKPrnTable entry, then shifts them so the entry at CountSen lands
	''' at index 1.
	''' </summary>
	Sub SubHutoAll(ByVal CountSen As Integer)
		Dim cnt As Integer
		
		cnt = 0
		' The lambda increments the captured cnt, and ConvertAll visits elements in order, so
		' entry k is flagged when k Mod 5 = 1.
		gintHutoSen = Array.ConvertAll(WKPrnTable, Function(tbl As tprnTBL) As Integer
			Dim flg As Integer = 0
			If cnt Mod 5 = 1 Then
				flg = 1
			End If
			cnt = cnt + 1
			Return flg
		End Function)
		' Array.Copy handles the overlap within one array correctly. Elements past the copied
		' range keep their old flags.
		Array.Copy(gintHutoSen, CountSen, gintHutoSen, 1, gintHutoSen.Length - CountSen)
	End Sub
	
	''' <summary>
	''' Same rule as subHutoCls, applied to rooms, with gintRoom as the limit.
	''' </summary>
	Sub subHutoRom(ByVal cntRRR As Integer)
		Dim KeikaKya As Integer
		Dim cnt, KeikaNow, KeikaJyou As Integer
		ReDim gintHutoSen(gintPageClsSu + 1)
		
		For cnt = cntRRR To cntRRR + gintPageClsSu
			
			If cnt = cntRRR Then
				KeikaJyou = 0
			Else
				KeikaJyou = KeikaKya
			End If
			' 歯抜けバージョン
			If cnt > gintRoom Then
				Exit Sub
			End If
			
			
			If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
				
				If cnt Mod 5 = 1 Then
					gintHutoSen(cnt - cntRRR + 1) = 1
				End If
				
			Else
				KeikaNow = WKintPrnOptRoom(cnt).iNum
				
				If gintPrintKeiN = 1 And KeikaJyou <> 0 Then
					If Room(KeikaNow).strZoku1 <> Room(KeikaJyou).strZoku1 Then
						gintHutoSen(cnt - cntRRR + 1) = 1
					End If
				End If
				
				If gintPrintKeiL = 1 And KeikaJyou <> 0 Then
					If Room(KeikaNow).strZoku2 <> Room(KeikaJyou).strZoku2 Then
						gintHutoSen(cnt - cntRRR + 1) = 1
					End If
				End If
				
				KeikaKya = KeikaNow
				
			End If
			
		Next
	End Sub
	
	''' <summary>
	''' Same rule applied to teachers, using the teacher page size gintPageTeaSu.
	''' </summary>
	Sub subHutoTea(ByVal cntTTT As Integer)
		Dim KeikaKya As Integer
		Dim cnt, KeikaNow, KeikaJyou As Integer
		ReDim gintHutoSen(gintPageTeaSu + 1)
		
		For cnt = cntTTT To cntTTT + gintPageTeaSu
			
			If cnt = cntTTT Then
				KeikaJyou = 0
			Else
				KeikaJyou = KeikaKya
			End If
			' 歯抜けバージョン
			If cnt > gintTeach Then
				Exit Sub
			End If
			
			
			If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
				
				If cnt Mod 5 = 1 Then
					gintHutoSen(cnt - cntTTT + 1) = 1
				End If
				
			Else
				KeikaNow = WKintPrnOptTeach(cnt).iNum
				
				If gintPrintKeiN = 1 And KeikaJyou <> 0 Then
					If Teach(KeikaNow).strZoku1 <> Teach(KeikaJyou).strZoku1 Then
						gintHutoSen(cnt - cntTTT + 1) = 1
					End If
				End If
				
				If gintPrintKeiL = 1 And KeikaJyou <> 0 Then
					If Teach(KeikaNow).strZoku2 <> Teach(KeikaJyou).strZoku2 Then
						gintHutoSen(cnt - cntTTT + 1) = 1
					End If
				End If
				
				KeikaKya = KeikaNow
				
			End If
			
		Next
	End Sub
	
	''' <summary>
	''' Handles a page that lists the selected classes first and then the teachers, with positions
	''' numbered on straight through both lists.
	''' </summary>
	Sub subHutoCT(ByVal cntCT As Integer)
		Dim KeikaKya As Integer
		Dim cnt, KeikaNow, KeikaJyou, KeikaKyaT, KeikaNowT, KeikaJyouT, cntT As Integer
		ReDim gintHutoSen(gintPageClsSu + 1)
		
		For cnt = cntCT To cntCT + gintPageClsSu
			
			' The first teacher position gets a thick line that separates it from the classes.
			If cnt = WKintPrnOptClass(0).iNum + 1 Then
				gintHutoSen(cnt - cntCT + 1) = 1
			End If
			
			If cnt = cntCT Then
				KeikaJyou = 0
			Else
				KeikaJyou = KeikaKya
			End If
			
			' 歯抜けバージョン
			If cnt <= WKintPrnOptClass(0).iNum Then
				If cnt > gintClass Then
					Exit Sub
				End If
				
				If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
					
					If cnt Mod 5 = 1 Then
						gintHutoSen(cnt - cntCT + 1) = 1
					End If
					
				Else
					KeikaNow = WKintPrnOptClass(cnt).iNum
					
					If gintPrintKeiN = 1 And KeikaJyou <> 0 Then
						If Class_Renamed(KeikaNow).strZoku1 <> Class_Renamed(KeikaJyou).strZoku1 Then
							gintHutoSen(cnt - cntCT + 1) = 1
						End If
					End If
					
					If gintPrintKeiL = 1 And KeikaJyou <> 0 Then
						If Class_Renamed(KeikaNow).strZoku2 <> Class_Renamed(KeikaJyou).strZoku2 Then
							gintHutoSen(cnt - cntCT + 1) = 1
						End If
					End If
					
					KeikaKya = KeikaNow
					
				End If
				
			Else
				
				' KeikaKyaT is set only by teacher rows, so the first teacher is never compared
				' with the last class.
				If cnt = cntCT Then
					KeikaJyouT = 0
				Else
					KeikaJyouT = KeikaKyaT
				End If
				
				If cnt > gintTeach + WKintPrnOptClass(0).iNum Then
					Exit Sub
				End If
				
				' Example: with 7 classes selected, position 8 becomes teacher entry 1.
				cntT = cnt - WKintPrnOptClass(0).iNum
				
				If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
					
					' The every-fifth rule uses the combined position cnt, not cntT.
					If cnt Mod 5 = 1 Then
						gintHutoSen(cnt - cntCT + 1) = 1
					End If
					
				Else
					KeikaNowT = WKintPrnOptTeach(cntT).iNum
					
					If gintPrintKeiN = 1 And KeikaJyouT <> 0 Then
						If Teach(KeikaNowT).strZoku1 <> Teach(KeikaJyouT).strZoku1 Then
							gintHutoSen(cnt - cntCT + 1) = 1
						End If
					End If
					
					If gintPrintKeiL = 1 And KeikaJyouT <> 0 Then
						If Teach(KeikaNowT).strZoku2 <> Teach(KeikaJyouT).strZoku2 Then
							gintHutoSen(cnt - cntCT + 1) = 1
						End If
					End If
					
					KeikaKyaT = KeikaNowT
					
				End If
				
			End If
			
		Next
	End Sub
	
	''' <summary>
	''' Same rule applied to lessons, with gintLesson as the limit.
	''' </summary>
	Sub subHutoLsn(ByVal cntLLL As Integer)
		Dim KeikaKya As Integer
		Dim cnt, KeikaNow, KeikaJyou As Integer
		ReDim gintHutoSen(gintPageClsSu + 1)
		
		For cnt = cntLLL To cntLLL + gintPageClsSu
			
			If cnt = cntLLL Then
				KeikaJyou = 0
			Else
				KeikaJyou = KeikaKya
			End If
			' 歯抜けバージョン
			If cnt > gintLesson Then
				Exit Sub
			End If
			
			
			If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
				
				If cnt Mod 5 = 1 Then
					gintHutoSen(cnt - cntLLL + 1) = 1
				End If
				
			Else
				KeikaNow = WKintPrnOptLesson(cnt).iNum
				
				If gintPrintKeiN = 1 And KeikaJyou <> 0 Then
					If Lesson(KeikaNow).strZoku1 <> Lesson(KeikaJyou).strZoku1 Then
						gintHutoSen(cnt - cntLLL + 1) = 1
					End If
				End If
				
				If gintPrintKeiL = 1 And KeikaJyou <> 0 Then
					If Lesson(KeikaNow).strZoku2 <> Lesson(KeikaJyou).strZoku2 Then
						gintHutoSen(cnt - cntLLL + 1) = 1
					End If
				End If
				
				KeikaKya = KeikaNow
				
			End If
			
		Next
	End Sub
	
	''' <summary>
	''' Draws an evenly ruled grid of X+1 columns by Y+1 rows. The arguments are late-bound Objects.
	''' </summary>
	Sub senDraw2(ByRef PPEV As PrintPageEventArgs, ByRef startX As Object, ByRef startY As Object, ByRef X As Object, ByRef Y As Object, ByRef difX As Object, ByRef difY As Object)
		Dim g As Graphics = PPEV.Graphics
		
		' The pen grows with font size. A 30-point font gives Int(1.5 + 0.5) = 2, so the width is
		' 3 plus AddWidth.
		PPen.Width = 1 + Int(PFont.Size / 20 + 0.5) + AddWidth
		
		Dim cnt As Integer
		For cnt = 0 To X + 1
			g.DrawLine(PPen, startX + difX * cnt, startY, startX + difX * cnt, startY + (Y + 1) * difY)
		Next
		For cnt = 0 To Y + 1
			g.DrawLine(PPen, startX, startY + difY * cnt, startX + difX * (X + 1), startY + difY * cnt)
		Next
		
	End Sub
	
	'UPGRADE_NOTE: hour は hour_Renamed にアップグレードされました。詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	'UPGRADE_NOTE: day は day_Renamed にアップグレードされました。詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	Sub SenDraw3(ByRef PPEV As PrintPageEventArgs, ByRef startX As Object, ByRef startY As Object, ByRef hour_Renamed As Object, ByRef difX As Object, ByRef difY As Object, ByRef day_Renamed As Object, ByRef tea As Object)
		' Draws hour*day+1 columns (a label column plus one per slot) and tea+1 rows, with thick
		' or thin lines.
		Dim g As Graphics = PPEV.Graphics
		
		Dim cnt As Integer
		For cnt = 0 To hour_Renamed * day_Renamed + 1
			If cnt Mod gintHour = 1 OrElse cnt = 0 Then
				PPen.Width = GSngThickL
				g.DrawLine(PPen, startX + difX * cnt, startY, startX + difX * cnt, startY + (tea + 1) * difY)
			Else
				PPen.Width = GSngThinL
				g.DrawLine(PPen, startX + difX * cnt, startY, startX + difX * cnt, startY + (tea + 1) * difY)
			End If
		Next
		
		For cnt = 0 To tea + 1
			' The top line, the line under the header, the bottom line, and every line flagged in
			' gintHutoSen are thick.
			If gintHutoSen(cnt) = 1 OrElse cnt = 0 OrElse cnt = 1 OrElse cnt = tea + 1 Then
				PPen.Width = GSngThickL
				g.DrawLine(PPen, startX, startY + difY * cnt, startX + difX * (hour_Renamed * day_Renamed + 1), startY + difY * cnt)
			Else
				PPen.Width = GSngThinL
				g.DrawLine(PPen, startX, startY + difY * cnt, startX + difX * (hour_Renamed * day_Renamed + 1), startY + difY * cnt)
			End If
		Next
		
		If gintCMTFlg = 1 AndAlso gintKobetu = 1 Then
			' The comment text is placed half of gintzahyoY below the grid's bottom edge.
			g.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + (tea + 1) * difY + (gintzahyoY / 2))
		End If
		
		' PPen is shared, so the width goes back to thin and later drawing does not inherit a
		' thick line.
		PPen.Width = GSngThinL
	End Sub
	
End Module
