' Loads the room and teacher lists from comma-separated text files into the global Room and Teach
' arrays, one record per non-blank line, appending after the current counts gintRoom and
' gintTeach. Both readers clean each line the same way, fill fields by position with defaults for
' any that are missing, and stamp each record with gintKihon's iNM and the school flag. They then
' resize the matching InRoom/InRoom2 or InTeach/InTeach2 arrays. subTeachGet also links teachers
' to Class_Renamed entries, so the class list must be loaded first for that link to be made. On
' any open or parse error, the file is closed, the working directory is restored and the count is
' set to 0.
Option Strict Off
Option Explicit On
Partial Module fileinout
	'================================================================================
	'
	'   ˜V‹Oƒf[ƒ^ƒtƒ@ƒCƒ‹•Û¶&“Ç‚Ýž‚Ý
	'
	'       subRoomGet(sFilename)   ˜V‹Oƒf[ƒ^ƒtƒ@ƒCƒ‹“Ç‚Ýž‚Ý
	'       subTeachGet(sFilename)  æ¶ƒf[ƒ^ƒtƒ@ƒCƒ‹“Ç‚Ýž‚Ý
	'
	'================================================================================
	Public Sub subRoomGet(ByVal sFilename As String)

		Dim strpath As String
		Dim intfileno As Short
		Dim strbuf As String
		Dim varbuf As Object
		Dim intend As Short
		
		' Saves the current directory so that both the success path and the error path can restore
		' it.
		strpath = CurDir
		On Error GoTo ERR_Renamed
		intfileno = FreeFile
		FileOpen(intfileno, sFilename, OpenMode.Input)

		' From here on, errors raised while reading or converting fields go to FILE_ERR instead of
		' the open-failure handler.
		On Error GoTo FILE_ERR
		Do Until EOF(intfileno)
			strbuf = LineInput(intfileno)
			If strbuf <> "" Then
				' Tabs and double quotes are replaced by spaces and the result is trimmed before
				' the comma split. For example, "A101","Room" becomes A101 , Room and splits into
				' "A101 " and " Room", so fields keep their surrounding spaces.
				varbuf = Split(strbuf, vbTab)
				varbuf = Trim(Join(varbuf))
				varbuf = Split(CStr(varbuf), Chr(34))
				varbuf = Trim(Join(varbuf))
				' The split stops at 9 pieces, so anything after the eighth comma stays in element
				' 8, which is never read.
				varbuf = Split(CStr(varbuf), ",", 9, CompareMethod.Text)

				'
				'   UBound()=正常存在=0以上、異常=-1
				'
				intend = UBound(varbuf)
				If intend >= 0 Then
					' Records are 1-based and appended after the existing count. Every text field
					' is reset first, so a short line leaves the missing fields empty and intLEN
					' at 1.
					gintRoom = gintRoom + 1
					ReDim Preserve Room(gintRoom)
					Room(gintRoom).intNum = gintRoom
					Room(gintRoom).strName1 = ""
					Room(gintRoom).strName2 = ""
					Room(gintRoom).strZoku1 = ""
					Room(gintRoom).strZoku2 = ""
					Room(gintRoom).strZoku3 = ""
					Room(gintRoom).strZoku4 = ""
					Room(gintRoom).intLEN = 1
					Room(gintRoom).intRoom = 0

					If intend >= 0 Then         'strzoku2
						' Field 0 fills both strZoku2 and strName, and strName is replaced by
						' field 1 when that field is present.
						Room(gintRoom).strZoku2 = varbuf(0)

						Room(gintRoom).strName = varbuf(0)

						'***** IF 1 *****
						If intend >= 1 Then
							Room(gintRoom).strName = varbuf(1)

							'***** IF 2 *****
							If intend >= 2 Then     'strname1
								Room(gintRoom).strName1 = varbuf(2)

								'***** IF 3 *****
								If intend >= 3 Then     'strname2
									Room(gintRoom).strName2 = varbuf(3)

									'***** IF 4 *****
									If intend >= 4 Then     'strzoku1
										Room(gintRoom).strZoku1 = varbuf(4)

										'***** IF 5 *****
										If intend >= 5 Then         'LEN
											' The value is converted implicitly because Option
											' Strict is Off, so a non-numeric field raises an
											' error that goes to FILE_ERR.
											Room(gintRoom).intLEN = varbuf(5)

											If intend >= 6 Then         'strzoku4
												Room(gintRoom).strZoku4 = varbuf(6)
											End If

											If intend >= 7 Then         'strzoku3
												Room(gintRoom).strZoku3 = varbuf(7)
											End If

										End If
										'***** END OF IF 5 *****
									End If
									'***** END OF IF 4 *****
								End If
								'***** END OF IF 3 *****
							End If
							'***** END OF IF 2 *****
						End If
						'***** END OF IF 1 *****

					End If      'End if intend...intzoku2

					Room(gintRoom).strsCHOOL = gstrGakkoFLG
					Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone


					'名称１　または　２がない場合

					If Trim(Room(gintRoom).strName1) = "" Then
						' Missing display names fall back to the trimmed strName, and the second
						' one is also converted to half-width characters by vbNarrow.
						Room(gintRoom).strName1 = Trim(Room(gintRoom).strName)
					End If

					If Trim(Room(gintRoom).strName2) = "" Then
						Room(gintRoom).strName2 = StrConv(Trim(Room(gintRoom).strName), vbNarrow)
					End If
				End If 	'End If intend..

			End If      'End if

		Loop

		FileClose(intfileno)
		ChDir(strpath)
		
		' Grows the per-room arrays to cover indices up to gintRoom+1 while keeping their existing
		' contents.
		ReDim Preserve InRoom(gintRoom + 1)
		ReDim Preserve InRoom2(gintRoom + 1)
		'
		'   終了
		'
		On Error GoTo 0
		Exit Sub
		
