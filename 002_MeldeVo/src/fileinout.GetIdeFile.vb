' Loads a schedule data file into the program's shared global tables. funGetIdeFile reads the
' whole file as Shift_JIS text, strips every double quote, and splits it on CRLF into lines. It
' then walks those lines in a fixed order using one running index: header, options, the CLASS,
' ROOM, LESSON, TEACH, SJYUGYO and JUGYO master records, and then the per-day, per-hour cell grids
' for classes, rooms, lessons and teachers. The module flag g_isInFunction keeps calls from
' overlapping and is cleared on every exit path. Because each section's counts size later sections
' and bound their range checks, the sections must be read in exactly this order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module fileinout
	''' <summary>
	''' Re-entry guard for funGetIdeFile. It is set once the file read starts and cleared before
	''' every exit and before every Resume that retries the read.
	''' </summary>
	Private g_isInFunction As Boolean

	''' <summary>
	''' Returns 0 on success, 1 when the call is refused as re-entrant, 55 for most file access
	''' failures, and the VB error number when parsing fails (for example 1098 or 1099 for header
	''' mismatches, 9 for a missing line or field).
	''' </summary>
	Function funGetIdeFile(ByRef FileName As String) As Integer
		Dim strFileBuf As String = ""
		Dim strLines() As String
		Dim strBUF As String
        ' Later holds field 5 of each selection entry, which is converted to a Char array under
        ' Option Strict Off, so the size given here is not relied on.
        Dim ignoretext() As Char = New Char(48) {}

		Dim intLineCount As Integer
		funGetIdeFile = 1 'ファイルをエラーなしで読み込んで正常終了したときに 0 に書き換えられます
		Dim FileReader As System.IO.StreamReader
10000:
		' At this point the return value is still 1, so a refused nested call reports 1.
		If g_isInFunction Then Exit Function 'この関数が再入した場合は直ちに抜ける

		g_isInFunction = True

		funGetIdeFile = 0

		On Error GoTo funGetIdeFile_ERR
		' detectEncodingFromByteOrderMarks is False, so the file is always decoded as Shift_JIS
		' whatever its first bytes are.
		FileReader = New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
		strFileBuf = FileReader.ReadToEnd
		FileReader.Close()
		FileReader.Dispose()

		'必要な文字列削除
		'ダブルクォーテーションマーク削除
		strFileBuf = Replace(strFileBuf, VB.Chr(34), "")
        ' Only CRLF separates lines. A file with bare LF endings becomes a single element, and the
        ' first access to strLines(1) then raises error 9.
        strLines = strFileBuf.Split(New String() {vbCrLf}, System.StringSplitOptions.None)
        GC.Collect()

		' Skips over the file-access handler. Parsing errors are routed to a different handler
		' below.
		GoTo funGetIdeFile_GET
' Handles only failures while opening or reading the file. Every branch either retries the read
' through Resume 10000 or falls through to return, and none of them touches the tables.
funGetIdeFile_ERR:
		'エラー処理
		g_isInFunction = False
		If FileReader IsNot Nothing Then FileReader.Dispose()
		' Select Case True takes the first matching case. FileNotFoundException and
		' DirectoryNotFoundException both derive from IOException, so they must stay above the
		' generic IOException case or they would be caught there.
		Select Case True
			Case _
				 TypeOf Err.GetException() Is System.IO.FileNotFoundException

				'ファイルが存在しないエラー(53)
				gstrDESTPATH = gstrDataFileName
				MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
				funGetIdeFile = 55

			Case TypeOf Err.GetException() Is System.IO.DirectoryNotFoundException

				'フォルダが見つからない可能性
				If MsgBox("フォルダが見つかりません。" & Chr(13) & Chr(10) & "再試行しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "ファイルアクセスエラー") = MsgBoxResult.Yes Then
					' The guard is cleared before resuming because label 10000 sits above the
					' re-entry check, which would otherwise end the retry at once.
					g_isInFunction = False
					Err.Clear()
					Resume 10000
				Else
					gstrDESTPATH = gstrDataFileName
					MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
					Err.Clear()
					funGetIdeFile = 55
				End If

			Case TypeOf Err.GetException() Is System.IO.IOException
				' Shows the exception's own message. Choosing No leaves the function returning 55.
				If MsgBox(Err.GetException().Message.ToString() & Chr(13) & Chr(10) & "再試行しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "ファイルアクセスエラー") = MsgBoxResult.Yes Then
					g_isInFunction = False
					Err.Clear()
					Resume 10000
				End If
				funGetIdeFile = 55
			Case TypeOf Err.GetException() Is System.UnauthorizedAccessException
				gstrDESTPATH = gstrDataFileName
				MsgBox("ファイルにアクセスできません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
				funGetIdeFile = 55
			Case Else
				' Any remaining failure is classified by its VB runtime error number. The 68/71
				' and 70 branches offer a retry, and the others only report the error.
				Select Case Err.Number
					Case 61
						'ディスクの空き容量が不足している/データが壊れて途中で終わっている可能性
						gstrDESTPATH = gstrDataFileName
						MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
						Err.Clear()
					Case 62
						'ファイルデータが壊れて途中で終わっている
						gstrDESTPATH = gstrDataFileName
						MsgBox("時間割データが壊れています。正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
						Err.Clear()
					Case 68, 71
						gstrDESTPATH = gstrDataFileName
						If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
							funGetIdeFile = 0
							Err.Clear()
							g_isInFunction = False
							Resume 10000
						Else
							Err.Clear()
						End If
					Case 70
						gstrDESTPATH = gstrDataFileName
						If MsgBox("ディスクが準備されていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
							funGetIdeFile = 0
							Err.Clear()
							g_isInFunction = False
							Resume 10000
						Else
							Err.Clear()
						End If
					Case Else
						'その他の場合
						MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
						gstrDESTPATH = gstrDataFileName
						Err.Clear()
				End Select
		End Select
		g_isInFunction = False
		Exit Function
funGetIdeFile_GET:
		' From here on, any error, including the deliberate Err.Raise calls, goes to the data
		' handler, whose return value is the error number.
		On Error GoTo funGetIdeFile_ERR_DATA

		' Reached only after the whole file is already in memory, so a failed open or read never
		' gets this far.
		Call subInitTBL()

		Dim strHead() As String = Split(strLines(0), ",")
		If Not strHead(0) = 2000 Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1098)
		End If
		' Fields 3 and 4 of the version header are kept as the saved date and time.
		gSavedDate = strHead(3)
		gSavedTime = strHead(4)

		strHead = Split(strLines(1), ",")
		If strHead(0) <> "HEAD:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If
		strHead = Split(strLines(2), ",")

		gstrGName = strHead(6)
		For i As Integer = 0 To 5
			gintGakko(i + 1) = strHead(i)
		Next
		strHead = Split(strLines(3), ",")
		gstrJName = strHead(0)
		gintHiruyasumi = strHead(1)
		strHead = Split(strLines(4), ",")
		gintDay = strHead(0)
		' Copies fields 1–14 of the day line into gstrDay(1..14). Index 0 of the target is left as
		' it was.
		Array.Copy(strHead, 1, gstrDay, 1, 14) '行数追加に伴い要素数を減らしました
		strHead = Split(strLines(5), ",")
		gintHour = strHead(0)
		' Same layout as the day line: the count is in field 0, then 16 labels go into
		' gstrHour(1..16).
		Array.Copy(strHead, 1, gstrHour, 1, 16) '行数追加に伴い要素数を減らしました

		gintKihon = fstriNMExpand(strLines(6))

		strHead = Split(strLines(7), ",")
		strBUF = strHead(0)
		If strBUF <> "OPTION:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If
		strHead = Split(strLines(8), ",")
		gintOPTKamMAX = strHead(0)
		For i As Integer = 0 To gintOPTKamMAX
			intLineCount = i + 9
			Dim strKamCols() As String = strLines(intLineCount).Split(","c)
			For P As Integer = 0 To 3
				gintOPTKam(P, i) = strKamCols(P)
			Next
		Next
		intLineCount += 1
		Dim strOptCols() As String = strLines(intLineCount).Split(","c)
		gintSIKO = strOptCols(0)
		gintABC = strOptCols(1)
		gintONAJI = strOptCols(2)
		gintOPTMAX = strOptCols(3)
		gintOPTREN = strOptCols(4)
		gintOPTGOZEN = strOptCols(5)
		gintOPTYOKO = strOptCols(6)
		intLineCount += 1
		Dim strOpt2Cols() As String = strLines(intLineCount).Split(","c)
		' The second option line holds intOBI, gintOPTRENBRK, gintTeachMASK, the packed mask
		' (field 3) and two packed flag strings (fields 4 and 5).
		Dim intOBI As Integer = strOpt2Cols(0)
		gintOPTRENBRK = strOpt2Cols(1)
		gintTeachMASK = strOpt2Cols(2)
		Dim Col1 As String = strOpt2Cols(4)
		Dim Col2 As String = strOpt2Cols(5) '自動生成のときにJデータの色データから色分けを行うフラグ
		' Any stored value above 1 carries an offset of 100. For example, 101 becomes 1.
		If gintOPTYOKO > 1 Then
			gintOPTYOKO = gintOPTYOKO - 100
		End If
		gintMASK = fstriNMExpand(strOpt2Cols(3))
		' The value is left-padded to four digits, then the first two digits are taken. For
		' example, "123" becomes "0123", which gives "01", so gintAutoNUM = 1.
		gintAutoNUM = CShort(Val(VB.Left(VB.Right("0000" & Col1, 4), 2)))
		' Only the first of the four padded digits is used. For example, "1000" gives 1, while "5"
		' becomes "0005" and gives 0.
		If Col2 <> "dummy" Then
			gintJColorFlg = CShort(Val(VB.Left(VB.Right("0000" & Col2, 4), 1)))
		Else
			gintJColorFlg = 0
		End If
        ' Zero keeps the previous gintOBIFLG magnitude but forces it non-positive. For example, 3
        ' becomes -3, and -3 stays -3.
        If intOBI = 0 Then
            gintOBIFLG = Math.Abs(gintOBIFLG) * -1
        Else
            gintOBIFLG = intOBI
        End If
		intLineCount += 1
		Dim strClassHead() As String = strLines(intLineCount).Split(","c)
		strBUF = strClassHead(0)
		' The count is read before the label is checked, so a line without a second field fails
		' with error 9 rather than 1099.
		gintClass = strClassHead(1)
		If strBUF <> "CLASS:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
            'この行を通過するまでは、ファイルタイプのチェックのしようがないので
            'ほかのエラー方法を使用していたが、これでも通過する
			Err.Raise(1099)
		End If

		' The count is an inclusive upper bound. Records 0..gintClass are read, three lines each,
		' into an array sized one larger.
		ReDim Preserve Class_Renamed(gintClass + 1)
		FixClass(Class_Renamed)
		For i As Integer = 0 To gintClass
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			Class_Renamed(i).intNum = strLine1(0)
			Class_Renamed(i).strName = strLine1(1)
			Class_Renamed(i).strName1 = strLine1(2)
			Class_Renamed(i).strName2 = strLine1(3)
			Class_Renamed(i).strsCHOOL = strLine1(4)
			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			Class_Renamed(i).intRoom = strLine2(0)
			Class_Renamed(i).intLEN = strLine2(1)
			Class_Renamed(i).strZoku1 = strLine2(2)
			Class_Renamed(i).strZoku2 = strLine2(3)
			Class_Renamed(i).strZoku3 = strLine2(4)
			intLineCount += 1
			Dim strLine3() As String = strLines(intLineCount).Split(","c)
			Class_Renamed(i).iLock = strLine3(0)
			Class_Renamed(i).strZoku4 = ""
			' The packed option string is expanded first, because the color conversion and the
			' mask test below both read from iOPT.
			Class_Renamed(i).iOPT = fstriNMExpand(strLine3(1))
            colorSet.ilColorJunCONV(Class_Renamed(i).iOPT, Class_Renamed(i).lngColor, Class_Renamed(i).intPRTJun)
			' Option cell (0,7) equal to 2 turns on optMASK. Any other value turns it off.
			If Class_Renamed(i).iOPT.iNM(0, 7) = 2 Then
				Class_Renamed(i).optMASK = 1
			Else
				Class_Renamed(i).optMASK = 0
			End If
		Next 
		' Record 0's color decides the section-wide color flag. Its names are then blanked, so
		' record 0 never shows a name.
		If Class_Renamed(0).lngColor > 0 Then
			gintCColorFlg = 1
		Else
			gintCColorFlg = 0
		End If
		Class_Renamed(0).strName = ""
		Class_Renamed(0).strName1 = ""
		Class_Renamed(0).strName2 = ""

		intLineCount += 1
		Dim strRoomHead() As String = strLines(intLineCount).Split(","c)
		gintRoom = strRoomHead(1)
		If strRoomHead(0) <> "ROOM:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If

		' Rooms use the same three-line record layout as classes.
		ReDim Preserve Room(gintRoom + 1)
		FixClass(Room)
		For i As Integer = 0 To gintRoom
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			Room(i).intNum = strLine1(0)
			Room(i).strName = strLine1(1)
			Room(i).strName1 = strLine1(2)
			Room(i).strName2 = strLine1(3)
			Room(i).strsCHOOL = strLine1(4)
			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			Room(i).intRoom = strLine2(0)
			Room(i).intLEN = strLine2(1)
			Room(i).strZoku1 = strLine2(2)
			Room(i).strZoku2 = strLine2(3)
			Room(i).strZoku3 = strLine2(4)
			intLineCount += 1
			Dim strLine3() As String = strLines(intLineCount).Split(","c)
			Room(i).iLock = strLine3(0)
			Room(i).strZoku4 = ""
			Room(i).iOPT = fstriNMExpand(strLine3(1))
            colorSet.ilColorJunCONV(Room(i).iOPT, Room(i).lngColor, Room(i).intPRTJun)
		Next 
		If Room(0).lngColor > 0 Then
			gintRColorFlg = 1
		Else
			gintRColorFlg = 0
		End If
		Room(0).strName = ""
		Room(0).strName1 = ""
		Room(0).strName2 = ""

		intLineCount += 1
		Dim strLessonHead() As String = strLines(intLineCount).Split(","c)
		gintLesson = strLessonHead(1)
		If strLessonHead(0) <> "LESSON:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If

		' Unlike the other sections, this resize drops the old contents. FixLesson then runs on
		' the fresh array.
		ReDim Lesson(gintLesson + 1)
		FixLesson(Lesson)
		For i As Integer = 0 To gintLesson
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			Lesson(i).intNum = strLine1(0)
			Lesson(i).strName = strLine1(1)
			Lesson(i).strName1 = strLine1(2)
			Lesson(i).strName2 = strLine1(3)
			Lesson(i).strsCHOOL = strLine1(4)
			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			Lesson(i).intRoom = strLine2(0)
			Lesson(i).intLEN = strLine2(1)
			Lesson(i).strZoku1 = strLine2(2)
			Lesson(i).strZoku2 = strLine2(3)
			Lesson(i).strZoku3 = strLine2(4)
			intLineCount += 1
			Dim strLine3() As String = strLines(intLineCount).Split(","c)
			Lesson(i).iLock = strLine3(0)
			' A room reference above the room count loaded just above is reset to 0. This depends
			' on ROOM being read before LESSON.
			If Lesson(i).intRoom > gintRoom Then Lesson(i).intRoom = 0
			Lesson(i).iOPT = fstriNMExpand(strLine3(1))
            colorSet.ilColorJunCONV(Lesson(i).iOPT, Lesson(i).lngColor, Lesson(i).intPRTJun)
            Lesson(i).intNOCount = Lesson(i).iOPT.iNM(0, 8)
			'lesson情報使用数の設定 Lesson数によって選択
			Lesson(i).int2PerDay = Lesson(i).iOPT.iNM(0, 7) - 1
			If Lesson(i).int2PerDay < 0 Or Lesson(i).int2PerDay > 1 Then Lesson(i).int2PerDay = 0
			Lesson(i).int2DayRun = Lesson(i).iOPT.iNM(0, 6) - 1
			If Lesson(i).int2DayRun < 0 Or Lesson(i).int2DayRun > 1 Then Lesson(i).int2DayRun = 0
			'lesson時数オーバーなら色分け表示する信号
			If Lesson(i).iOPT.iNM(0, 5) = 2 Then Lesson(i).optMASK = 1 Else Lesson(i).optMASK = 0
			'講座数制限(当日1/2講座の場合1) chgDT 2003/09/17
			Lesson(i).int2NoAFTN = Lesson(i).iOPT.iNM(0, 4) - 1
			If Lesson(i).int2NoAFTN < 0 Or Lesson(i).int2NoAFTN > 1 Then Lesson(i).int2NoAFTN = 0
		Next
		If Lesson(0).lngColor > 0 Then
			gintLColorFlg = 1
		Else
			gintLColorFlg = 0
		End If
		Lesson(0).strName = ""
		Lesson(0).strName1 = ""
		Lesson(0).strName2 = ""

		intLineCount += 1
		Dim strTeachHead() As String = strLines(intLineCount).Split(","c)
		gintTeach = strTeachHead(1)
		If strTeachHead(0) <> "TEACH:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If

		ReDim Preserve Teach(gintTeach + 1)
		FixTeach(Teach)
		For i As Integer = 0 To gintTeach
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			Teach(i).intNum = strLine1(0)
			Teach(i).strName = strLine1(1)
			Teach(i).strName1 = strLine1(2)
			Teach(i).strName2 = strLine1(3)
			Teach(i).strsCHOOL = strLine1(4)
			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			Teach(i).intRoom = strLine2(0)
			Teach(i).intLEN = strLine2(1)
			Teach(i).strZoku1 = strLine2(2)
			Teach(i).strZoku2 = strLine2(3)
			Teach(i).strZoku3 = strLine2(4)
			Teach(i).strZoku4 = strLine2(5)
			Teach(i).strZoku5 = strLine2(6)
			' Field 7 is packed by character position. Character 1 is opt1JKN, character 2 is
			' optONAJ ("-" means 0), characters 3–4 are optNJKN, and the rest is strZoku6. For
			' example, "1-05AB" gives 1, 0, 5 and "AB".
			strBUF = strLine2(7)
			Teach(i).opt1JKN = 0
			Teach(i).strZoku6 = ""
			If strBUF <> "" Then
				Teach(i).opt1JKN = Val(VB.Left(strBUF, 1))
				' Strings shorter than 4 characters set only opt1JKN. optONAJ and optNJKN keep
				' whatever FixTeach left in them.
				If Len(strBUF) >= 4 Then 'OPT11の工夫
					If Mid(strBUF, 2, 1) <> "-" Then Teach(i).optONAJ = Mid(strBUF, 2, 1) Else Teach(i).optONAJ = 0
				End If
				If Len(strBUF) >= 4 Then 'OPT11の工夫
					Teach(i).optNJKN = Mid(strBUF, 3, 2)
				End If
				If Len(strBUF) > 4 Then '教科まで含めた禁則文字の退避 4/4拡張
					Teach(i).strZoku6 = Mid(strBUF, 5)
				End If
			End If
			intLineCount += 1
            Dim strLine3() As String = strLines(intLineCount).Split(","c)
			Teach(i).optRENZOK = strLine3(0)
			Teach(i).optMAX = strLine3(1)
			Teach(i).optMASK = strLine3(2)
			Teach(i).iLock = strLine3(3)
			Teach(i).iOPT = fstriNMExpand(strLine3(4))
			' A length of 0 is raised to 1, so later code can count on a positive intLEN.
			If Teach(i).intLEN = 0 Then Teach(i).intLEN = 1

			'教師のクラス連動対応
			If Teach(i).intRoom > gintClass Or Teach(i).intRoom <= 0 Then
				Teach(i).intRoom = 0
				'クラスがないのに、保護者名が入っている状況をフォロー。
				Teach(i).strZoku3 = ""
			End If

            colorSet.ilColorJunCONV(Teach(i).iOPT, Teach(i).lngColor, Teach(i).intPRTJun)
		Next 
		If Teach(0).lngColor > 0 Then
			gintTColorFlg = 1
		Else
			gintTColorFlg = 0
		End If
		Teach(0).strName = ""
		Teach(0).strName1 = ""
		Teach(0).strName2 = ""

		'20090311追加
		intLineCount += 1
        Dim strSJyugyoHead() As String = strLines(intLineCount).Split(","c)
		' Selection records carry a variable number of CRLT entries and JYU entries, so the line
		' position advances by counts read from the file itself.
		gintSJyugyo = strSJyugyoHead(1)
		If strSJyugyoHead(0) <> "SJYUGYO:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If

		ReDim Preserve Sentaku(gintSJyugyo + 1)
		InitTbGOUDO(Sentaku)
		For i As Integer = 0 To gintSJyugyo
			' Set when an entry in this record has its class or lesson reference reset. It then
			' zeroes the day/hour of every JYU entry of the same record.
			Dim C協調が行われたか As Integer = 0
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			Sentaku(i).intNum = strLine1(0)
			Sentaku(i).strName = strLine1(1)
			Sentaku(i).strName1 = strLine1(2)
			Sentaku(i).strName2 = strLine1(3)
			'修正No.212-4の改造 授業数=0問題の解決に向けた改造 20140331
			'名称1,2が空白のとき、名称で代用するパッチ
			If Trim(Sentaku(i).strName1) = "" Then Sentaku(i).strName1 = Sentaku(i).strName
			If Trim(Sentaku(i).strName2) = "" Then Sentaku(i).strName2 = Sentaku(i).strName

			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			Sentaku(i).iLock = strLine2(0)
			Sentaku(i).iOPT = fstriNMExpand(strLine2(1))
			intLineCount += 1
			' The whole line is the inclusive upper bound of CRLT entries, each on its own line.
			' For example, 2 means three lines.
			Sentaku(i).intCRLTMAX = strLines(intLineCount)
			Dim j As Integer
			For j = 0 To Sentaku(i).intCRLTMAX
				' JName(0) is reset on every pass, so entry 0 never keeps a name from the file. It
				' gets one only from the fallback below.
				Sentaku(i).JName(0) = ""
                ignoretext = "                 ".ToCharArray()
				intLineCount += 1
                Dim strCRLT() As String = strLines(intLineCount).Split(","c)
				Sentaku(i).CRLT(j).intC = strCRLT(0)
				Sentaku(i).CRLT(j).intL = strCRLT(1)
				Sentaku(i).CRLT(j).intR = strCRLT(2)
				Sentaku(i).CRLT(j).intT = strCRLT(3)
                ' Padding to 33 characters and replacing NULs guarantees at least 33 characters. A
                ' longer field is cut to 33 by the ReDim Preserve below.
                Sentaku(i).CRLT(j).jFlg = strCRLT(4).PadRight(33).Replace(vbNullChar, " ").ToCharArray
                If Sentaku(i).CRLT(j).jFlg Is Nothing Then
                    ReDim Sentaku(i).CRLT(j).jFlg(32)
                Else
                    If Sentaku(i).CRLT(j).jFlg.Length <> 33 Then
                        ReDim Preserve Sentaku(i).CRLT(j).jFlg(32)
                    End If
                End If
				ignoretext = strCRLT(5)
				' Entry 0 is exempt from range checks and naming. Only entries 1..intCRLTMAX are
				' validated.
				If j > 0 Then
					If Sentaku(i).CRLT(j).intC > gintClass Or Sentaku(i).CRLT(j).intC <= 0 Then
						Sentaku(i).CRLT(j).intC = 0
						C協調が行われたか = 1
					End If
					' Out-of-range room and teacher references are zeroed too, but they do not set
					' the flag.
					If Sentaku(i).CRLT(j).intR > gintRoom Or Sentaku(i).CRLT(j).intR <= 0 Then
						Sentaku(i).CRLT(j).intR = 0
					End If
					If Sentaku(i).CRLT(j).intL > gintLesson Or Sentaku(i).CRLT(j).intL <= 0 Then
						Sentaku(i).CRLT(j).intL = 0
						C協調が行われたか = 1
					End If
					If Sentaku(i).CRLT(j).intT > gintTeach Or Sentaku(i).CRLT(j).intT <= 0 Then
						Sentaku(i).CRLT(j).intT = 0
					End If
					'名前がないと見つからない不具合を修正
					If Len(Trim(New String(ignoretext))) > 16 Then
						'教科名が入っている時
                        Sentaku(i).JName(j) = fstrCRcut(Trim(Mid$(New String(ignoretext), 1, 16)), 0)
                        Sentaku(i).JName1(j) = fstrCRcut(Trim(Mid$(New String(ignoretext), 17, 16)), 0)
						'修正No.212-4の改造 授業数=0問題の解決に向けた改造 20140331
						'名称1,2が空白のとき、名称で代用するパッチ
						If Trim(Sentaku(i).JName1(j)) = "" Then Sentaku(i).JName1(j) = Sentaku(i).JName(j)
                        Sentaku(i).JName2(j) = fstrCRcut(Trim(Mid$(New String(ignoretext), 33)), 0)
						If Trim(Sentaku(i).JName2(j)) = "" Then Sentaku(i).JName2(j) = Sentaku(i).JName(j)
					Else
                        Sentaku(i).JName(j) = fstrCRcut(Trim(New String(ignoretext)), 0)
                        Sentaku(i).JName1(j) = fstrCRcut(Trim(New String(ignoretext)), 0)
                        Sentaku(i).JName2(j) = fstrCRcut(Trim(New String(ignoretext)), 0)
					End If
				End If
			Next 
			'意味不明のおまじないは多分要らないと思う。名前にはあるはずなので 20140316
			If Trim(Sentaku(i).JName(0)) = "" Then
				If Right("  " & Trim(Sentaku(i).strName), 2) = "会議" Or Right("  " & Trim(Sentaku(i).strName), 2) = "科会" Or _
				 Right("  " & Trim(Sentaku(i).strName), 2) = "年会" Or Right("  " & Trim(Sentaku(i).strName), 2) = "部会" Or _
				 Right("  　" & Trim(Sentaku(i).strName), 3) = "委員会" Then
					Sentaku(i).JName(0) = "会議"
					Sentaku(i).JName1(0) = "会議"
					Sentaku(i).JName2(0) = "会議"
				ElseIf Right("  " & Trim(Sentaku(i).strName), 2) = "実習" Then
					Sentaku(i).JName(0) = "実習"
					Sentaku(i).JName1(0) = "実習"
					Sentaku(i).JName2(0) = "実習"
				ElseIf Left(Trim(Sentaku(i).strName) & "  ", 2) = "総合" Then
					Sentaku(i).JName(0) = "総合"
					Sentaku(i).JName1(0) = "総合"
					Sentaku(i).JName2(0) = "総合"
				Else
					Sentaku(i).JName(0) = "同時展開"
					Sentaku(i).JName1(0) = "同時展開"
					Sentaku(i).JName2(0) = "同時展開"
				End If
			End If
			intLineCount += 1
			' The whole line is the JYU count. Entries are stored at 1..numMAX, one line each.
			Sentaku(i).JYU.numMAX = strLines(intLineCount)
			For j = 1 To Sentaku(i).JYU.numMAX
				intLineCount += 1
                Dim strJyu() As String = strLines(intLineCount).Split(","c)
				Sentaku(i).JYU.intDnum(j) = strJyu(0)
				Sentaku(i).JYU.intHnum(j) = strJyu(1)
				Sentaku(i).JYU.intHOPT(j) = strJyu(2)
				Sentaku(i).JYU.intJnum(j) = strJyu(3)
				Sentaku(i).JYU.intKnum(j) = strJyu(4)
				If C協調が行われたか > 0 Then
					Sentaku(i).JYU.intDnum(j) = 0
					Sentaku(i).JYU.intHnum(j) = 0
				End If

				' A start index beyond the entry's own position is pulled back to j and intJnum is
				' shifted by the same amount. For example, j=2 with intJnum=5 and intKnum=4
				' becomes intJnum=3, intKnum=2.
				If Sentaku(i).JYU.intKnum(j) > j Then
					Sentaku(i).JYU.intJnum(j) = j + Sentaku(i).JYU.intJnum(j) - Sentaku(i).JYU.intKnum(j)
					Sentaku(i).JYU.intKnum(j) = j
					' If the shift leaves nothing valid, both fields fall back to j. For example,
					' j=1 with intJnum=2 and intKnum=3 gives 0, so both become 1.
					If Sentaku(i).JYU.intJnum(j) <= 0 Or Sentaku(i).JYU.intKnum(j) <= 0 Then
						Sentaku(i).JYU.intJnum(j) = j
						Sentaku(i).JYU.intKnum(j) = j
					End If
				End If
			Next
            colorSet.ilColorJunCONV(Sentaku(i).iOPT, Sentaku(i).lngColor, Sentaku(i).intPRTJun)
		Next
		If Sentaku(0).lngColor > 0 Then
			gintSColorFlg = 1
		Else
			gintSColorFlg = 0
		End If
		Sentaku(0).strName = ""
		Sentaku(0).strName1 = ""
		Sentaku(0).strName2 = ""

		intLineCount += 1
		Dim strJugyoHead() As String = strLines(intLineCount).Split(","c)
		gintJyugyo = strJugyoHead(1)
		If strJugyoHead(0) <> "JUGYO:" Then
			'ヘッダーのフォーマットチェックに相当する箇所です
			Err.Raise(1099)
		End If

		ReDim Preserve JUGYO(gintJyugyo + 1)
		InitTbJYUGYO(JUGYO)
		' Each JUGYO record has exactly one CRLT line, validated like the selection entries,
		' followed by its own JYU list.
		For i As Integer = 0 To gintJyugyo
			Dim C協調が行われたか As Integer = 0
			intLineCount += 1
            Dim strLine1() As String = strLines(intLineCount).Split(","c)
			JUGYO(i).intNum = strLine1(0)
			JUGYO(i).strName = strLine1(1)
			JUGYO(i).strName1 = strLine1(2)
			JUGYO(i).strName2 = strLine1(3)
			intLineCount += 1
			Dim strLine2() As String = strLines(intLineCount).Split(","c)
			JUGYO(i).iLock = strLine2(0)
			JUGYO(i).iOPT = fstriNMExpand(strLine2(1))
			intLineCount += 1
            Dim strCRLT() As String = strLines(intLineCount).Split(","c)
			JUGYO(i).CRLT.intC = strCRLT(0)
			JUGYO(i).CRLT.intL = strCRLT(1)
			JUGYO(i).CRLT.intR = strCRLT(2)
			JUGYO(i).CRLT.intT = strCRLT(3)
            JUGYO(i).CRLT.jFlg = strCRLT(4).PadRight(33).Replace(vbNullChar, " ").ToCharArray
			If JUGYO(i).CRLT.jFlg.Length <> 33 Then
				ReDim Preserve JUGYO(i).CRLT.jFlg(32)
			End If
			JUGYO(i).strName = fstrCRcut(JUGYO(i).strName, 0)
            JUGYO(i).strName1 = fstrCRcut(JUGYO(i).strName1, 0)
            JUGYO(i).strName2 = fstrCRcut(JUGYO(i).strName2, 0)
			If JUGYO(i).CRLT.intC > gintClass Or JUGYO(i).CRLT.intC <= 0 Then
				JUGYO(i).CRLT.intC = 0
				C協調が行われたか = 1
			End If
			If JUGYO(i).CRLT.intR > gintRoom Or JUGYO(i).CRLT.intR <= 0 Then
				JUGYO(i).CRLT.intR = 0
			End If
			If JUGYO(i).CRLT.intL > gintLesson Or JUGYO(i).CRLT.intL <= 0 Then
				JUGYO(i).CRLT.intL = 0
				C協調が行われたか = 1
			End If
			If JUGYO(i).CRLT.intT > gintTeach Or JUGYO(i).CRLT.intT <= 0 Then
				JUGYO(i).CRLT.intT = 0
			End If
			intLineCount += 1
			JUGYO(i).JYU.numMAX = strLines(intLineCount)
			For j As Integer = 1 To JUGYO(i).JYU.numMAX
				intLineCount += 1
                Dim strJyu() As String = strLines(intLineCount).Split(","c)
				JUGYO(i).JYU.intDnum(j) = strJyu(0)
				JUGYO(i).JYU.intHnum(j) = strJyu(1)
				JUGYO(i).JYU.intHOPT(j) = strJyu(2)
				JUGYO(i).JYU.intJnum(j) = strJyu(3)
				JUGYO(i).JYU.intKnum(j) = strJyu(4)
				' Negative day or hour values are clamped to 0 here, a step the selection records
				' do not take.
				If JUGYO(i).JYU.intDnum(j) < 0 Then JUGYO(i).JYU.intDnum(j) = 0
				If JUGYO(i).JYU.intHnum(j) < 0 Then JUGYO(i).JYU.intHnum(j) = 0
				If C協調が行われたか > 0 Then
					JUGYO(i).JYU.intDnum(j) = 0
					JUGYO(i).JYU.intHnum(j) = 0
				End If

				If JUGYO(i).JYU.intKnum(j) > j Then
					JUGYO(i).JYU.intJnum(j) = j + JUGYO(i).JYU.intJnum(j) - JUGYO(i).JYU.intKnum(j)
					JUGYO(i).JYU.intKnum(j) = j
					If JUGYO(i).JYU.intJnum(j) <= 0 Or JUGYO(i).JYU.intKnum(j) <= 0 Then
						JUGYO(i).JYU.intJnum(j) = j
						JUGYO(i).JYU.intKnum(j) = j
					End If
				End If
			Next
		Next
		' Record 0 is neutralised completely, including its references, after the loop.
		JUGYO(0).strName = ""
		JUGYO(0).strName1 = ""
		JUGYO(0).strName2 = ""
		JUGYO(0).CRLT.intC = 0
		JUGYO(0).CRLT.intR = 0
		JUGYO(0).CRLT.intL = 0
		JUGYO(0).CRLT.intT = 0

		intLineCount += 1
		Dim strJClassHead() As String = strLines(intLineCount).Split(","c)
        ' The J- sections hold no count of their own. Their sizes come from the class, room,
        ' lesson and teacher counts already read.
        If strJClassHead(0) <> "J-CLASS:" Then
            'ヘッダーのフォーマットチェックに相当する箇所です
            Err.Raise(1099)
        End If

        ReDim Preserve InClass(gintClass + 1)
        ReDim Preserve InClass2(gintClass + 1)
        InitTbINand2(InClass, InClass2)

        ' The Hn tables are sized and initialised alongside the In tables, but this function does
        ' not fill them.
        ReDim Preserve HnClass(gintClass + 1)
        ReDim Preserve HnClass2(gintClass + 1)
        InitTbINand2(HnClass, HnClass2)
        intHnClass = gintClass

        For i As Integer = 0 To gintClass
            ' Day and hour bounds are both inclusive. For example, gintDay=5 and gintHour=6 give 6
            ' × 7 = 42 cells per class.
            For s As Integer = 0 To gintDay
                For x As Integer = 0 To gintHour

                    intLineCount += 1
                    ' The cell's entry count is read first. A For loop evaluates its bound once,
                    ' so the loop still runs count+1 times even though the j=0 line then
                    ' overwrites intNum(0) with its own field 0.
                    InClass(i).DDHH(s, x).intNum(0) = strLines(intLineCount)
                    For j As Integer = 0 To InClass(i).DDHH(s, x).intNum(0)
                        intLineCount += 1
                        Dim strCell() As String = strLines(intLineCount).Split(","c)
                        InClass(i).DDHH(s, x).intNum(j) = strCell(0)
                        InClass(i).DDHH(s, x).intKnum(j) = strCell(1)
                        InClass2(i).DDHH(s, x).intJnum(j) = strCell(2)
                        InClass2(i).DDHH(s, x).intHOPT(j) = strCell(3)
                    Next

                    ' Each cell ends with one line holding the count and five flags.
                    intLineCount += 1
                    Dim strBad() As String = strLines(intLineCount).Split(","c)
                    InClass2(i).DDHH(s, x).iBADCount = strBad(0)
                    InClass2(i).DDHH(s, x).iBadFLG1 = strBad(1)
                    InClass2(i).DDHH(s, x).iBadFLG2 = strBad(2)
                    InClass2(i).DDHH(s, x).iBadFLG3 = strBad(3)
                    InClass2(i).DDHH(s, x).iBadFLG4 = strBad(4)
                    InClass2(i).DDHH(s, x).iBadFLG5 = strBad(5)
                Next x
            Next s
        Next i

        intLineCount += 1
        Dim strJRoomHead() As String = strLines(intLineCount).Split(","c)
        If strJRoomHead(0) <> "J-Room:" Then
            'ヘッダーのフォーマットチェックに相当する箇所です
            Err.Raise(1099)
        End If

        ' Rooms repeat the class grid layout, with their own Hn tables.
        ReDim Preserve InRoom(gintRoom + 1)
        ReDim Preserve InRoom2(gintRoom + 1)
        ReDim Preserve HnRoom(gintRoom + 1)
        ReDim Preserve HnRoom2(gintRoom + 1)
        InitTbINand2(InRoom, InRoom2)
        InitTbINand2(HnRoom, HnRoom2)
        intHnRoom = gintRoom

        For i As Integer = 0 To gintRoom
            For s As Integer = 0 To gintDay
                For x As Integer = 0 To gintHour

                    intLineCount += 1
                    InRoom(i).DDHH(s, x).intNum(0) = strLines(intLineCount)
                    For j As Integer = 0 To InRoom(i).DDHH(s, x).intNum(0)
                        intLineCount += 1
                        Dim strCell() As String = strLines(intLineCount).Split(","c)
                        InRoom(i).DDHH(s, x).intNum(j) = strCell(0)
                        InRoom(i).DDHH(s, x).intKnum(j) = strCell(1)
                        InRoom2(i).DDHH(s, x).intJnum(j) = strCell(2)
                        InRoom2(i).DDHH(s, x).intHOPT(j) = strCell(3)
                    Next

                    intLineCount += 1
                    Dim strBad() As String = strLines(intLineCount).Split(","c)
                    InRoom2(i).DDHH(s, x).iBADCount = strBad(0)
                    InRoom2(i).DDHH(s, x).iBadFLG1 = strBad(1)
                    InRoom2(i).DDHH(s, x).iBadFLG2 = strBad(2)
                    InRoom2(i).DDHH(s, x).iBadFLG3 = strBad(3)
                    InRoom2(i).DDHH(s, x).iBadFLG4 = strBad(4)
                    InRoom2(i).DDHH(s, x).iBadFLG5 = strBad(5)
                Next x
            Next s
        Next i

        intLineCount += 1
        Dim strJLessonHead() As String = strLines(intLineCount).Split(","c)
        If strJLessonHead(0) <> "J-Lesson:" Then
            'ヘッダーのフォーマットチェックに相当する箇所です
            Err.Raise(1099)
        End If

        ' Lessons get only In tables. No Hn tables are prepared for them.
        ReDim Preserve InLesson(gintLesson + 1)
        ReDim Preserve InLesson2(gintLesson + 1)
        InitTbINand2(InLesson, InLesson2)
        For i As Integer = 0 To gintLesson
            For s As Integer = 0 To gintDay
                For x As Integer = 0 To gintHour

                    intLineCount += 1
                    InLesson(i).DDHH(s, x).intNum(0) = strLines(intLineCount)
                    For j As Integer = 0 To InLesson(i).DDHH(s, x).intNum(0)
                        intLineCount += 1
                        Dim strCell() As String = strLines(intLineCount).Split(","c)
                        InLesson(i).DDHH(s, x).intNum(j) = strCell(0)
                        InLesson(i).DDHH(s, x).intKnum(j) = strCell(1)
                        InLesson2(i).DDHH(s, x).intJnum(j) = strCell(2)
                        InLesson2(i).DDHH(s, x).intHOPT(j) = strCell(3)
                    Next

                    intLineCount += 1
                    Dim strBad() As String = strLines(intLineCount).Split(","c)
                    InLesson2(i).DDHH(s, x).iBADCount = strBad(0)
                    InLesson2(i).DDHH(s, x).iBadFLG1 = strBad(1)
                    InLesson2(i).DDHH(s, x).iBadFLG2 = strBad(2)
                    InLesson2(i).DDHH(s, x).iBadFLG3 = strBad(3)
                    InLesson2(i).DDHH(s, x).iBadFLG4 = strBad(4)
                    InLesson2(i).DDHH(s, x).iBadFLG5 = strBad(5)
                Next x
            Next s
        Next i

        intLineCount += 1
        Dim strJTeachHead() As String = strLines(intLineCount).Split(","c)
        If strJTeachHead(0) <> "J-Teach:" Then
            'ヘッダーのフォーマットチェックに相当する箇所です
            Err.Raise(1099)
        End If

        ' Teachers repeat the same layout as classes and rooms.
        ReDim Preserve InTeach(gintTeach + 1)
        ReDim Preserve InTeach2(gintTeach + 1)
        ReDim Preserve HnTeach(gintTeach + 1)
        ReDim Preserve HnTeach2(gintTeach + 1)
        InitTbINand2(InTeach, InTeach2)
        InitTbINand2(HnTeach, HnTeach2)
        intHnTeach = gintTeach
        For i As Integer = 0 To gintTeach
            For s As Integer = 0 To gintDay
                For x As Integer = 0 To gintHour
                    intLineCount += 1
                    InTeach(i).DDHH(s, x).intNum(0) = strLines(intLineCount)
                    For j As Integer = 0 To InTeach(i).DDHH(s, x).intNum(0)
                        intLineCount += 1
                        Dim strCell() As String = strLines(intLineCount).Split(","c)
                        InTeach(i).DDHH(s, x).intNum(j) = strCell(0)
                        InTeach(i).DDHH(s, x).intKnum(j) = strCell(1)
                        InTeach2(i).DDHH(s, x).intJnum(j) = strCell(2)
                        InTeach2(i).DDHH(s, x).intHOPT(j) = strCell(3)
                    Next
                    intLineCount += 1
                    Dim strBad() As String = strLines(intLineCount).Split(","c)
                    InTeach2(i).DDHH(s, x).iBADCount = strBad(0)
                    InTeach2(i).DDHH(s, x).iBadFLG1 = strBad(1)
                    InTeach2(i).DDHH(s, x).iBadFLG2 = strBad(2)
                    InTeach2(i).DDHH(s, x).iBadFLG3 = strBad(3)
                    InTeach2(i).DDHH(s, x).iBadFLG4 = strBad(4)
                    InTeach2(i).DDHH(s, x).iBadFLG5 = strBad(5)
                Next x
            Next s
        Next i

        ' The selection arrays are resized to match the new counts, keeping existing values where
        ' they still fit.
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)
        ' The saved-path setting, or by default the application path plus the auto-backup file
        ' name, identifies the backup file. Loading it triggers a warning to save under a new
        ' name.
        If FileName = GetSetting(gconstRegName, "OPTION", "SAVEPATH", GetSetting(gconstRegName, "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
            MsgBox("バックアップファイルからデータを読み込みました。" & _
                   "この後、すぐに「名前を変えて保存」を行って下さい。", MsgBoxStyle.Exclamation, "注意")
        End If

        g_isInFunction = False
        GC.Collect()

        Exit Function
' Reached by any error during parsing. The return value becomes the error number. Codes 9, 1098
' and 1099 get a format message, and everything else gets a generic message and also sets
' gstrDESTPATH.
funGetIdeFile_ERR_DATA:
		g_isInFunction = False
		funGetIdeFile = Err.Number
		Select Case Err.Number
			' Error 9 is subscript out of range, raised here by a missing line or a line with too
			' few fields.
			Case 9
				MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case 1098
				MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
				'このエラーが発生する瞬間に、テーブルサイズは壊れる。もちつもたれつ！
			Case 1099
				MsgBox("指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
				Err.Clear()
			Case Else
				'上の場合を除く全エラー
				MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
				gstrDESTPATH = gstrDataFileName
				Err.Clear()
		End Select
	End Function

End Module
