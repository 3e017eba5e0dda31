' Loads a saved timetable data file, written as sequential comma-delimited fields, into the
' module's global tables, replacing what they held. It reads a versioned header, then tagged
' sections in a fixed order: head settings, options, the class, room, lesson and teacher tables,
' two kinds of lesson records, and then one timetable grid per class, room, lesson and teacher.
' Each table is resized to its count plus one, initialized, and filled from entry 0. References to
' other tables are then reset to 0 when out of range, so the referenced tables must already be
' loaded. A module flag blocks re-entry, and every runtime error goes to one handler that shows a
' message, returns the error number and closes the file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Module fileinout
	''' <summary>
	''' Re-entry guard. It is set for the whole load and cleared on both the success path and the
	''' error path.
	''' </summary>
	Private getIdeFile3Running As Boolean
	''' <summary>
	''' Return value for a completed load, or for a call skipped by the guard. Any other result is a
	''' runtime error number.
	''' </summary>
	Private Const SUCCESS As Short = 0
	''' <summary>
	''' The second header value in the file must equal this, or the load stops with error 1099.
	''' </summary>
	Private gintBackVersion As Integer
	
	''' <summary>
	''' Returns SUCCESS or the Err.Number that stopped the load. The tables read before a failure
	''' stay replaced.
	''' </summary>
	Function funGetIdeFile3(ByVal FileName As String) As Short
		Dim intFileNo, s As Short
		Dim intWork, intDummy1, intDummy2 As Integer
		Dim j, n As Integer
		Dim x, y As Short
		Dim Code As String
		Dim work3 As String
		Dim work5 As String
		Dim work6 As String
		Dim intDummy3 As Integer
		Dim work2 As String
		Dim work1 As String
		
		' If getIdeFile3Running is already True, this returns SUCCESS at once without opening the file.
		funGetIdeFile3 = SUCCESS
		If getIdeFile3Running Then Exit Function
		getIdeFile3Running = True
		' Runtime errors and the Err.Raise(1099) format checks all jump to ERR_Renamed, which also
		' closes the file.
		On Error GoTo ERR_Renamed
		
		'ヴァージョンチェック
		funGetIdeFile3 = SUCCESS
		
		' FreeFile returns a number of at least 1, so the handler's intFileNo > 0 test tells
		' whether a file number was taken.
		intFileNo = FreeFile
		FileOpen(intFileNo, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
		
		' Called before any field is read, so the tables are reset even if the file then proves
		' unreadable.
		subInitTBL()
		' The header holds six fields in order: a skipped value, the version, a skipped value, the
		' save date, the save time and a skipped value. The version is checked only after all six
		' are read.
		Input(intFileNo, intDummy1)
		Input(intFileNo, intWork)
		Input(intFileNo, intDummy2)
		Input(intFileNo, work5)
		Input(intFileNo, work6)
		Input(intFileNo, intDummy3)
		If intWork <> gintBackVersion Then Err.Raise(1099)
        定義.gSavedDate = work5
        定義.gSavedTime = work6
		
		
		' Each section starts with a text marker and an integer. Here the integer goes into
		' intWork only to advance the stream, and it is overwritten before use.
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		If work2 <> "HEAD:" Then Err.Raise(1099)
		
		Input(intFileNo, gintGakko(1))
		Input(intFileNo, gintGakko(2))
		Input(intFileNo, gintGakko(3))
		Input(intFileNo, gintGakko(4))
		Input(intFileNo, gintGakko(5))
		Input(intFileNo, gintGakko(6))
		Input(intFileNo, gstrGName)
		Input(intFileNo, gstrJName)
		' gintDay and gintHour bound the day and hour loops of the four timetable sections. The
		' name lists are always 14 day names and 16 hour names, whatever those counts are.
		Input(intFileNo, gintHiruyasumi)
		Input(intFileNo, gintDay)
		Input(intFileNo, gstrDay(1))
		Input(intFileNo, gstrDay(2))
		Input(intFileNo, gstrDay(3))
		Input(intFileNo, gstrDay(4))
		Input(intFileNo, gstrDay(5))
		Input(intFileNo, gstrDay(6))
		Input(intFileNo, gstrDay(7))
		Input(intFileNo, gstrDay(8))
		Input(intFileNo, gstrDay(9))
		Input(intFileNo, gstrDay(10))
		Input(intFileNo, gstrDay(11))
		Input(intFileNo, gstrDay(12))
		Input(intFileNo, gstrDay(13))
		Input(intFileNo, gstrDay(14))
		Input(intFileNo, gintHour)
		Input(intFileNo, gstrHour(1))
		Input(intFileNo, gstrHour(2))
		Input(intFileNo, gstrHour(3))
		Input(intFileNo, gstrHour(4))
		Input(intFileNo, gstrHour(5))
		Input(intFileNo, gstrHour(6))
		Input(intFileNo, gstrHour(7))
		Input(intFileNo, gstrHour(8))
		Input(intFileNo, gstrHour(9))
		Input(intFileNo, gstrHour(10))
		Input(intFileNo, gstrHour(11))
		Input(intFileNo, gstrHour(12))
		Input(intFileNo, gstrHour(13))
		Input(intFileNo, gstrHour(14))
		Input(intFileNo, gstrHour(15))
		Input(intFileNo, gstrHour(16))
		
		'------------------------------------------------------------------------------
		Input(intFileNo, work2)
		' Clone gives gintKihon its own copy of the matrix rather than the array inside the value
		' returned by fstriNMExpand. The same pattern is used for every iOPT below.
		gintKihon.iNM = fstriNMExpand(work2).iNM.Clone
		
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		If work2 <> "OPTION:" Then Err.Raise(1099)
		Input(intFileNo, gintOPTKamMAX)
		' The bound is inclusive, so gintOPTKamMAX = 2 reads rows 0, 1 and 2, which is 12 values.
		For j = 0 To gintOPTKamMAX
			Input(intFileNo, gintOPTKam(0, j))
			Input(intFileNo, gintOPTKam(1, j))
			Input(intFileNo, gintOPTKam(2, j))
			Input(intFileNo, gintOPTKam(3, j))
		Next 
		Input(intFileNo, gintSIKO)
		Input(intFileNo, gintABC)
		Input(intFileNo, gintONAJI)
		Input(intFileNo, gintOPTMAX)
		Input(intFileNo, gintOPTREN)
		Input(intFileNo, gintOPTGOZEN)
		Input(intFileNo, gintOPTYOKO)
		' This intWork value is kept and decides gintOBIFLG after the three strings that follow
		' are read.
		Input(intFileNo, intWork)
		Input(intFileNo, gintOPTRENBRK)
		Input(intFileNo, gintTeachMASK)
		
		' ==== イデアのＡＩ時間割にする =========
		Input(intFileNo, work2)
		Input(intFileNo, work3)
		Input(intFileNo, work1)
		' Only the first of the three strings is stored, as the gintMASK matrix.
		gintMASK.iNM = fstriNMExpand(work2).iNM.Clone
		' When the file holds 0, the current gintOBIFLG is forced negative: 3 becomes -3 and -3
		' stays -3. Any other value replaces it, so 5 gives 5.
		If intWork = 0 Then
			gintOBIFLG = -Math.Abs(gintOBIFLG)
		Else
			gintOBIFLG = intWork
		End If
		
		'======授業日数テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintClass)
		If work2 <> "CLASS:" Then Err.Raise(1099)
		' The table gets gintClass + 2 slots, and all are initialized. Only 0..gintClass are read,
		' so for gintClass = 3 slots 0 to 3 come from the file and slot 4 stays initialized only.
		ReDim Class_Renamed(gintClass + 1)
		For j = 0 To gintClass + 1
			Class_Renamed(j).Initialize()
		Next 
		' Each class record is 12 fields, the last being the option string. strZoku4 is not stored
		' in the file for classes and is blanked.
		For j = 0 To gintClass
			Input(intFileNo, Class_Renamed(j).intNum)
			Input(intFileNo, Class_Renamed(j).strName)
			Input(intFileNo, Class_Renamed(j).strName1)
			Input(intFileNo, Class_Renamed(j).strName2)
			Input(intFileNo, Class_Renamed(j).strsCHOOL)
			Input(intFileNo, Class_Renamed(j).intRoom)
			Input(intFileNo, Class_Renamed(j).intLEN)
			Input(intFileNo, Class_Renamed(j).strZoku1)
			Input(intFileNo, Class_Renamed(j).strZoku2)
			Input(intFileNo, Class_Renamed(j).strZoku3)
			Input(intFileNo, Class_Renamed(j).iLock)
			Input(intFileNo, work2)
            定義.Class_Renamed(j).strZoku4 = ""
			Class_Renamed(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
            ' ilColorJunCONV is passed the option matrix along with the lngColor and intPRTJun
            ' fields. The colour flag test after the loop reads entry 0's lngColor.
            colorSet.ilColorJunCONV(Class_Renamed(j).iOPT, Class_Renamed(j).lngColor, Class_Renamed(j).intPRTJun)
		Next 
		' Entry 0 decides the table-wide colour flag, and after that its three names are blanked.
		' The room, lesson, teacher and selection tables repeat this pattern.
		If Class_Renamed(0).lngColor > 0 Then
			gintCColorFlg = 1
		Else
			gintCColorFlg = 0
		End If
		
        定義.Class_Renamed(0).strName = ""
        定義.Class_Renamed(0).strName1 = ""
        定義.Class_Renamed(0).strName2 = ""
		
		'======場所テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintRoom)
		If work2 <> "ROOM:" Then Err.Raise(1099)
		ReDim Room(gintRoom + 1)
		For j = 0 To gintRoom + 1
			Room(j).Initialize()
		Next 
		' Room records have the same 12-field layout as class records.
		For j = 0 To gintRoom
			Input(intFileNo, Room(j).intNum)
			Input(intFileNo, Room(j).strName)
			Input(intFileNo, Room(j).strName1)
			Input(intFileNo, Room(j).strName2)
			Input(intFileNo, Room(j).strsCHOOL)
			Input(intFileNo, Room(j).intRoom)
			Input(intFileNo, Room(j).intLEN)
			Input(intFileNo, Room(j).strZoku1)
			Input(intFileNo, Room(j).strZoku2)
			Input(intFileNo, Room(j).strZoku3)
			Input(intFileNo, Room(j).iLock)
			Input(intFileNo, work2)
            定義.Room(j).strZoku4 = ""
			Room(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
            colorSet.ilColorJunCONV(Room(j).iOPT, Room(j).lngColor, Room(j).intPRTJun)
		Next 
		If Room(0).lngColor > 0 Then
			gintRColorFlg = 1
		Else
			gintRColorFlg = 0
		End If
		
        定義.Room(0).strName = ""
        定義.Room(0).strName1 = ""
        定義.Room(0).strName2 = ""
		
		
		'======講座テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintLesson)
		If work2 <> "LESSON:" Then Err.Raise(1099)
		ReDim Lesson(gintLesson + 1)
		For j = 0 To gintLesson + 1
			Lesson(j).Initialize()
		Next 
		For j = 0 To gintLesson
			Input(intFileNo, Lesson(j).intNum)
			Input(intFileNo, Lesson(j).strName)
			Input(intFileNo, Lesson(j).strName1)
			Input(intFileNo, Lesson(j).strName2)
			Input(intFileNo, Lesson(j).strsCHOOL)
			Input(intFileNo, Lesson(j).intRoom)
			Input(intFileNo, Lesson(j).intLEN)
			Input(intFileNo, Lesson(j).strZoku1)
			Input(intFileNo, Lesson(j).strZoku2)
			Input(intFileNo, Lesson(j).strZoku3)
			Input(intFileNo, Lesson(j).iLock)
			Input(intFileNo, work2)
			' Rooms are loaded before lessons, so gintRoom is already final here. A room number
			' past it becomes 0, while negative values are left as read.
			If Lesson(j).intRoom > gintRoom Then
				Lesson(j).intRoom = 0
			End If
			Lesson(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
            colorSet.ilColorJunCONV(Lesson(j).iOPT, Lesson(j).lngColor, Lesson(j).intPRTJun)
			' Both values come from row 0 of the option matrix. Column 7 minus one must be 0 or 1:
			' 1 gives 0, 2 gives 1, and 0 or 3 give -1 or 2, which are reset to 0.
			Lesson(j).intNOCount = Lesson(j).iOPT.iNM(0, 8)
			Lesson(j).int2PerDay = Lesson(j).iOPT.iNM(0, 7) - 1
			If Lesson(j).int2PerDay < 0 Or Lesson(j).int2PerDay > 1 Then
				Lesson(j).int2PerDay = 0
			End If
		Next 
		If Lesson(0).lngColor > 0 Then
			gintLColorFlg = 1
		Else
			gintLColorFlg = 0
		End If
        定義.Lesson(0).strName = ""
        定義.Lesson(0).strName1 = ""
        定義.Lesson(0).strName2 = ""
		
		'======職員テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintTeach)
		If work2 <> "TEACH:" Then Err.Raise(1099)
		ReDim Teach(gintTeach + 1)
		For j = 0 To gintTeach + 1
			Teach(j).Initialize()
		Next 
		' Teacher records are 17 fields. They add strZoku4 to strZoku6 and three option values
		' before the lock and option string.
		For j = 0 To gintTeach
			Input(intFileNo, Teach(j).intNum)
			Input(intFileNo, Teach(j).strName)
			Input(intFileNo, Teach(j).strName1)
			Input(intFileNo, Teach(j).strName2)
			Input(intFileNo, Teach(j).strsCHOOL)
			Input(intFileNo, Teach(j).intRoom)
			Input(intFileNo, Teach(j).intLEN)
			Input(intFileNo, Teach(j).strZoku1)
			Input(intFileNo, Teach(j).strZoku2)
			Input(intFileNo, Teach(j).strZoku3)
			Input(intFileNo, Teach(j).strZoku4)
			Input(intFileNo, Teach(j).strZoku5)
			Input(intFileNo, Teach(j).strZoku6)
			Input(intFileNo, Teach(j).optRENZOK)
			Input(intFileNo, Teach(j).optMAX)
			Input(intFileNo, Teach(j).optMASK)
			Input(intFileNo, Teach(j).iLock)
			Input(intFileNo, work2)
			Teach(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
			' A length of 0 is stored as 1.
			If Teach(j).intLEN = 0 Then
				Teach(j).intLEN = 1
			End If
			' A teacher's intRoom is checked against the class count, not the room count, so
			' classes must be loaded first. With gintClass = 5, a value of 6 becomes 0.
			If Teach(j).intRoom > gintClass Then
				Teach(j).intRoom = 0
			End If
            colorSet.ilColorJunCONV(Teach(j).iOPT, Teach(j).lngColor, Teach(j).intPRTJun)
		Next 
		If Teach(0).lngColor > 0 Then
			gintTColorFlg = 1
		Else
			gintTColorFlg = 0
		End If
		
        定義.Teach(0).strName = ""
        定義.Teach(0).strName1 = ""
        定義.Teach(0).strName2 = ""
		
		'======選択授業テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintSJyugyo)
		If work2 <> "SJYUGYO:" Then Err.Raise(1099)
		ReDim Sentaku(gintSJyugyo + 1)
		For j = 0 To gintSJyugyo + 1
			Sentaku(j).Initialize()
		Next 
		For j = 0 To gintSJyugyo
			' y records whether any reference in this record was reset. If so, the day and hour of
			' all its scheduled slots are cleared below.
			y = 0
            Input(intFileNo, Sentaku(j).intNum)
            Input(intFileNo, Sentaku(j).strName)
            Input(intFileNo, Sentaku(j).strName1)
            Input(intFileNo, Sentaku(j).strName2)
			Input(intFileNo, Sentaku(j).iLock)
			Input(intFileNo, work2)
			Sentaku(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
			Input(intFileNo, Sentaku(j).intCRLTMAX)
			' CRLT runs over 0..intCRLTMAX inclusive, and only entries from 1 on are
			' range-checked. Each entry reads six fields, including the JName string.
			For n = 0 To Sentaku(j).intCRLTMAX
				Input(intFileNo, Sentaku(j).CRLT(n).intC)
				Input(intFileNo, Sentaku(j).CRLT(n).intL)
				Input(intFileNo, Sentaku(j).CRLT(n).intR)
				Input(intFileNo, Sentaku(j).CRLT(n).intT)
				Input(intFileNo, Sentaku(j).CRLT(n).jFlg)
				Input(intFileNo, Sentaku(j).JName(n))
				If n > 0 Then
					' A reference must lie in 1..count. With gintClass = 5, an intC of 7 or 0
					' becomes 0 and sets y.
					If Sentaku(j).CRLT(n).intC > gintClass Or Sentaku(j).CRLT(n).intC <= 0 Then
						Sentaku(j).CRLT(n).intC = 0
						y = 1
					End If
					If Sentaku(j).CRLT(n).intR > gintRoom Or Sentaku(j).CRLT(n).intR <= 0 Then
						Sentaku(j).CRLT(n).intR = 0
						y = 1
					End If
					If Sentaku(j).CRLT(n).intL > gintLesson Or Sentaku(j).CRLT(n).intL <= 0 Then
						Sentaku(j).CRLT(n).intL = 0
						y = 1
					End If
					If Sentaku(j).CRLT(n).intT > gintTeach Or Sentaku(j).CRLT(n).intT <= 0 Then
						Sentaku(j).CRLT(n).intT = 0
						y = 1
					End If
				End If
			Next 
			Input(intFileNo, Sentaku(j).JYU.numMAX)
			' Slots are 1-based, so numMAX = 0 reads no slots. All five fields are still read
			' before any clearing, which keeps the stream aligned.
			For n = 1 To Sentaku(j).JYU.numMAX
				Input(intFileNo, Sentaku(j).JYU.intDnum(n))
				Input(intFileNo, Sentaku(j).JYU.intHnum(n))
				Input(intFileNo, Sentaku(j).JYU.intHOPT(n))
				Input(intFileNo, Sentaku(j).JYU.intJnum(n))
				Input(intFileNo, Sentaku(j).JYU.intKnum(n))
				' Only the day and hour numbers are cleared. The other three slot fields keep
				' their file values.
				If y > 0 Then
					Sentaku(j).JYU.intDnum(n) = 0
					Sentaku(j).JYU.intHnum(n) = 0
				End If
			Next 
            colorSet.ilColorJunCONV(Sentaku(j).iOPT, Sentaku(j).lngColor, Sentaku(j).intPRTJun)
		Next 
		If Sentaku(0).lngColor > 0 Then
			gintSColorFlg = 1
		Else
			gintSColorFlg = 0
		End If
		
        定義.Sentaku(0).strName = ""
        定義.Sentaku(0).strName1 = ""
        定義.Sentaku(0).strName2 = ""
		
		'======授業テーブル格納
		Input(intFileNo, work2)
		Input(intFileNo, gintJyugyo)
		If work2 <> "JUGYO:" Then Err.Raise(1099)
		ReDim JUGYO(gintJyugyo + 1)
		For j = 0 To gintJyugyo + 1
			JUGYO(j).Initialize()
		Next 
		For j = 0 To gintJyugyo
			y = 0
            Input(intFileNo, JUGYO(j).intNum)
            Input(intFileNo, JUGYO(j).strName)
            Input(intFileNo, JUGYO(j).strName1)
            Input(intFileNo, JUGYO(j).strName2)
			Input(intFileNo, JUGYO(j).iLock)
			Input(intFileNo, work2)
			JUGYO(j).iOPT.iNM = fstriNMExpand(work2).iNM.Clone
			Input(intFileNo, JUGYO(j).CRLT.intC)
			Input(intFileNo, JUGYO(j).CRLT.intL)
			Input(intFileNo, JUGYO(j).CRLT.intR)
			Input(intFileNo, JUGYO(j).CRLT.intT)
			Input(intFileNo, JUGYO(j).CRLT.jFlg)
			' Unlike the selection records, this check also covers entry 0. Its CRLT is zeroed
			' outright after the loop anyway.
			If JUGYO(j).CRLT.intC > gintClass Or JUGYO(j).CRLT.intC <= 0 Then
				JUGYO(j).CRLT.intC = 0
				y = 1
			End If
			If JUGYO(j).CRLT.intR > gintRoom Or JUGYO(j).CRLT.intR <= 0 Then
				JUGYO(j).CRLT.intR = 0
				y = 1
			End If
			If JUGYO(j).CRLT.intL > gintLesson Or JUGYO(j).CRLT.intL <= 0 Then
				JUGYO(j).CRLT.intL = 0
				y = 1
			End If
			If JUGYO(j).CRLT.intT > gintTeach Or JUGYO(j).CRLT.intT <= 0 Then
				JUGYO(j).CRLT.intT = 0
				y = 1
			End If
			Input(intFileNo, JUGYO(j).JYU.numMAX)
			For n = 1 To JUGYO(j).JYU.numMAX
				Input(intFileNo, JUGYO(j).JYU.intDnum(n))
				Input(intFileNo, JUGYO(j).JYU.intHnum(n))
				Input(intFileNo, JUGYO(j).JYU.intHOPT(n))
				Input(intFileNo, JUGYO(j).JYU.intJnum(n))
				Input(intFileNo, JUGYO(j).JYU.intKnum(n))
				If y > 0 Then
					JUGYO(j).JYU.intDnum(n) = 0
					JUGYO(j).JYU.intHnum(n) = 0
				End If
			Next 
		Next 
        定義.JUGYO(0).strName = ""
        定義.JUGYO(0).strName1 = ""
        定義.JUGYO(0).strName2 = ""
		' Entry 0's references are cleared whatever the file held.
		JUGYO(0).CRLT.intC = 0
		JUGYO(0).CRLT.intR = 0
		JUGYO(0).CRLT.intL = 0
		JUGYO(0).CRLT.intT = 0
		
		'======クラス時間割
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		If work2 <> "J-CLASS:" Then Err.Raise(1099)
		' Every timetable keeps two parallel arrays of the same size. InClass gets the counts,
		' intNum and intKnum, while InClass2 gets intJnum, intHOPT and the six per-cell bad
		' values. The room, lesson and teacher grids repeat this layout.
		ReDim InClass(gintClass + 1)
		ReDim InClass2(gintClass + 1)
		For j = 0 To gintClass + 1
			InClass(j).Initialize()
            定義.InClass2(j).Initialize()
		Next 
		For j = 0 To gintClass
			For x = 0 To gintDay
				For s = 0 To gintHour
					' The count is read into intNum(0), and VB fixes the For bound from it once.
					' The n = 0 pass then reads intNum(0) again, so a count of 2 reads three
					' groups of four values.
					Input(intFileNo, InClass(j).DDHH(x, s).intNum(0))
					For n = 0 To InClass(j).DDHH(x, s).intNum(0)
						Input(intFileNo, InClass(j).DDHH(x, s).intNum(n))
						Input(intFileNo, InClass(j).DDHH(x, s).intKnum(n))
                        Input(intFileNo, InClass2(j).DDHH(x, s).intJnum(n))
                        Input(intFileNo, InClass2(j).DDHH(x, s).intHOPT(n))
					Next 
					' Six values per cell follow the entries, whatever the entry count.
					Input(intFileNo, InClass2(j).DDHH(x, s).iBADCount)
					Input(intFileNo, InClass2(j).DDHH(x, s).iBadFLG1)
					Input(intFileNo, InClass2(j).DDHH(x, s).iBadFLG2)
					Input(intFileNo, InClass2(j).DDHH(x, s).iBadFLG3)
					Input(intFileNo, InClass2(j).DDHH(x, s).iBadFLG4)
					Input(intFileNo, InClass2(j).DDHH(x, s).iBadFLG5)
				Next 
			Next 
		Next 
		'======場所時間割
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		' The marker comparison is case-sensitive, so "J-ROOM:" would raise 1099.
		If work2 <> "J-Room:" Then Err.Raise(1099)
		ReDim InRoom(gintRoom + 1)
		ReDim InRoom2(gintRoom + 1)
		For j = 0 To gintRoom + 1
			InRoom(j).Initialize()
            定義.InRoom2(j).Initialize()
		Next 
		For j = 0 To gintRoom
			For x = 0 To gintDay
				For s = 0 To gintHour
					Input(intFileNo, InRoom(j).DDHH(x, s).intNum(0))
					For n = 0 To InRoom(j).DDHH(x, s).intNum(0)
						Input(intFileNo, InRoom(j).DDHH(x, s).intNum(n))
						Input(intFileNo, InRoom(j).DDHH(x, s).intKnum(n))
                        Input(intFileNo, InRoom2(j).DDHH(x, s).intJnum(n))
                        Input(intFileNo, InRoom2(j).DDHH(x, s).intHOPT(n))
					Next 
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBADCount)
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBadFLG1)
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBadFLG2)
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBadFLG3)
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBadFLG4)
                    Input(intFileNo, InRoom2(j).DDHH(x, s).iBadFLG5)
				Next 
			Next 
		Next 
		'======講座時間割
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		' The grid has gintLesson + 1 rows, each with (gintDay + 1) × (gintHour + 1) cells.
		If work2 <> "J-Lesson:" Then Err.Raise(1099)
		ReDim InLesson(gintLesson + 1)
		ReDim InLesson2(gintLesson + 1)
		For j = 0 To gintLesson + 1
			InLesson(j).Initialize()
            定義.InLesson2(j).Initialize()
		Next 
		For j = 0 To gintLesson
			For x = 0 To gintDay
				For s = 0 To gintHour
					Input(intFileNo, InLesson(j).DDHH(x, s).intNum(0))
					For n = 0 To InLesson(j).DDHH(x, s).intNum(0)
						Input(intFileNo, InLesson(j).DDHH(x, s).intNum(n))
						Input(intFileNo, InLesson(j).DDHH(x, s).intKnum(n))
                        Input(intFileNo, InLesson2(j).DDHH(x, s).intJnum(n))
                        Input(intFileNo, InLesson2(j).DDHH(x, s).intHOPT(n))
					Next 
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBADCount)
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBadFLG1)
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBadFLG2)
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBadFLG3)
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBadFLG4)
                    Input(intFileNo, InLesson2(j).DDHH(x, s).iBadFLG5)
				Next 
			Next 
		Next 
		'======職員時間割
		Input(intFileNo, work2)
		Input(intFileNo, intWork)
		' Teacher grids come last. Nothing follows them, so the file is closed right after.
		If work2 <> "J-Teach:" Then Err.Raise(1099)
		ReDim InTeach(gintTeach + 1)
		ReDim InTeach2(gintTeach + 1)
		For j = 0 To gintTeach + 1
			InTeach(j).Initialize()
            定義.InTeach2(j).Initialize()
		Next 
		For j = 0 To gintTeach
			For x = 0 To gintDay
				For s = 0 To gintHour
					Input(intFileNo, InTeach(j).DDHH(x, s).intNum(0))
					For n = 0 To InTeach(j).DDHH(x, s).intNum(0)
						Input(intFileNo, InTeach(j).DDHH(x, s).intNum(n))
						Input(intFileNo, InTeach(j).DDHH(x, s).intKnum(n))
                        Input(intFileNo, InTeach2(j).DDHH(x, s).intJnum(n))
                        Input(intFileNo, InTeach2(j).DDHH(x, s).intHOPT(n))
					Next 
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBADCount)
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBadFLG1)
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBadFLG2)
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBadFLG3)
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBadFLG4)
                    Input(intFileNo, InTeach2(j).DDHH(x, s).iBadFLG5)
				Next 
			Next 
		Next 
		
		FileClose(intFileNo)
		' Preserve keeps existing selection values for indexes that still exist. New slots start
		' at 0, and a smaller table drops the tail.
		ReDim Preserve gintSELClass(gintClass + 1)
		ReDim Preserve gintSELRoom(gintRoom + 1)
		ReDim Preserve gintSELLesson(gintLesson + 1)
		ReDim Preserve gintSELTeach(gintTeach + 1)
		' getIdeFile3Running is cleared here on success and at the end of the handler on failure.
		getIdeFile3Running = False
		
		' Forces a collection after the large arrays have been replaced.
		GC.Collect()
		
		Exit Function
		
ERR_Renamed: 
		' The handler first restores the default mouse pointer.
		SetMousePtr(gintMOUSE_DEFAULT)
		' The error number is kept as the result unless a Retry below resets it to SUCCESS.
		funGetIdeFile3 = Err.Number
		Select Case Err.Number
			Case 53
				' Most cases point gstrDESTPATH back at gstrDataFileName. The 1099 case leaves it
				' unchanged.
				gstrDESTPATH = gstrDataFileName
				Code = "指定されたファイルが見つかりません。"
				MsgBox(Code, MsgBoxStyle.Exclamation, "エラー")
				Application.DoEvents()
				Err.Clear()
			Case 55, 75
				gstrDESTPATH = gstrDataFileName
				Code = "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。"
				MsgBox(Code, MsgBoxStyle.Exclamation, "エラー")
				Application.DoEvents()
				Err.Clear()
			Case 57
				gstrDESTPATH = gstrDataFileName
				Code = "デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。"
				MsgBox(Code, MsgBoxStyle.Exclamation, "エラー")
				Application.DoEvents()
				Err.Clear()
			Case 61
				gstrDESTPATH = gstrDataFileName
				Code = "ディスクの空き容量が不足しています。"
				MsgBox(Code, MsgBoxStyle.Exclamation, "エラー")
				Application.DoEvents()
				Err.Clear()
			Case 62
				gstrDESTPATH = gstrDataFileName
				Code = "時間割データが壊れています。正しく読み込めませんでした。"
				MsgBox(Code, MsgBoxStyle.Exclamation, "エラー")
				Application.DoEvents()
				Err.Clear()
			Case 68, 71
				gstrDESTPATH = gstrDataFileName
				' Retry clears the error and resumes at the statement that failed, so the load
				' carries on from there. Cancel falls through to the file close and returns the
				' error number.
				If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
					funGetIdeFile3 = SUCCESS
					Err.Clear()
					Resume 
				End If
				System.Windows.Forms.Application.DoEvents()
				Err.Clear()
			Case 70, 73, 74, 76
				gstrDESTPATH = gstrDataFileName
				If MsgBox("ディスクが準備されていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
					funGetIdeFile3 = SUCCESS
					Err.Clear()
					Resume 
				End If
				System.Windows.Forms.Application.DoEvents()
				Err.Clear()
			Case 52, 64, 67
				gstrDESTPATH = gstrDataFileName
				MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
				System.Windows.Forms.Application.DoEvents()
				Err.Clear()
			' Raised by the version check or by any section marker that does not match.
			Case 1099
				MsgBox("指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
				System.Windows.Forms.Application.DoEvents()
				Err.Clear()
			' Any unlisted error, including a type mismatch while reading a field, ends here.
			Case Else
				MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
				gstrDESTPATH = gstrDataFileName
				System.Windows.Forms.Application.DoEvents()
				Err.Clear()
		End Select
		' Closes the file if one was opened. The guard is cleared on this path too, so a later
		' call can run.
		If intFileNo > 0 Then FileClose(intFileNo)
		getIdeFile3Running = False
	End Function
	
End Module
