' Reads comma-separated class and subject text files into module-level record arrays, adding one
' record per usable line. subClassGet appends to Class_Renamed and, when iR is 1, mirrors each
' record into Room; subKamGet appends to Lesson and links each lesson to a Room entry by name, so
' rooms must be loaded first for that link to be set. Both clean each line the same way and grow
' the shared counters gintClass, gintRoom and gintLesson from their current values, so repeated
' calls accumulate records. Any open or read failure shows a message and resets the affected
' counters to zero.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module fileinout
	
	''' <summary>
	''' Parses each line: the first field is a folder, the second the name, then two abbreviations
	''' and two membership fields. When iR is 1, each line also becomes a Room record with the same
	''' values.
	''' </summary>
	Public Sub subClassGet(ByVal sFilename As String, ByVal iR As Short)
		
		Dim strDir As String
		Dim n As Short
		
		Dim w As String
		Dim wks As Object
		Dim w1 As Short
		
		Dim w2 As String
		
		' The working directory is saved here and restored on both the normal and the error path.
		strDir = CurDir()
		
		On Error GoTo ERR_Renamed
		n = FreeFile
		FileOpen(n, sFilename, OpenMode.Input)
		On Error GoTo ERR1
		' Sizes the array before the loop so it exists even when the file has no lines.
		ReDim Preserve 定義.Class_Renamed(定義.gintClass)
		
		Do While EOF(n) = False
			w2 = LineInput(n)
			w = w2
			' Tabs and double quotes are split out and rejoined with spaces, so the fields keep
			' surrounding blanks. For example, "1A","Class" becomes 1A , Class, which splits into
			' "1A " and " Class".
			wks = Split(w, vbTab)
			w = Trim(Join(wks))
			wks = Split(w, """")
			w = Trim(Join(wks))
			' Limiting the split to 8 pieces leaves any later commas inside the last piece. Only
			' indexes 0 to 5 are read here.
			wks = Split(w, ",", 8, vbTextCompare)
			w1 = UBound(wks)
			
			If w1 >= 0 And w <> "" Then
				gintClass = gintClass + 1
				ReDim Preserve Class_Renamed(gintClass)
				Class_Renamed(gintClass).intNum = gintClass 'クラス数
				Class_Renamed(gintClass).strName1 = "" 'クラスの名称
				Class_Renamed(gintClass).strName2 = "" 'クラスの略記称
				Class_Renamed(gintClass).strZoku1 = "" 'folder 該当なし
				Class_Renamed(gintClass).strZoku2 = "" '所属する項目１
				Class_Renamed(gintClass).strZoku3 = "" 'folder
				Class_Renamed(gintClass).strZoku4 = "" '所属する項目２
				
				If iR = 1 Then
					gintRoom = gintRoom + 1
					ReDim Preserve Room(gintRoom)
					Room(gintRoom).intNum = gintRoom 'クラス数
					Room(gintRoom).strName1 = "" 'クラスの名称
					Room(gintRoom).strName2 = "" 'クラスの略記称
					Room(gintRoom).strZoku1 = "" 'folder 該当なし
					Room(gintRoom).strZoku2 = "" '所属する項目１
					Room(gintRoom).strZoku3 = "" 'folder
					Room(gintRoom).strZoku4 = "" '所属する項目２
				End If
				
				' A line with no comma is taken as the name alone. Otherwise field 0 is the folder
				' and field 1 the name. For example, F1,1A,1-A gives strZoku2 "F1", strName "1A"
				' and strName1 "1-A".
				If w1 = 0 Then
					Class_Renamed(gintClass).strName = wks(0) 'クラスの名称
					If iR = 1 Then Room(gintRoom).strName = wks(0) 'クラスの名称
				Else
					If w1 > 0 Then
						Class_Renamed(gintClass).strZoku2 = wks(0) 'folder
						Class_Renamed(gintClass).strName = wks(0) 'クラスの名称
						If iR = 1 Then
							Room(gintRoom).strZoku2 = wks(0) 'folder
							Room(gintRoom).strName = wks(0) 'クラスの名称
						End If
						If w1 >= 1 Then
							Class_Renamed(gintClass).strName = wks(1) 'クラスの名称
							If iR = 1 Then Room(gintRoom).strName = wks(1) 'クラスの名称
							If w1 >= 2 Then
								Class_Renamed(gintClass).strName1 = wks(2) 'クラスの略称
								If iR = 1 Then Room(gintRoom).strName1 = wks(2) 'クラスの略称
								If w1 >= 3 Then
									Class_Renamed(gintClass).strName2 = wks(3) 'クラスの略称
									If iR = 1 Then Room(gintRoom).strName2 = wks(3) 'クラスの略称
									If w1 >= 4 Then
										Class_Renamed(gintClass).strZoku1 = wks(4) '所属する項目１
										If iR = 1 Then Room(gintRoom).strZoku1 = wks(4) '所属する項目１
										If w1 >= 5 Then
											Class_Renamed(gintClass).strZoku3 = wks(5) '所属する項目２
											If iR = 1 Then Room(gintRoom).strZoku3 = wks(5) '所属する項目２
										End If
									End If
								End If
							End If
						End If
					End If
				End If
				
				Class_Renamed(gintClass).intLEN = 1 'クラスの人数
				Class_Renamed(gintClass).intRoom = 0 '選択用　データファイル上で不使用
				Class_Renamed(gintClass).strsCHOOL = gstrGakkoFLG 'どの部に属するクラスなのか
				' Each record gets its own clone of the default options held in gintKihon.
				Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone 'OPTION
				
				' Missing abbreviations fall back to the trimmed name. The second abbreviation is
				' the name converted to half-width characters by vbNarrow.
				If Trim(Class_Renamed(gintClass).strName1) = "" Then Class_Renamed(gintClass).strName1 = VB.Trim(Class_Renamed(gintClass).strName) 'クラスの略称
				If Trim(Class_Renamed(gintClass).strName2) = "" Then Class_Renamed(gintClass).strName2 = StrConv(VB.Trim(Class_Renamed(gintClass).strName), vbNarrow) 'クラスの略称
				
				If iR = 1 Then
					Room(gintRoom).intLEN = 1 'クラスの人数
					Room(gintRoom).intRoom = 0 '選択用　データファイル上で不使用
					Room(gintRoom).strsCHOOL = gstrGakkoFLG 'どの部に属するクラスなのか
					Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone 'OPTION
					
					If Trim(Room(gintRoom).strName1) = "" Then Room(gintRoom).strName1 = VB.Trim(Room(gintRoom).strName) 'クラスの略称
					If Trim(Room(gintRoom).strName2) = "" Then Room(gintRoom).strName2 = StrConv(VB.Trim(Room(gintRoom).strName), vbNarrow) 'クラスの略称
				End If
				
			End If
		Loop 
		
		ReDim Preserve InLesson(gintLesson + 1)
		ReDim Preserve InLesson2(gintLesson + 1)
		
		FileClose(n)
		
		ChDir(strDir)
		
		' The working arrays are sized one beyond the final counts.
		ReDim Preserve InClass(gintClass + 1)
		ReDim Preserve InClass2(gintClass + 1)
		ReDim Preserve InRoom(gintRoom + 1)
		ReDim Preserve InRoom2(gintRoom + 1)
		
		On Error GoTo 0
		Exit Sub
		
' Reached only when the file cannot be opened. ERR1 catches failures while reading.
ERR_Renamed: 
		Err.Clear()
		MsgBox(sFilename & "ファイルが開けません。", MsgBoxStyle.Critical, "クラスファイルオープンエラー")
		Resume STOP_Renamed
		
ERR1: 
		Err.Clear()
		MsgBox("クラスデータファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "クラスデータファイル読み込みエラー")
		Resume STOP_Renamed
		
STOP_Renamed: 
		FileClose(n)
		ChDir(strDir)
		' Both counters are cleared, which discards records from earlier calls as well.
		gintClass = 0
		gintRoom = 0
		
		On Error GoTo 0
		
	End Sub
	
	Public Sub subKamGet(ByVal sFilename As String)
		
		'科目関係データの取り込み
		
		Dim strDir As String
		Dim n As Short
		
		Dim w As String
		Dim wks As Object
		Dim w1, i As Short
		Dim w2 As String
		
		strDir = CurDir()
		
		On Error GoTo ERR_Renamed
		n = FreeFile
		FileOpen(n, sFilename, OpenMode.Input)
		On Error GoTo ERR1
		
		' Blank lines are skipped before any parsing.
		Do While EOF(n) = False
			w2 = LineInput(n) '科目データファイルの読込
			If (w2 = "") = False Then
				w = w2
				wks = Split(w, vbTab)
				w = Trim(Join(wks))
				wks = Split(w, """")
				w = Trim(Join(wks))
				wks = Split(w, ",", 8, vbTextCompare)
				w1 = UBound(wks)
				If w1 >= 0 Then
					gintLesson = gintLesson + 1
					ReDim Preserve Lesson(gintLesson)
					Lesson(gintLesson).Initialize()
					Lesson(gintLesson).intNum = gintLesson 'クラス数
					Lesson(gintLesson).strName1 = "" 'クラスの名称
					Lesson(gintLesson).strName2 = "" 'クラスの略記称
					Lesson(gintLesson).strZoku1 = "" 'folder 該当なし
					Lesson(gintLesson).strZoku2 = "" '所属する項目１
					Lesson(gintLesson).strZoku3 = "" 'number folder
					Lesson(gintLesson).intRoom = 0
					' Fields map as in subClassGet, except that field 5 names a room and field 6
					' fills strZoku3.
					If w1 >= 0 Then
						Lesson(gintLesson).strZoku2 = wks(0) '所属する項目１
						Lesson(gintLesson).strName = wks(0) 'クラスの名称
						If w1 >= 1 Then
							Lesson(gintLesson).strName = wks(1) 'クラスの名称
							If w1 >= 2 Then
								Lesson(gintLesson).strName1 = wks(2) 'クラスの略称
								If w1 >= 3 Then
									Lesson(gintLesson).strName2 = wks(3) 'クラスの略称
									If w1 >= 4 Then
										Lesson(gintLesson).strZoku1 = wks(4) '所属する項目１
										If w1 >= 5 Then
											' The room name is matched from the highest Room index
											' downward, so with duplicate names the last one
											' loaded wins. intRoom stays 0 when the field is
											' blank, no rooms are loaded, or nothing matches.
											If VB.Trim(wks(5)) <> "" And gintRoom > 0 Then '必要な教室数
												For i = gintRoom To 1 Step -1
													If VB.Trim(wks(5)) = VB.Trim(Room(i).strName) Then
														Lesson(gintLesson).intRoom = i
														Exit For
													End If
												Next 
											End If
											If w1 >= 6 Then
												Lesson(gintLesson).strZoku3 = wks(6) 'folder
											End If
										End If
									End If
								End If
							End If
						End If
					End If
					
					Lesson(gintLesson).intLEN = 1 'クラスの人数
					Lesson(gintLesson).strsCHOOL = gstrGakkoFLG 'どの部に属するクラスなのか
					Lesson(gintLesson).iOPT.iNM = gintKihon.iNM.Clone 'OPTION
					If Trim(Lesson(gintLesson).strName1) = "" Then Lesson(gintLesson).strName1 = VB.Trim(Lesson(gintLesson).strName) 'クラスの略称
					If Trim(Lesson(gintLesson).strName2) = "" Then Lesson(gintLesson).strName2 = StrConv(VB.Trim(Lesson(gintLesson).strName), vbNarrow) 'クラスの略称
				End If
			End If
		Loop 
		
		FileClose(n)
		
		ChDir(strDir)
		
		' Resized after the loop so the arrays cover every lesson read in this call.
		ReDim Preserve InLesson(gintLesson + 1)
		ReDim Preserve InLesson2(gintLesson + 1)
		
		Exit Sub
		
ERR_Renamed: 
		Err.Clear()
		MsgBox(sFilename & "ファイルが開けません。", MsgBoxStyle.Critical, "科目ファイルオープンエラー")
		Resume STOP_Renamed
		
ERR1: 
		Err.Clear()
		MsgBox("科目データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "科目データファイル読み込みエラー")
		Resume STOP_Renamed
		
STOP_Renamed: 
		FileClose(n)
		ChDir(strDir)
		' Only the lesson counter is reset. Room and class data loaded earlier are kept.
		gintLesson = 0
		
	End Sub
	
End Module