FILE_ERR: 
		'
		'   データファイルが壊れている場合に処理
		'
		Err.Clear()
		MsgBox("教室データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "教室データファイル読み込みエラー")
		Resume L_FILE_CLOSE
		
ERR_Renamed: 
		'
		'   初期化のエラー処理
		'
		Err.Clear()
		MsgBox(sFilename & "ファイルが開けません。", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "教室ファイルオープンエラー")
		Resume L_FILE_CLOSE

L_FILE_CLOSE: 

		FileClose(intfileno)
		ChDir(strpath)
		On Error GoTo 0
		' Both handlers end here, and zeroing the count leaves the Room array itself unresized.
		gintRoom = 0
		
	End Sub
	'================================================================================
	'
	'   教師ファイルの読み込み
	'
	Public Sub subTeachGet(ByVal sFilename As String)
		Dim strbuf As String
		Dim varbuf As Object
		Dim intend As Short
		Dim inti As Short
		Dim intR As Short
		Dim intfileno As Short
		Dim strpath As String
		
		strpath = CurDir
		On Error GoTo ERR_Renamed
		intfileno = FreeFile
		FileOpen(intfileno, sFilename, OpenMode.Input)
		
		On Error GoTo FILE_ERR
		Do Until EOF(intfileno)
			strbuf = LineInput(intfileno)
			If strbuf = "" Then GoTo CONTINUE_LOOP
			
			varbuf = Split(strbuf, vbTab)
			varbuf = Trim(Join(varbuf))
			varbuf = Split(CStr(varbuf), Chr(34))
			varbuf = Trim(Join(varbuf))
			' Uses the same cleanup as the room reader, but splits into at most 10 pieces, of
			' which elements 0 to 8 are used.
			varbuf = Split(CStr(varbuf), ",", 10, CompareMethod.Text)

			'
			'   UBound()=正常存在=0以上、異常=-1
			'
			intend = UBound(varbuf)
			If intend < 0 Then GoTo CONTINUE_LOOP
			
			gintTeach = gintTeach + 1
			ReDim Preserve Teach(gintTeach)
			Teach(gintTeach).intNum = gintTeach
			Teach(gintTeach).strName1 = ""
			Teach(gintTeach).strName2 = ""
			Teach(gintTeach).strZoku1 = ""
			Teach(gintTeach).strZoku2 = ""
			Teach(gintTeach).strZoku3 = ""
			Teach(gintTeach).strZoku4 = ""
			Teach(gintTeach).strZoku5 = ""
			Teach(gintTeach).intRoom = 0

			' The teacher field order differs from the room one: 0 is the name, 1 and 2 are the
			' display names, 3 is strZoku2, 4 is strZoku1, 5 is strZoku3 (matched to a class name
			' below), and 6 to 8 are strZoku4 to strZoku6.
			If intend >= 0 Then       'strname
				Teach(gintTeach).strName = varbuf(0)

				'***** IF 1 *****
				If intend >= 1 Then         'strname1
					Teach(gintTeach).strName1 = varbuf(1)

					'***** IF 2 *****
					If intend >= 2 Then     'strname2
						Teach(gintTeach).strName2 = varbuf(2)

						'***** IF 3 *****
						If intend >= 3 Then     'strzoku2
							Teach(gintTeach).strZoku2 = varbuf(3)

							'***** IF 4 *****
							If intend >= 4 Then     'strzoku1
								Teach(gintTeach).strZoku1 = varbuf(4)

								'***** IF 5 *****
								If intend >= 5 Then         'strzoku3
									Teach(gintTeach).strZoku3 = varbuf(5)

									'***** IF 6 *****
									If intend >= 6 Then         'strzoku4
										Teach(gintTeach).strZoku4 = varbuf(6)

										'***** IF 7 *****
										If intend >= 7 Then             'strzoku5
											Teach(gintTeach).strZoku5 = varbuf(7)

											'***** IF 8 *****
											If intend >= 8 Then         'strzoku6
												Teach(gintTeach).strZoku6 = varbuf(8)
											End If
											'***** END OF IF 8 *****
										End If
										'***** END OF IF 7 *****
									End If
									'***** END OF IF 6 *****
								End If
								'***** END OF IF 5 *****
							End If
							'***** END OF IF 4 *****
						End If
						'***** END OF IF 3 *****
					End If
					'***** END OF IF 2 *****
				End If
				'***** END OF IF 1 *****
			End If      'End if intend...intzoku2


			' Teachers always get intLEN 1, because this file has no length field.
			Teach(gintTeach).intLEN = 1
			Teach(gintTeach).strsCHOOL = gstrGakkoFLG
			Teach(gintTeach).iOPT.iNM = gintKihon.iNM.Clone


			'名称１　または　２がない場合
			'
			'   ファイルに設定が無いと表示出来ないため
			'
			If Trim(Teach(gintTeach).strName1) = "" Then
				Teach(gintTeach).strName1 = Trim(Teach(gintTeach).strName)
			End If

			If Trim(Teach(gintTeach).strName2) = "" Then
				Teach(gintTeach).strName2 = StrConv(Trim(Teach(gintTeach).strName), vbNarrow)
			End If
			
CONTINUE_LOOP: 

		Loop 

		FileClose(intfileno)
		ChDir(strpath)

		ReDim Preserve InTeach(gintTeach + 1)
		ReDim Preserve InTeach2(gintTeach + 1)
		
		' Each teacher is linked to the first class whose trimmed name equals the teacher's
		' trimmed strZoku3, and that class stores the teacher's name. If two teachers name the
		' same class, the later teacher's name stays on the class. The whole step is skipped when
		' no classes are loaded, which leaves every intRoom at 0.
		If gintClass > 0 Then
			For inti = 1 To gintTeach
				For intR = 1 To gintClass
					If Trim(Teach(inti).strZoku3) = Trim(Class_Renamed(intR).strName) Then
						Teach(inti).intRoom = intR
						Class_Renamed(intR).strZoku3 = Trim(Teach(inti).strName)
						Exit For
					End If
				Next 
			Next 
		End If
		'
		'   終了
		'
		On Error GoTo 0
		Exit Sub
		
FILE_ERR: 
		'
		'   データファイルが壊れている場合に処理
		'
		Err.Clear()
		MsgBox("先生データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "データファイル読み込みエラー")
		Resume L_FILE_CLOSE
		
ERR_Renamed: 
		'
		'   初期化のエラー処理
		'
		Err.Clear()
		MsgBox(sFilename & "ファイルが開けません。", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "ファイルオープンエラー")
		Resume L_FILE_CLOSE

L_FILE_CLOSE: 

		FileClose(intfileno)
		ChDir(strpath)
		On Error GoTo 0
		' As with rooms, both error paths leave gintTeach at 0 after closing the file and
		' restoring the directory.
		gintTeach = 0
		
	End Sub
	
End Module
