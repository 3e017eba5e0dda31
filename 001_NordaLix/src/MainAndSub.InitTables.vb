' Puts the module's shared state into its starting condition before any other work uses it.
' subInitTBL creates the 13 x 17 grids and the empty class, lesson, room, teacher and lesson-slot
' tables, and fills fixed lookup tables for day names, grade labels, colours and number labels. It
' then reads window sizes, fonts, print options and item orders from the per-user settings store.
' Where a setting is missing or zero, it substitutes a default and sometimes writes that default
' back. Errors are skipped rather than raised, so one failing read leaves its target at the prior
' value and the rest still runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module MainAndSub
	
	
	
	''' <summary>
	''' Resets every table and counter, so running it again discards any data already loaded. It
	''' keeps no state of its own and only assigns module-level variables.
	''' </summary>
	Sub subInitTBL()
		'*** Sub subInitTBL ****************************************************************
		'   code 配列初期化
		'***********************************************************************************
		'2008/03/05
		Dim I As Integer
		' Any statement that raises an error is skipped and the next one runs. This covers a
		' stored setting that won't convert to its target variable; the Err.Clear at the end keeps
		' such an error from reaching the caller.
		On Error Resume Next
		
		' Each table is a 13 x 17 grid (tbl1416); ReDim gives it a fresh empty grid.
		ReDim gintKihon.iNM(12, 16)
		ReDim gintMASK.iNM(12, 16)
		ReDim TenaWK1.iNM(12, 16)
		ReDim Tenawk2.iNM(12, 16)
		ReDim TenaARI.iNM(12, 16)
		
		
		' The brush and the pen built from it are both black, giving the drawing code a default
		' colour.
		PBrush = System.Drawing.Brushes.Black
		PPen = New System.Drawing.Pen(PBrush)
		
		' Holds the seven weekday names from Sunday repeated over 15 entries, so an index of a
		' start day plus an offset up to 14 needs no wrap-around.
		gstrYOUBI(0) = "日曜日"
		gstrYOUBI(1) = "月曜日"
		gstrYOUBI(2) = "火曜日"
		gstrYOUBI(3) = "水曜日"
		gstrYOUBI(4) = "木曜日"
		gstrYOUBI(5) = "金曜日"
		gstrYOUBI(6) = "土曜日"
		gstrYOUBI(7) = "日曜日"
		gstrYOUBI(8) = "月曜日"
		gstrYOUBI(9) = "火曜日"
		gstrYOUBI(10) = "水曜日"
		gstrYOUBI(11) = "木曜日"
		gstrYOUBI(12) = "金曜日"
		gstrYOUBI(13) = "土曜日"
		gstrYOUBI(14) = "日曜日"
		
		' Entry 0 is empty, so a grade code of 0 shows no label. Entries 17 to 19 follow the
		' miscellaneous entry at 16 rather than the sixth-year entry at 6.
		gstrNEN(0) = ""
		gstrNEN(1) = "１年"
		gstrNEN(2) = "２年"
		gstrNEN(3) = "３年"
		gstrNEN(4) = "４年"
		gstrNEN(5) = "５年"
		gstrNEN(6) = "６年"
		gstrNEN(7) = "中１年"
		gstrNEN(8) = "中２年"
		gstrNEN(9) = "中３年"
		gstrNEN(10) = "高１年"
		gstrNEN(11) = "高２年"
		gstrNEN(12) = "高３年"
		gstrNEN(13) = "高４年"
		gstrNEN(14) = "短１年"
		gstrNEN(15) = "短２年"
		gstrNEN(16) = "ほか"
		gstrNEN(17) = "７年"
		gstrNEN(18) = "８年"
		gstrNEN(19) = "９年"
		'グラフィック
		glngNENColor(0) = 0
		glngNENColor(1) = RGB(0, 128, 255)
		glngNENColor(2) = RGB(255, 0, 128)
		glngNENColor(3) = RGB(0, 128, 0)
		glngNENColor(4) = RGB(128, 0, 255)
		glngNENColor(5) = RGB(255, 0, 0)
		glngNENColor(6) = RGB(0, 144, 16)
		glngNENColor(7) = RGB(0, 0, 255)
		glngNENColor(8) = RGB(192, 0, 192)
		glngNENColor(9) = RGB(0, 192, 192)
		glngNENColor(10) = RGB(128, 128, 0)
		glngNENColor(11) = RGB(0, 64, 0)
		glngNENColor(12) = RGB(192, 0, 64)
		glngNENColor(13) = RGB(0, 96, 16)
		glngNENColor(14) = RGB(255, 128, 0)
		glngNENColor(15) = RGB(0, 128, 0)
		glngNENColor(16) = RGB(128, 0, 0)
		glngNENColor(17) = RGB(0, 0, 255)
		glngNENColor(18) = RGB(192, 0, 192)
		glngNENColor(19) = RGB(0, 192, 192)
		
		' The 33-entry general palette matches the grade palette in most of its first 20 entries
		' and adds entries 20 to 32.
		glngColorTBL(0) = 0
		glngColorTBL(1) = RGB(0, 128, 255)
		glngColorTBL(2) = RGB(255, 0, 128)
		glngColorTBL(3) = RGB(0, 128, 0)
		glngColorTBL(4) = RGB(128, 0, 255)
		glngColorTBL(5) = RGB(255, 0, 0)
		glngColorTBL(6) = RGB(0, 64, 16)
		glngColorTBL(7) = RGB(0, 0, 255)
		glngColorTBL(8) = RGB(192, 0, 192)
		glngColorTBL(9) = RGB(0, 192, 192)
		glngColorTBL(10) = RGB(128, 128, 0)
		glngColorTBL(11) = RGB(0, 64, 0)
		glngColorTBL(12) = RGB(192, 0, 48)
		glngColorTBL(13) = RGB(0, 96, 16)
		glngColorTBL(14) = RGB(255, 128, 0)
		glngColorTBL(15) = RGB(0, 128, 0)
		glngColorTBL(16) = RGB(128, 0, 0)
		glngColorTBL(17) = RGB(0, 64, 255)
		glngColorTBL(18) = RGB(255, 0, 64)
		glngColorTBL(19) = RGB(32, 64, 0)
		glngColorTBL(20) = RGB(64, 0, 255)
		glngColorTBL(21) = RGB(64, 0, 0)
		glngColorTBL(22) = RGB(0, 128, 32)
		glngColorTBL(23) = RGB(0, 0, 64)
		glngColorTBL(24) = RGB(64, 0, 64)
		glngColorTBL(25) = RGB(0, 64, 64)
		glngColorTBL(26) = RGB(64, 64, 0)
		glngColorTBL(27) = RGB(0, 32, 0)
		glngColorTBL(28) = RGB(192, 0, 32)
		glngColorTBL(29) = RGB(0, 16, 32)
		glngColorTBL(30) = RGB(255, 64, 0)
		glngColorTBL(31) = RGB(0, 32, 0)
		glngColorTBL(32) = RGB(32, 0, 0)

		'学校種の入力フォーム初期化
		gstrGakkoFLG = "　　　　　　"
		' A missing key returns the default 0, so that school type stays off.
		If GetSetting("evbeVia", "USER", "SYOU", 0) = 1 Then Mid(gstrGakkoFLG, 1, 1) = "小"
		If GetSetting("evbeVia", "USER", "TYUU", 0) = 1 Then Mid(gstrGakkoFLG, 2, 1) = "中"
		If GetSetting("evbeVia", "USER", "KOUK", 0) = 1 Then Mid(gstrGakkoFLG, 3, 1) = "高"
		If GetSetting("evbeVia", "USER", "TANK", 0) = 1 Then Mid(gstrGakkoFLG, 4, 1) = "高専"
		If GetSetting("evbeVia", "USER", "DAIG", 0) = 1 Then Mid(gstrGakkoFLG, 5, 1) = "大"

		'クラス数
		gintClass = 0
		pC1416FLG = 0
		ReDim Class_Renamed(1)
		InitTbClass(Class_Renamed)
		Class_Renamed(0).strName = ""
		Class_Renamed(0).strName1 = ""
		Class_Renamed(0).strName2 = ""

		'講座数
		gintLesson = 0
		pL1416FLG = 0
		ReDim Lesson(1)
		InitTbLesson(Lesson)
		Lesson(0).strName = ""
		Lesson(0).strName1 = ""
		Lesson(0).strName2 = ""


		gintRoom = 0
		pR1416FLG = 0
		' Rooms go through the same init routine as classes.
		ReDim Room(1)
		InitTbClass(Room)
		Room(0).strName = ""
		Room(0).strName1 = ""
		Room(0).strName2 = ""
		' Entry 0 gets a length of 10 when gSPFlg2 is above 0 and 1 otherwise. The teacher table
		' below does the same with gSPFlg.
		If gSPFlg2 > 0 Then
			Room(0).intLEN = 10
		Else
			Room(0).intLEN = 1
		End If

		gintTeach = 0
		pT1416FLG = 0
		ReDim Teach(1)
		InitTbTeach(Teach)
		Teach(0).strName = ""
		Teach(0).strName1 = ""
		Teach(0).strName2 = ""
		If gSPFlg > 0 Then
			Teach(0).intLEN = 10
		Else
			Teach(0).intLEN = 1
		End If

		gintJyugyo = 0
		ReDim JUGYO(1)
		InitTbJYUGYO(JUGYO)
		JUGYO(0).strName = ""
		JUGYO(0).strName1 = ""
		JUGYO(0).strName2 = ""

		gintSJyugyo = 0
		ReDim Sentaku(1)
		InitTbGOUDO(Sentaku)
		Sentaku(0).strName = ""
		Sentaku(0).strName1 = ""
		Sentaku(0).strName2 = ""

		' Redimensioning without Preserve replaces any earlier contents with new two-entry arrays.
		ReDim NOKORI(1)
		ReDim InClass(1)
		ReDim InRoom(1)
		ReDim InLesson(1)
		ReDim InTeach(1)
		ReDim InClass2(1)
		ReDim InRoom2(1)
		ReDim InLesson2(1)
		ReDim InTeach2(1)

		' The loop runs 0 to 1 to match the upper bound of 1 used in the ReDims above, so both
		' entries of each array are initialized.
		For I = 0 To 1
			InClass(I).Initialize()
			InRoom(I).Initialize()
			InLesson(I).Initialize()
			InTeach(I).Initialize()
			InClass2(I).Initialize()
			InRoom2(I).Initialize()
			InLesson2(I).Initialize()
			InTeach2(I).Initialize()
		Next 

		
		' Each of these arrays gets 11 entries, 0 to 10, and the loop below initializes every one.
		ReDim ItteK(10)
		ReDim ItteO(10)
		ReDim ItteC(10)
		ReDim ItteC1(10)
		ReDim ItteC2(10)
		ReDim ItteR(10)
		ReDim ItteR1(10)
		ReDim ItteR2(10)
		ReDim ItteL(10)
		ReDim ItteL1(10)
		ReDim ItteL2(10)
		ReDim ItteT(10)
		ReDim ItteT1(10)
		ReDim ItteT2(10)
		ReDim ItteJ(10)
		ReDim ItteS(10)
		
		For I = 0 To 10
			ItteK(I).Initialize()
			ItteO(I).Initialize()
			ItteC(I).Initialize()
			ItteC1(I).Initialize()
			ItteC2(I).Initialize()
			ItteR(I).Initialize()
			ItteR1(I).Initialize()
			ItteR2(I).Initialize()
			ItteL(I).Initialize()
			ItteL1(I).Initialize()
			ItteL2(I).Initialize()
			ItteT(I).Initialize()
			ItteT1(I).Initialize()
			ItteT2(I).Initialize()
			ItteJ(I).Initialize()
			ItteS(I).Initialize()
		Next 

		' ItteJ is redimensioned to 51 entries. ReDim without Preserve drops the 11 entries set in
		' the loop above, so entries 0 to 50 are initialized afresh here.
		ReDim ItteJ(50)
		For I = 0 To 50
			ItteJ(I).Initialize()
		Next 
		ReDim TenatblV(2)
		' These limits are set separately from the array sizes above, which are 11 or 51 entries.
		ItteKMAX = 50
		ItteOMAX = 50
		ItteCMAX = 400
		ItteRMAX = 400
		ItteLMAX = 400
		ItteTMAX = 600
		ItteSMAX = 500
		ItteJMAX = 2500
		
		' Maps a count from 0 to 26 to its display text.
		gstrNumNM(0) = "０"
		gstrNumNM(1) = "１"
		gstrNumNM(2) = "２"
		gstrNumNM(3) = "３"
		gstrNumNM(4) = "４"
		gstrNumNM(5) = "５"
		gstrNumNM(6) = "６"
		gstrNumNM(7) = "７"
		gstrNumNM(8) = "８"
		gstrNumNM(9) = "９"
		gstrNumNM(10) = "1０"
		gstrNumNM(11) = "1１"
		gstrNumNM(12) = "1２"
		gstrNumNM(13) = "1３"
		gstrNumNM(14) = "1４"
		gstrNumNM(15) = "1５"
		gstrNumNM(16) = "1６"
		gstrNumNM(17) = "1７"
		gstrNumNM(18) = "1８"
		gstrNumNM(19) = "1９"
		gstrNumNM(20) = "２０"
		
		gstrNumNM(21) = "２１"
		gstrNumNM(22) = "２２"
		gstrNumNM(23) = "２３"
		gstrNumNM(24) = "２４"
		gstrNumNM(25) = "２５"
		gstrNumNM(26) = "２６"

		' Roman numeral labels for 1 to 26. Entry 0 reuses the full-width zero.
		gstrNumGN(0) = "０"
		gstrNumGN(1) = "Ⅰ"
		gstrNumGN(2) = "Ⅱ"
		gstrNumGN(3) = "Ⅲ"
		gstrNumGN(4) = "Ⅳ"
		gstrNumGN(5) = "Ⅴ"
		gstrNumGN(6) = "Ⅵ"
		gstrNumGN(7) = "Ⅶ"
		gstrNumGN(8) = "Ⅷ"
		gstrNumGN(9) = "Ⅸ"
		gstrNumGN(10) = "Ⅹ"
		gstrNumGN(11) = "ⅩⅠ"
		gstrNumGN(12) = "ⅩⅡ"
		gstrNumGN(13) = "ⅩⅢ"
		gstrNumGN(14) = "ⅩⅣ"
		gstrNumGN(15) = "ⅩⅤ"
		gstrNumGN(16) = "ⅩⅥ"
		gstrNumGN(17) = "ⅩⅦ"
		gstrNumGN(18) = "ⅩⅧ"
		gstrNumGN(19) = "ⅩⅨ"
		gstrNumGN(20) = "ⅩⅩ"
		
		gstrNumGN(21) = "ⅩⅩⅠ"
		gstrNumGN(22) = "ⅩⅩⅡ"
		gstrNumGN(23) = "ⅩⅩⅢ"
		gstrNumGN(24) = "ⅩⅩⅣ"
		gstrNumGN(25) = "ⅩⅩⅤ"
		gstrNumGN(26) = "ⅩⅩⅥ"

		
		' Maps 1 to 26 to full-width A to Z. Entry 0 is a full-width space, so a zero index shows
		' blank.
		gstrNumAB(0) = "　"
		gstrNumAB(1) = "Ａ"
		gstrNumAB(2) = "Ｂ"
		gstrNumAB(3) = "Ｃ"
		gstrNumAB(4) = "Ｄ"
		gstrNumAB(5) = "Ｅ"
		gstrNumAB(6) = "Ｆ"
		gstrNumAB(7) = "Ｇ"
		gstrNumAB(8) = "Ｈ"
		gstrNumAB(9) = "Ｉ"
		gstrNumAB(10) = "Ｊ"
		gstrNumAB(11) = "Ｋ"
		gstrNumAB(12) = "Ｌ"
		gstrNumAB(13) = "Ｍ"
		gstrNumAB(14) = "Ｎ"
		gstrNumAB(15) = "Ｏ"
		gstrNumAB(16) = "Ｐ"
		gstrNumAB(17) = "Ｑ"
		gstrNumAB(18) = "Ｒ"
		gstrNumAB(19) = "Ｓ"
		gstrNumAB(20) = "Ｔ"
		gstrNumAB(21) = "Ｕ"
		gstrNumAB(22) = "Ｖ"
		gstrNumAB(23) = "Ｗ"
		gstrNumAB(24) = "Ｘ"
		gstrNumAB(25) = "Ｙ"
		gstrNumAB(26) = "Ｚ"
		
		gflgDO = 0
		gintCHUDAN = 0
		gintUpdateFlg = 0
		TenaFLG = 1
		
		' Every size value comes from the SIZE section with a string default of "0". With Option
		' Strict Off, the string converts implicitly to each variable's type.
		ViewXpC = GetSetting("nordaLixT", "SIZE", "ViewXpC", "0")
		ViewXFC = GetSetting("nordaLixT", "SIZE", "ViewXFC", "0")
		ViewXpC2 = GetSetting("nordaLixT", "SIZE", "ViewXpC2", "0")
		ViewXFC2 = GetSetting("nordaLixT", "SIZE", "ViewXFC2", "0")
		
		ViewXpR = GetSetting("nordaLixT", "SIZE", "ViewXpR", "0")
		ViewXFR = GetSetting("nordaLixT", "SIZE", "ViewXFR", "0")
		ViewXpL = GetSetting("nordaLixT", "SIZE", "ViewXpL", "0")
		ViewXFL = GetSetting("nordaLixT", "SIZE", "ViewXFL", "0")
		
		ViewXpT = GetSetting("nordaLixT", "SIZE", "ViewXpT", "0")
		ViewXFT = GetSetting("nordaLixT", "SIZE", "ViewXFT", "0")
		ViewXpT2 = GetSetting("nordaLixT", "SIZE", "ViewXpT2", "0")
		ViewXFT2 = GetSetting("nordaLixT", "SIZE", "ViewXFT2", "0")
		
		ViewXFT3 = GetSetting("nordaLixT", "SIZE", "ViewXFT3", "0")
		' A missing or zero value falls back to ViewXFT, and the fallback is saved so later runs
		' read it directly.
		If ViewXFT3 = 0 Then
			ViewXFT3 = ViewXFT
			SaveSetting("nordaLixT", "SIZE", "ViewXFT3", ViewXFT)
		End If
		
		
		ViewXpTK = GetSetting("nordaLixT", "SIZE", "ViewXpTK", "0")
		ViewXFTK = GetSetting("nordaLixT", "SIZE", "ViewXFTK", "0")
		'教科書
		ViewXpTV = GetSetting("nordaLixT", "SIZE", "ViewXpTV3", "0")
		ViewXFTV = GetSetting("nordaLixT", "SIZE", "ViewXFTV3", "0")
		
		'独自ページ数
		ViewXpT3V = GetSetting("nordaLixT", "SIZE", "ViewXpTV", "0")
		If ViewXpTV = 0 Then
			ViewXpTV = ViewXpTV
			SaveSetting("nordaLixT", "SIZE", "ViewXpTV3", ViewXpTV)
		End If
		If ViewXFTV = 0 Then
			ViewXFTV = ViewXFTV
			SaveSetting("nordaLixT", "SIZE", "ViewXFTV3", ViewXFTV)
		End If
		
		'独自ページ数
		If ViewXpT3V = 0 Then
			ViewXpT3V = gintDay * 200
			SaveSetting("nordaLixT", "SIZE", "ViewXpTV", gintDay * 200)
		End If
		
		ViewXFT3V = GetSetting("nordaLixT", "SIZE", "ViewXFTV", "0")
		
		ViewXpV = GetSetting("nordaLixT", "SIZE", "ViewXpV", "0")
		ViewXFV = GetSetting("nordaLixT", "SIZE", "ViewXFV", "0")
		ViewXpVT = GetSetting("nordaLixT", "SIZE", "ViewXpVT", "0")
		ViewXFVT = GetSetting("nordaLixT", "SIZE", "ViewXFVT", "0")
		ViewXpS = GetSetting("nordaLixT", "SIZE", "ViewXpS", "0")
		ViewXFS = GetSetting("nordaLixT", "SIZE", "ViewXFS", "0")
		
		ViewYpC = GetSetting("nordaLixT", "SIZE", "ViewYpC", "0")
		ViewYFC = GetSetting("nordaLixT", "SIZE", "ViewYFC", "0")
		ViewYpC2 = GetSetting("nordaLixT", "SIZE", "ViewYpC2", "0")
		ViewYFC2 = GetSetting("nordaLixT", "SIZE", "ViewYFC2", "0")
		ViewYpR = GetSetting("nordaLixT", "SIZE", "ViewYpR", "0")
		ViewYFR = GetSetting("nordaLixT", "SIZE", "ViewYFR", "0")
		ViewYpL = GetSetting("nordaLixT", "SIZE", "ViewYpL", "0")
		ViewYFL = GetSetting("nordaLixT", "SIZE", "ViewYFL", "0")
		ViewYpT = GetSetting("nordaLixT", "SIZE", "ViewYpT", "0")
		ViewYFT = GetSetting("nordaLixT", "SIZE", "ViewYFT", "0")
		
		ViewYpT2 = GetSetting("nordaLixT", "SIZE", "ViewYpT2", "0")
		ViewYFT2 = GetSetting("nordaLixT", "SIZE", "ViewYFT2", "0")
		
		' The default argument already supplies ViewYpT when the key is missing. The zero checks
		' below also cover a stored 0, and they write the fallback back.
		ViewYpT3 = GetSetting("nordaLixT", "SIZE", "ViewYpT3", ViewYpT)
		ViewYFT3 = GetSetting("nordaLixT", "SIZE", "ViewYFT3", ViewYFT)
		If ViewYpT3 = 0 Then
			ViewYpT3 = ViewYpT
			SaveSetting("nordaLixT", "SIZE", "ViewYpT3", ViewYpT)
		End If
		If ViewYFT3 = 0 Then
			ViewYFT3 = ViewYFT
			SaveSetting("nordaLixT", "SIZE", "ViewYFT3", ViewYFT)
		End If
		
		
		ViewYpTK = GetSetting("nordaLixT", "SIZE", "ViewYpTK", "0")
		ViewYFTK = GetSetting("nordaLixT", "SIZE", "ViewYFTK", "0")
		'教科書
		ViewYpTV = GetSetting("nordaLixT", "SIZE", "ViewYpTV", "0")
		ViewYFTV = GetSetting("nordaLixT", "SIZE", "ViewYFTV", "0")
		
		
		'独自ページ数
		ViewYpT3V = GetSetting("nordaLixT", "SIZE", "ViewYpT3V", ViewYpTV)
		ViewYFT3V = GetSetting("nordaLixT", "SIZE", "ViewYFT3V", ViewYFTV)
		If ViewYpT3V = 0 Then
			ViewYpT3V = ViewYpTV
			SaveSetting("nordaLixT", "SIZE", "ViewYpT3V", ViewYpTV)
		End If
		If ViewYFT3V = 0 Then
			ViewYFT3V = ViewYFTV
			SaveSetting("nordaLixT", "SIZE", "ViewYFT3V", ViewYFTV)
		End If
		
		'教科書以外
		ViewYpV = GetSetting("nordaLixT", "SIZE", "ViewYpV", "0")
		ViewYFV = GetSetting("nordaLixT", "SIZE", "ViewYFV", "0")
		ViewYpVT = GetSetting("nordaLixT", "SIZE", "ViewYpVT", "0")
		ViewYFVT = GetSetting("nordaLixT", "SIZE", "ViewYFVT", "0")
		ViewYpS = GetSetting("nordaLixT", "SIZE", "ViewYpS", "0")
		ViewYFS = GetSetting("nordaLixT", "SIZE", "ViewYFS", "0")
		'シラバス表示の横幅
		ViewSXPic = GetSetting("nordaLixT", "SIZE", "ViewSXPic", "3980")
		'シラバス表示の縦幅
		ViewSYPic = GetSetting("nordaLixT", "SIZE", "ViewSYPic", "2720")
		
		ViewNFont = GetSetting("nordaLixT", "SIZE", "ViewNFont", "6")
		SViewFLG = GetSetting("nordaLixT", "OPTION", "SVIEWFLG", "0")
		' The defaults for both ratios are 10.
		gintFontRatio = GetSetting("nordaLixT", "SIZE", "FontRatio", "10")
		gintFontRatiov2 = GetSetting("nordaLixT", "SIZE", "FontRatiov2", "10")
		
		' The MojFLG flags start at 0 on every run and aren't read from settings. The RyakFLG
		' flags below persist.
		MojFLGC = 0
		MojFLGR = 0
		MojFLGL = 0
		MojFLGT = 0
		
		RyakFLGC = GetSetting("nordaLixT", "SIZE", "RyakFLGC", "0")
		RyakFLGR = GetSetting("nordaLixT", "SIZE", "RyakFLGR", "0")
		RyakFLGL = GetSetting("nordaLixT", "SIZE", "RyakFLGL", "0")
		RyakFLGT = GetSetting("nordaLixT", "SIZE", "RyakFLGT", "0")
		
		' An empty default means no name is stored.
		GstrNameOfHelpP = GetSetting("nordaLixT", "USER", "NameOfHelp", "")
		
		' Clears the popup selection indexes and cut flags so no earlier selection survives.
		' gintNOKORISJ starts at -1 rather than 0.
		popCINDEX = 0
		popRINDEX = 0
		popLINDEX = 0
		popTINDEX = 0
		popJINDEX = 0
		popSINDEX = 0
		popSAINDEX = 0
		popSENNO = 0
		cutCFLG = 0
		cutRFLG = 0
		cutLFLG = 0
		cutTFLG = 0
		cutJFLG = 0
		cutSFLG = 0
		cutSAFLG = 0
		gintNOKORISJ = -1
		
		' Message texts: a printer error asking to clear it and retry, notice that file output has
		' finished, and a file-processing error that stops output.
		printErr = "印刷の際にプリンタでエラーが発生しました。エラーを解除してから再試行してください"
		printEnd = "ファイルへの出力が終了しました"
		printErr2 = "ファイルの処理でエラーが発生しました。出力を中止します"
		
		' Slot 0 counts the enabled items, so it must start at 0 before the loop adds to it.
		gintGakujiOpt(0).iNum = 0
		' Keys 1 to 21 each hold a display order. Any value above 0 turns that item on and is
		' counted in slot 0's iNum. Trim(I) turns the number into a key without the leading space
		' that Str would add.
		For I = 1 To 21
			' The registry section name ends with gstrCSVReg, so each value of it keeps its own
			' set of orders.
			gintGakujiOpt(I).iJUN = GetSetting("nordaLixT", "GAKUJI" & gstrCSVReg, Trim(I), "0")
			' A stored value of 0 or below counts as off and is normalized to 0.
			If gintGakujiOpt(I).iJUN > 0 Then
				gintGakujiOpt(I).FLG = 1
				gintGakujiOpt(0).iNum = gintGakujiOpt(0).iNum + 1
			Else
				gintGakujiOpt(I).FLG = 0
				gintGakujiOpt(I).iJUN = 0
			End If
		Next I
		' If nothing is stored, items 1 and 3 to 8 are turned on with orders 1 to 7, so iNum is 7.
		' Item 2 and items 9 to 21 stay off.
		If gintGakujiOpt(0).iNum = 0 Then
			gintGakujiOpt(0).iNum = 7
			gintGakujiOpt(1).iJUN = 1
			gintGakujiOpt(1).FLG = 1
			gintGakujiOpt(3).iJUN = 2
			gintGakujiOpt(3).FLG = 1
			gintGakujiOpt(4).iJUN = 3
			gintGakujiOpt(4).FLG = 1
			gintGakujiOpt(5).iJUN = 4
			gintGakujiOpt(5).FLG = 1
			gintGakujiOpt(6).iJUN = 5
			gintGakujiOpt(6).FLG = 1
			gintGakujiOpt(7).iJUN = 6
			gintGakujiOpt(7).FLG = 1
			gintGakujiOpt(8).iJUN = 7
			gintGakujiOpt(8).FLG = 1
		End If
		' Slot 0's FLG holds the RENZOKU setting rather than an item's on/off state.
		gintGakujiOpt(0).FLG = GetSetting("nordaLixT", "GAKUJI" & gstrCSVReg, "RENZOKU", "0")
		
		' These print options come from a section suffixed with gstrPrtReg, and each defaults to
		' 0.
		gintFRAME = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FRAME", "0")
		gintSenflg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Senflg", "0")
		gintSenClsflg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "SenClsflg", "0")
		' Clears any error left by the statements skipped under On Error Resume Next.
		Err.Clear()


	
		
	End Sub
	End Module
