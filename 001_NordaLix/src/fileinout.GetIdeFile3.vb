' Loads a saved timetable data file into the program's global tables by reading comma-separated
' values in a fixed order through the VB file-number API (FileOpen, then Input, then FileClose).
' The file is a chain of tagged sections (HEAD, OPTION, CLASS, ROOM, LESSON, TEACH, SJYUGYO,
' JUGYO, then the four J- grids), and each tag is checked before its records are read, so any
' miscount earlier shifts every later read. The counts read in the class, room, lesson and teacher
' sections size every later array and bound the range checks on the group and lesson records, so
' these sections must be read first. Each loaded grid for classes, rooms and teachers is also
' copied into a matching Hn table. FnJyugyosZero and subTeachHnClone are helpers that the main
' function calls after the lessons are read; all failures go to one handler that returns the error
' number and shows a message.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Module fileinout
	'    データファイル入出力関数群
	'    【戻り値】エラーコード（なければ0)
	Public Function funGetIdeFile3(ByRef FileName As String) As Integer
		
		Dim i, j, w As Integer
        Dim x, y As Integer
        Dim wkIntHead As Integer
        Dim wkIntALLOPT As Integer
        Dim wkInt1 As Integer
        Dim wkInt2 As Integer
        Dim wkInt3 As Integer
        Dim wkIntMSGID As String
        Dim wkOptOption As String
        Dim wkDate As String
        Dim wkTime As String
        Dim txtSUB As String
        Dim txtJcolor As String
        Dim wkOptRegFormat As String
        ' Buffer for the combined name field of each group entry; its text is later split into up
        ' to three names.
        Dim wkarray(48) As Char '1.19.3 3つ目の化学室が交換される不具合の修正

        ' Any failed Input, a bad CDate or a raised tag error jumps to fHndErrorHandler, which
        ' turns it into the return value.
        On Error GoTo fHndErrorHandler

		'完了フラグをたてる
		funGetIdeFile3 = 1
		If getIdeFile3Running = True Then
			Exit Function
		End If
		getIdeFile3Running = True
		
		' The current gstrOptReg is kept in wkOptRegFormat so that it can be put back after the
		' OPTION section is applied.
		subSetOptReg()
		wkOptRegFormat = gstrOptReg
		
		
		funGetIdeFile3 = 0
		' FreeFile gives the next unused file number, and the handler later uses that number to
		' close the file.
		wkIntHead = FreeFile
		
		FileOpen(wkIntHead, FileName, OpenMode.Input)

		' Tables are cleared only after FileOpen succeeds, so a missing or locked file leaves the
		' loaded data as it was.
		Call subInitTBL()

		Input(wkIntHead, wkIntALLOPT)
        Input(wkIntHead, wkInt1)
        Input(wkIntHead, wkInt2)
        Input(wkIntHead, wkDate)
        Input(wkIntHead, wkTime)
        Input(wkIntHead, wkInt3)
       
        ' The first value must be 2000; any other value raises 1098, which the handler reports as
        ' a wrong or damaged file.
        If wkIntALLOPT <> 2000 Then '2000 is EAI2000...ver2
            Err.Raise(1098)
        End If
        ' CDate throws on text it cannot parse, which lands in the handler's Case Else.
        gSavedDate = CDate(wkDate)
        gSavedTime = CDate(wkTime)
		' Each section starts with a tag string followed by a number; in this case the number is
		' read only to move past it.
		Input(wkIntHead, wkIntMSGID)
		Input(wkIntHead, wkIntALLOPT)
		
		If wkIntMSGID <> "HEAD:" Then
			Err.Raise(1099) 'ファイルのオープン中に不明なエラー
		End If
        Input(wkIntHead, gintGakko(1))
        Input(wkIntHead, gintGakko(2))
        Input(wkIntHead, gintGakko(3))
        Input(wkIntHead, gintGakko(4))
        Input(wkIntHead, gintGakko(5))
        Input(wkIntHead, gintGakko(6))
        Input(wkIntHead, gstrGName)
		Input(wkIntHead, gstrJName)
		Input(wkIntHead, gintHiruyasumi)
		Input(wkIntHead, gintDay)
		Input(wkIntHead, gstrDay(1))
		Input(wkIntHead, gstrDay(2))
		Input(wkIntHead, gstrDay(3))
		Input(wkIntHead, gstrDay(4))
		Input(wkIntHead, gstrDay(5))
		Input(wkIntHead, gstrDay(6))
		Input(wkIntHead, gstrDay(7))
		Input(wkIntHead, gstrDay(8))
		Input(wkIntHead, gstrDay(9))
		Input(wkIntHead, gstrDay(10))
		Input(wkIntHead, gstrDay(11))
		Input(wkIntHead, gstrDay(12))
		Input(wkIntHead, gstrDay(13))
		Input(wkIntHead, gstrDay(14))
		Input(wkIntHead, gintHour)
		Input(wkIntHead, gstrHour(1))
		Input(wkIntHead, gstrHour(2))
		Input(wkIntHead, gstrHour(3))
		Input(wkIntHead, gstrHour(4))
		Input(wkIntHead, gstrHour(5))
		Input(wkIntHead, gstrHour(6))
		Input(wkIntHead, gstrHour(7))
		Input(wkIntHead, gstrHour(8))
		Input(wkIntHead, gstrHour(9))
		Input(wkIntHead, gstrHour(10))
		Input(wkIntHead, gstrHour(11))
		Input(wkIntHead, gstrHour(12))
		Input(wkIntHead, gstrHour(13))
		Input(wkIntHead, gstrHour(14))
		Input(wkIntHead, gstrHour(15))
		Input(wkIntHead, gstrHour(16))
		
		' gintKihon is taken from the expanded options string that follows the sixteen period
		' names.
		Input(wkIntHead, wkOptOption)
		gintKihon = fstriNMExpand(wkOptOption) '1.03

		Input(wkIntHead, wkIntMSGID)
		Input(wkIntHead, wkIntALLOPT)
		If wkIntMSGID <> "OPTION:" Then
			Err.Raise(1099) 'ファイルのオープン中に不明なエラー
		End If
		' gintOPTKamMAX is an inclusive upper bound, so gintOPTKamMAX + 1 rows of four values are
		' read.
		Input(wkIntHead, gintOPTKamMAX)
		For j = 0 To gintOPTKamMAX
			Input(wkIntHead, gintOPTKam(0, j)) '　回数　時数
			Input(wkIntHead, gintOPTKam(1, j)) '　回数　時数
			Input(wkIntHead, gintOPTKam(2, j)) '　回数　時数
			Input(wkIntHead, gintOPTKam(3, j)) '　回数　時数
		Next j
		Input(wkIntHead, gintSIKO) '　指向する/しない
		Input(wkIntHead, gintABC) '　ＡＢＣ順に採用する/しない
		Input(wkIntHead, gintONAJI) '　教師重複をみつけたら採用しない
		Input(wkIntHead, gintOPTMAX) '　演算時間
		Input(wkIntHead, gintOPTREN) '　選択科目の連続
		Input(wkIntHead, gintOPTGOZEN) '　時数未達の仮採用
		Input(wkIntHead, gintOPTYOKO) '　クラス時数未達時の措置
		' This value is held in wkIntALLOPT until gintOBIFLG is set below.
		Input(wkIntHead, wkIntALLOPT) '「科目の数量を分割・協同は無視」
		Input(wkIntHead, gintOPTRENBRK) '　2時連続の許可
		Input(wkIntHead, gintTeachMASK)
		
		Input(wkIntHead, wkOptOption)
		
		Input(wkIntHead, txtSUB)
		Input(wkIntHead, txtJcolor)
		
		' A stored value above 1 carries a flag offset of 100; for example, 101 sets gintTCLSRen
		' to 1 and leaves gintOPTYOKO at 1.
		If gintOPTYOKO > 1 Then
			gintTCLSRen = 1
			gintOPTYOKO = gintOPTYOKO - 100
		Else
			gintTCLSRen = 0
		End If
		gintMASK = fstriNMExpand(wkOptOption)
        ' txtSUB is left-padded with zeros and cut to its last four digits. For "1234",
        ' gintAutoNUM is 12, gintLCNT is 3 and gintTEIANColor is 4. For "5", the text becomes
        ' "0005", giving 0, 0 and 5.
        gintAutoNUM = Val(VB.Left(VB.Right("0000" & txtSUB, 4), 2))
        gintTEIANColor = Val(VB.Right("0000" & txtSUB, 1))
        gintLCNT = Val(VB.Left(VB.Right("0000" & txtSUB, 2), 1))
        If txtJcolor <> "dummy" Then
            ' This takes the fourth digit from the right: "1000" gives 1 and "7" (padded to
            ' "0007") gives 0.
            gintJColorFlg = Val(VB.Left(VB.Right("0000" & txtJcolor, 4), 1))
        Else
            gintJColorFlg = 0
        End If
        ' A zero keeps the magnitude of the current gintOBIFLG but forces it to zero or below; any
        ' other value replaces it.
        If wkIntALLOPT = 0 Then
            gintOBIFLG = -Math.Abs(gintOBIFLG)
        Else
            gintOBIFLG = wkIntALLOPT
        End If
		' subSetOptReg runs once with gstrOptReg set to "0". The earlier format is then put back
		' before subGetOptReg runs, so the setting in force before the load is restored.
		gstrOptReg = "0"
		subSetOptReg()
		gstrOptReg = wkOptRegFormat
        subGetOptReg()

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintClass)
        If wkIntMSGID <> "CLASS:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If

        ' The array gets gintClass + 2 slots (0 to gintClass + 1). The loop fills 0 to gintClass,
        ' and record 0 is read from the file like the others.
        ReDim Class_Renamed(gintClass + 1) '1.06 fix
        FixClass(Class_Renamed) '1.06
        For j = 0 To gintClass
            Input(wkIntHead, Class_Renamed(j).intNum) 'クラスコード
            Input(wkIntHead, Class_Renamed(j).strName) '名前
            Input(wkIntHead, Class_Renamed(j).strName1) '省略名１
            Input(wkIntHead, Class_Renamed(j).strName2) '省略名２
            Input(wkIntHead, Class_Renamed(j).strsCHOOL) '学校名で登録
            Input(wkIntHead, Class_Renamed(j).intRoom) 'あらかじめ決められている教室があれば入れておく
            Input(wkIntHead, Class_Renamed(j).intLEN)
            Input(wkIntHead, Class_Renamed(j).strZoku1) 'destination 2版で使ってます
            Input(wkIntHead, Class_Renamed(j).strZoku2)
            Input(wkIntHead, Class_Renamed(j).strZoku3)
            Input(wkIntHead, Class_Renamed(j).iLock) '登録するだけ
            Input(wkIntHead, wkIntMSGID)
            Class_Renamed(j).strZoku4 = ""
            Class_Renamed(j).iOPT = fstriNMExpand(wkIntMSGID)
            ' ilColorJunCONV is given iOPT together with the record's color and print-order
            ' fields; the color it leaves in record 0 decides gintCColorFlg below.
            Call ilColorJunCONV(Class_Renamed(j).iOPT, Class_Renamed(j).lngColor, Class_Renamed(j).intPRTJun)
            ' The eighth option mark (index 7) equal to 2 turns on the class mask; any other value
            ' turns it off.
            If Class_Renamed(j).iOPT.iNM(0, 7) = 2 Then 'add 2008/02/16Ver2.02
                Class_Renamed(j).optMASK = 1
            Else
                Class_Renamed(j).optMASK = 0
            End If
        Next j

        '未登録のクラスコードはゼロ。
        If Class_Renamed(0).lngColor > 0 Then
            gintCColorFlg = 1 '1.08  06/06/09
        Else
            gintCColorFlg = 0
        End If
        ' Record 0 keeps its color and options but loses its names.
        Class_Renamed(0).strName = ""
        Class_Renamed(0).strName1 = "" 'bug fix 2003/05/19
        Class_Renamed(0).strName2 = "" 'bug fix 2003/05/19


        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintRoom)
        If wkIntMSGID <> "ROOM:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If


        ReDim Room(gintRoom + 1)
        FixClass(Room)
        For j = 0 To gintRoom
            Input(wkIntHead, Room(j).intNum) 'クラスコード
            Input(wkIntHead, Room(j).strName) '名前
            Input(wkIntHead, Room(j).strName1) '省略名１
            Input(wkIntHead, Room(j).strName2) '省略名２
            Input(wkIntHead, Room(j).strsCHOOL) '学校名で登録
            Input(wkIntHead, Room(j).intRoom) 'あらかじめ決められている教室があれば入れておく
            Input(wkIntHead, Room(j).intLEN)
            Input(wkIntHead, Room(j).strZoku1) 'destination 2版で使ってます
            Input(wkIntHead, Room(j).strZoku2)
            Input(wkIntHead, Room(j).strZoku3)
            Input(wkIntHead, Room(j).iLock) '登録するだけ
            Input(wkIntHead, wkIntMSGID)

            Room(j).strZoku4 = ""
            Room(j).iOPT = fstriNMExpand(wkIntMSGID)
            Call ilColorJunCONV(Room(j).iOPT, Room(j).lngColor, Room(j).intPRTJun)
        Next j
        '未登録のクラスコードはゼロ。
        If Room(0).lngColor > 0 Then
            gintRColorFlg = 1 '1.08  06/06/09
        Else
            gintRColorFlg = 0
        End If
        Room(0).strName = ""
        Room(0).strName1 = "" 'bug fix 2003/05/19
        Room(0).strName2 = "" 'bug fix 2003/05/19

        ' Room 0 gets length 10 when gSPFlg2 is on. The same flag also keeps an out-of-range room
        ' in a group or lesson from blanking its schedule.
        If gSPFlg2 > 0 Then
            Room(0).intLEN = 10
        Else
            Room(0).intLEN = 1
        End If

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintLesson)
        If wkIntMSGID <> "LESSON:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If


        ReDim Lesson(gintLesson + 1)
        FixLesson(Lesson)
        For j = 0 To gintLesson
            Input(wkIntHead, Lesson(j).intNum) 'クラスコード
            Input(wkIntHead, Lesson(j).strName) '名前

            Input(wkIntHead, Lesson(j).strName1) '省略名１
            Input(wkIntHead, Lesson(j).strName2) '省略名２

            Input(wkIntHead, Lesson(j).strsCHOOL) '学校名で登録
            Input(wkIntHead, Lesson(j).intRoom) 'あらかじめ決められている教室があれば入れておく
            Input(wkIntHead, Lesson(j).intLEN)
            Input(wkIntHead, Lesson(j).strZoku1) 'destination 2版で使ってます
            Input(wkIntHead, Lesson(j).strZoku2)
            Input(wkIntHead, Lesson(j).strZoku3)
            Input(wkIntHead, Lesson(j).iLock) '登録するだけ
            Input(wkIntHead, wkIntMSGID)

            ' A lesson whose preset room is beyond the loaded rooms is reset to room 0.
            If Lesson(j).intRoom > gintRoom Then
                Lesson(j).intRoom = 0
            End If

            Lesson(j).iOPT = fstriNMExpand(wkIntMSGID)
            Call ilColorJunCONV(Lesson(j).iOPT, Lesson(j).lngColor, Lesson(j).intPRTJun)
            ' Option marks are stored as 1 or 2 and turned into 0 or 1 flags by subtracting 1. For
            ' example, a mark of 2 gives 1, while 0 or 3 fall outside the 0 to 1 range and become
            ' 0.
            Lesson(j).intNOCount = Lesson(j).iOPT.iNM(0, 8)
            Lesson(j).int2PerDay = Lesson(j).iOPT.iNM(0, 7) - 1
            If Lesson(j).int2PerDay < 0 Or Lesson(j).int2PerDay > 1 Then
                Lesson(j).int2PerDay = 0
            End If
            Lesson(j).int2DayRun = Lesson(j).iOPT.iNM(0, 6) - 1
            If Lesson(j).int2DayRun < 0 Or Lesson(j).int2DayRun > 1 Then
                Lesson(j).int2DayRun = 0
            End If
            ' Option mark 5 equal to 2 turns on the lesson mask, in the same way as class mark 7
            ' above.
            If Lesson(j).iOPT.iNM(0, 5) = 2 Then
                Lesson(j).optMASK = 1
            Else
                Lesson(j).optMASK = 0
            End If
            Lesson(j).int2NoAFTN = Lesson(j).iOPT.iNM(0, 4) - 1
            If Lesson(j).int2NoAFTN < 0 Or Lesson(j).int2NoAFTN > 1 Then
                Lesson(j).int2NoAFTN = 0
            End If


        Next j
        '未登録のクラスコードはゼロ。
        If Lesson(0).lngColor > 0 Then
            gintLColorFlg = 1 '1.08  06/06/09
        Else
            gintLColorFlg = 0
        End If
        Lesson(0).strName = ""
        Lesson(0).strName1 = "" 'bug fix 2003/05/19
        Lesson(0).strName2 = "" 'bug fix 2003/05/19

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintTeach)

        If wkIntMSGID <> "TEACH:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If


        ReDim Teach(gintTeach + 1)
        FixTeach(Teach)
        For j = 0 To gintTeach
            Input(wkIntHead, Teach(j).intNum) 'クラスコード
            Input(wkIntHead, Teach(j).strName) '名前

            Input(wkIntHead, Teach(j).strName1) '省略名１
            Input(wkIntHead, Teach(j).strName2) '省略名２

            Input(wkIntHead, Teach(j).strsCHOOL) '学校名で登録
            Input(wkIntHead, Teach(j).intRoom) 'あらかじめ決められている教室があれば入れておく
            Input(wkIntHead, Teach(j).intLEN)
            Input(wkIntHead, Teach(j).strZoku1) 'destination 2版で使ってます
            Input(wkIntHead, Teach(j).strZoku2)
            Input(wkIntHead, Teach(j).strZoku3)
            Input(wkIntHead, Teach(j).strZoku4)
            Input(wkIntHead, Teach(j).strZoku5)

            Input(wkIntHead, wkIntMSGID)
            Teach(j).opt1JKN = 0

            Teach(j).strZoku6 = "" '通勤, 任用形態
            ' The teacher option string is split by position. Character 1 goes to opt1JKN;
            ' character 2 goes to optONAJ, or 0 if it is "-"; characters 3 and 4 go to optNJKN;
            ' the rest goes to strZoku6. For example, "1-05abc" gives 1, 0, 5 and "abc". Strings
            ' shorter than 4 characters leave optONAJ and optNJKN unchanged.
            If wkIntMSGID <> "" Then
                Teach(j).opt1JKN = Val(VB.Left(wkIntMSGID, 1))
                If Len(wkIntMSGID) >= 4 Then
                    If Mid(wkIntMSGID, 2, 1) <> "-" Then '3.04上のif <>"-"を導入'2008/06/09
                        Teach(j).optONAJ = CShort(Mid(wkIntMSGID, 2, 1))
                    Else
                        Teach(j).optONAJ = 0
                    End If
                End If
                If Len(wkIntMSGID) >= 4 Then

                    Teach(j).optNJKN = CShort(Mid(wkIntMSGID, 3, 2))
                End If
                If Len(wkIntMSGID) > 4 Then
                    Teach(j).strZoku6 = Mid(wkIntMSGID, 5) '1.15 2009/04/23
                End If

            End If
            Input(wkIntHead, Teach(j).optRENZOK) 'add 2003/04/01
            Input(wkIntHead, Teach(j).optMAX) 'add 2003/04/01
            Input(wkIntHead, Teach(j).optMASK)

            Input(wkIntHead, Teach(j).iLock)
            Input(wkIntHead, wkIntMSGID)
            Teach(j).iOPT = fstriNMExpand(wkIntMSGID)
            ' A length of 0 is stored as 1.
            If Teach(j).intLEN = 0 Then
                Teach(j).intLEN = 1
            End If

            ' A teacher's intRoom is kept only if it lies from 1 to gintClass; otherwise it and
            ' strZoku3 are cleared.
            If Teach(j).intRoom > gintClass Or Teach(j).intRoom <= 0 Then
                Teach(j).intRoom = 0
                Teach(j).strZoku3 = "" 'add 2003/05/01
            End If
            Call ilColorJunCONV(Teach(j).iOPT, Teach(j).lngColor, Teach(j).intPRTJun)
        Next j
        '未登録のクラスコードはゼロ。
        If Teach(0).lngColor > 0 Then
            gintTColorFlg = 1 '1.08  06/06/09
        Else
            gintTColorFlg = 0
        End If
        Teach(0).strName = ""
        Teach(0).strName1 = "" 'bug fix 2003/05/19
        Teach(0).strName2 = "" 'bug fix 2003/05/19
        ' Teacher 0 gets length 10 when gSPFlg is on; the same flag keeps an out-of-range teacher
        ' from blanking a schedule.
        If gSPFlg > 0 Then
            Teach(0).intLEN = 10
        Else
            Teach(0).intLEN = 1
        End If

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintSJyugyo)
        If wkIntMSGID <> "SJYUGYO:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If


        ReDim Preserve Sentaku(gintSJyugyo + 1) 'ADD 2003/04/06
        InitTbGOUDO(Sentaku)
        For j = 0 To gintSJyugyo

            ' w marks a record that has a bad reference; when it is set, every day and period slot
            ' of the record is zeroed further down.
            w = 0
            Input(wkIntHead, Sentaku(j).intNum) 'クラスコード
            Input(wkIntHead, Sentaku(j).strName) '名前
            Input(wkIntHead, Sentaku(j).strName1) '省略名１
            Input(wkIntHead, Sentaku(j).strName2) '省略名２
            ' Blank short names fall back to the full name.
            If Trim(Sentaku(j).strName1) = "" Then
                Sentaku(j).strName1 = Sentaku(j).strName
            End If
            If Trim(Sentaku(j).strName2) = "" Then
                Sentaku(j).strName2 = Sentaku(j).strName
            End If

            Input(wkIntHead, Sentaku(j).iLock)
            Input(wkIntHead, wkIntMSGID)
            Sentaku(j).iOPT = fstriNMExpand(wkIntMSGID)
            ' intCRLTMAX is inclusive, so entries 0 to intCRLTMAX are read, and only entries above
            ' 0 are range-checked and named.
            Input(wkIntHead, Sentaku(j).intCRLTMAX)

            For i = 0 To Sentaku(j).intCRLTMAX
                Sentaku(j).JName(0) = ""

                wkarray = "                 " '1.19.3 3つ目の化学室が交換される不具合の修正
                Input(wkIntHead, Sentaku(j).CRLT(i).intC)
                Input(wkIntHead, Sentaku(j).CRLT(i).intL)
                Input(wkIntHead, Sentaku(j).CRLT(i).intR)
                Input(wkIntHead, Sentaku(j).CRLT(i).intT)
                Input(wkIntHead, Sentaku(j).CRLT(i).jFlg)
                ' jFlg is sized to 33 marks (0 to 32) whether or not Input returned an array.
                If Sentaku(j).CRLT(i).jFlg Is Nothing Then
                    ReDim Sentaku(j).CRLT(i).jFlg(32)
                Else
                    ReDim Preserve Sentaku(j).CRLT(i).jFlg(32)
                End If
                Input(wkIntHead, wkarray) '1.19.3 3つ目の化学室が交換される不具合の修正
                If i > 0 Then
                    '2004/10/01 RangeOver
                    If Sentaku(j).CRLT(i).intC > gintClass Or Sentaku(j).CRLT(i).intC <= 0 Then
                        Sentaku(j).CRLT(i).intC = 0
                        w = 1 '0.2.01.2005/05/24
                    End If
                    If Sentaku(j).CRLT(i).intR > gintRoom Or Sentaku(j).CRLT(i).intR <= 0 Then
                        Sentaku(j).CRLT(i).intR = 0
                        If gSPFlg2 <= 0 Then
                            w = 1 '0.2.01.2005/05/24
                        End If
                    End If
                    If Sentaku(j).CRLT(i).intL > gintLesson Or Sentaku(j).CRLT(i).intL <= 0 Then
                        Sentaku(j).CRLT(i).intL = 0
                        w = 1 '0.2.01.2005/05/24
                    End If
                    If Sentaku(j).CRLT(i).intT > gintTeach Or Sentaku(j).CRLT(i).intT <= 0 Then
                        Sentaku(j).CRLT(i).intT = 0
                        If gSPFlg <= 0 Then
                            w = 1 '0.2.01.2005/05/24
                        End If
                    End If


                    ' Text longer than 16 characters holds three names: characters 1 to 16 are the
                    ' full name, 17 to 32 are short name 1, and 33 onward is short name 2. An
                    ' empty short name falls back to the full name. Shorter text is used for all
                    ' three.
                    If Len(Trim(CStr(wkarray))) > 16 Then
                        Sentaku(j).JName(i) = fstrCRcut(Trim(VB.Mid(CStr(wkarray), 1, 16)), 0)
                        Sentaku(j).JName1(i) = fstrCRcut(Trim(VB.Mid(CStr(wkarray), 17, 16)), 0)
                        '１６文字以上あったときに旧データと数字データの互換のために
                        If Trim(Sentaku(j).JName1(i)) = "" Then
                            Sentaku(j).JName1(i) = Sentaku(j).JName(i)
                        End If
                        Sentaku(j).JName2(i) = fstrCRcut(Trim(VB.Mid(CStr(wkarray), 33)), 0)
                        If Trim(Sentaku(j).JName2(i)) = "" Then
                            Sentaku(j).JName2(i) = Sentaku(j).JName(i)
                        End If
                    Else
                        Sentaku(j).JName(i) = fstrCRcut(Trim(CStr(wkarray)), 0)
                        Sentaku(j).JName1(i) = fstrCRcut(Trim(CStr(wkarray)), 0)
                        Sentaku(j).JName2(i) = fstrCRcut(Trim(CStr(wkarray)), 0)
                    End If

                End If
            Next i
            ' When entry 0 has no name, a label is chosen from the group name. A name ending in
            ' one of the meeting suffixes becomes 会議, one ending in 実習 becomes 実習, one starting
            ' with 総合 becomes 総合, and anything else becomes 同時展開. The padding makes a
            ' one-character name unable to match a two-character suffix.
            If Trim(Sentaku(j).JName(0)) = "" Then
                If ("会議" = VB.Right("  " & Trim(Sentaku(j).strName), 2)) Or ("科会" = VB.Right("  " & Trim(Sentaku(j).strName), 2)) Or ("年会" = VB.Right("  " & Trim(Sentaku(j).strName), 2)) Or ("部会" = VB.Right("  " & Trim(Sentaku(j).strName), 2)) Or ("委員会" = VB.Right("  　" & Trim(Sentaku(j).strName), 3)) Then
                    Sentaku(j).JName(0) = "会議"
                    Sentaku(j).JName1(0) = "会議"
                    Sentaku(j).JName2(0) = "会議"
                ElseIf "実習" = VB.Right("  " & Trim(Sentaku(j).strName), 2) Then
                    Sentaku(j).JName(0) = "実習"
                    Sentaku(j).JName1(0) = "実習"
                    Sentaku(j).JName2(0) = "実習"
                ElseIf "総合" = VB.Left(Trim(Sentaku(j).strName) & "  ", 2) Then
                    Sentaku(j).JName(0) = "総合"
                    Sentaku(j).JName1(0) = "総合"
                    Sentaku(j).JName2(0) = "総合"
                Else
                    Sentaku(j).JName(0) = "同時展開"
                    Sentaku(j).JName1(0) = "同時展開"
                    Sentaku(j).JName2(0) = "同時展開"
                End If
            End If
            ' numMAX slots are read from index 1, and each slot holds five values.
            Input(wkIntHead, Sentaku(j).JYU.numMAX)
            For i = 1 To Sentaku(j).JYU.numMAX
                Input(wkIntHead, Sentaku(j).JYU.intDnum(i))
                Input(wkIntHead, Sentaku(j).JYU.intHnum(i))
                Input(wkIntHead, Sentaku(j).JYU.intHOPT(i))
                Input(wkIntHead, Sentaku(j).JYU.intJnum(i))
                Input(wkIntHead, Sentaku(j).JYU.intKnum(i))
                If w > 0 Then '2004/10/01 RangeOver
                    Sentaku(j).JYU.intDnum(i) = 0
                    Sentaku(j).JYU.intHnum(i) = 0
                End If
                ' A slot's intKnum may not exceed its own index i. It is pulled down to i, and
                ' intJnum is moved by the same amount. For example, with i = 2, Jnum 3 and Knum 4,
                ' the result is Jnum 1 and Knum 2. If either value ends at 0 or below (for
                ' example, Jnum 1 and Knum 4 gives -1), both are set to i.
                If Sentaku(j).JYU.intKnum(i) > i Then '違反
                    Sentaku(j).JYU.intJnum(i) = i + Sentaku(j).JYU.intJnum(i) - Sentaku(j).JYU.intKnum(i)
                    Sentaku(j).JYU.intKnum(i) = i
                    If Sentaku(j).JYU.intJnum(i) <= 0 Or Sentaku(j).JYU.intKnum(i) <= 0 Then
                        Sentaku(j).JYU.intJnum(i) = i
                        Sentaku(j).JYU.intKnum(i) = i
                    End If
                End If

            Next i
            Call ilColorJunCONV(Sentaku(j).iOPT, Sentaku(j).lngColor, Sentaku(j).intPRTJun)
        Next j
        '未登録のクラスコードはゼロ。
        If Sentaku(0).lngColor > 0 Then
            gintSColorFlg = 1 '1.08  06/06/09
        Else
            gintSColorFlg = 0
        End If
        Sentaku(0).strName = ""
        Sentaku(0).strName1 = "" 'bug fix 2003/05/19
        Sentaku(0).strName2 = "" 'bug fix 2003/05/19

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, gintJyugyo)
        If wkIntMSGID <> "JUGYO:" Then
            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If


        ReDim JUGYO(gintJyugyo + 1)
        InitTbJYUGYO(JUGYO)
        ' Each lesson has a single class, lesson, room and teacher reference, and these are
        ' checked with the same rules as the group entries.
        For j = 0 To gintJyugyo
            w = 0
            Input(wkIntHead, JUGYO(j).intNum) 'クラスコード
            Input(wkIntHead, JUGYO(j).strName) '名前
            Input(wkIntHead, JUGYO(j).strName1) '省略名１
            Input(wkIntHead, JUGYO(j).strName2) '省略名２
            Input(wkIntHead, JUGYO(j).iLock)
            Input(wkIntHead, wkIntMSGID)
            JUGYO(j).iOPT = fstriNMExpand(wkIntMSGID)
            Input(wkIntHead, JUGYO(j).CRLT.intC)
            Input(wkIntHead, JUGYO(j).CRLT.intL)
            Input(wkIntHead, JUGYO(j).CRLT.intR)
            Input(wkIntHead, JUGYO(j).CRLT.intT)
            Input(wkIntHead, JUGYO(j).CRLT.jFlg)
            ' Names are passed through fstrCRcut before being stored.
            JUGYO(j).strName = fstrCRcut(JUGYO(j).strName, 0)
            JUGYO(j).strName1 = fstrCRcut(JUGYO(j).strName1, 0) 'add 2003/05/16
            JUGYO(j).strName2 = fstrCRcut(JUGYO(j).strName2, 0) 'add 2003/05/16
            '2004/10/01 RangeOver

            If JUGYO(j).CRLT.intC > gintClass Or JUGYO(j).CRLT.intC <= 0 Then
                JUGYO(j).CRLT.intC = 0
                w = 1 '0.2.01.2005/05/24
            End If
            If JUGYO(j).CRLT.intR > gintRoom Or JUGYO(j).CRLT.intR <= 0 Then
                JUGYO(j).CRLT.intR = 0
                If gSPFlg2 <= 0 Then
                    w = 1 '0.2.01.2005/05/24
                End If
            End If
            If JUGYO(j).CRLT.intL > gintLesson Or JUGYO(j).CRLT.intL <= 0 Then
                JUGYO(j).CRLT.intL = 0
                w = 1 '0.2.01.2005/05/24
            End If
            If JUGYO(j).CRLT.intT > gintTeach Or JUGYO(j).CRLT.intT <= 0 Then
                JUGYO(j).CRLT.intT = 0
                If gSPFlg <= 0 Then
                    w = 1 '0.2.01.2005/05/24
                End If
            End If

            Input(wkIntHead, JUGYO(j).JYU.numMAX)
            For i = 1 To JUGYO(j).JYU.numMAX
                Input(wkIntHead, JUGYO(j).JYU.intDnum(i))
                Input(wkIntHead, JUGYO(j).JYU.intHnum(i))
                Input(wkIntHead, JUGYO(j).JYU.intHOPT(i))
                Input(wkIntHead, JUGYO(j).JYU.intJnum(i))
                Input(wkIntHead, JUGYO(j).JYU.intKnum(i))
                '2004/10/01 RangeOver
                If JUGYO(j).JYU.intDnum(i) < 0 Then
                    JUGYO(j).JYU.intDnum(i) = 0
                End If

                If JUGYO(j).JYU.intHnum(i) < 0 Then
                    JUGYO(j).JYU.intHnum(i) = 0
                End If
                If w > 0 Then '2004/10/01 RangeOver
                    JUGYO(j).JYU.intDnum(i) = 0
                    JUGYO(j).JYU.intHnum(i) = 0
                End If
                If JUGYO(j).JYU.intKnum(i) > i Then '違反
                    JUGYO(j).JYU.intJnum(i) = i + JUGYO(j).JYU.intJnum(i) - JUGYO(j).JYU.intKnum(i)
                    JUGYO(j).JYU.intKnum(i) = i
                    If JUGYO(j).JYU.intJnum(i) <= 0 Or JUGYO(j).JYU.intKnum(i) <= 0 Then
                        JUGYO(j).JYU.intJnum(i) = i
                        JUGYO(j).JYU.intKnum(i) = i
                    End If
                End If

            Next i

        Next j
        ' This gives every lesson's jFlg exactly 33 marks, as described for FnJyugyosZero.
        JUGYO = Array.ConvertAll(JUGYO, AddressOf FnJyugyosZero)
        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""
        ' Lesson 0 is left with no references; subTeachHnClone later compares against its teacher
        ' value of 0.
        JUGYO(0).CRLT.intC = 0
        JUGYO(0).CRLT.intR = 0
        JUGYO(0).CRLT.intL = 0
        JUGYO(0).CRLT.intT = 0

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, wkIntALLOPT)

        If wkIntMSGID <> "J-CLASS:" Then

            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If
        ReDim InClass(gintClass + 1)
        ReDim InClass2(gintClass + 1)
        ReDim HnClass(gintClass + 1)
        ReDim HnClass2(gintClass + 1)


        InitTbIN(InClass)
        InitTbIN(HnClass)
        InitTbIN2(InClass2)
        InitTbIN2(HnClass2)
        intHnClass = gintClass
        ' Grids cover days 0 to gintDay and periods 0 to gintHour, both inclusive.
        For j = 0 To gintClass
            For x = 0 To gintDay
                For y = 0 To gintHour
                    ' The first value is the count of entries in the cell. VB evaluates the For
                    ' bound once, so reading intNum(0) again at i = 0 does not change how many
                    ' entries (count + 1) are read.
                    Input(wkIntHead, InClass(j).DDHH(x, y).intNum(0))

                    For i = 0 To InClass(j).DDHH(x, y).intNum(0)
                        Input(wkIntHead, InClass(j).DDHH(x, y).intNum(i))
                        Input(wkIntHead, InClass(j).DDHH(x, y).intKnum(i))
                        Input(wkIntHead, InClass2(j).DDHH(x, y).intJnum(i))
                        Input(wkIntHead, InClass2(j).DDHH(x, y).intHOPT(i))
                    Next i
                    ' After the entries, six status values are read for each cell into the second
                    ' table.
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBADCount)
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBadFLG1)
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBadFLG2)
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBadFLG3)
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBadFLG4)
                    Input(wkIntHead, InClass2(j).DDHH(x, y).iBadFLG5)

                Next y
            Next x
            ' Each class's grids are copied into HnClass and HnClass2 right after they are read.
            HnClass(j) = tINClones(InClass(j))
            HnClass2(j) = tIN2Clones(InClass2(j))
        Next j
        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, wkIntALLOPT)

        If wkIntMSGID <> "J-Room:" Then

            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If
        ReDim InRoom(gintRoom + 1)
        ReDim InRoom2(gintRoom + 1)
        InitTbIN(InRoom)
        InitTbIN2(InRoom2)
        ReDim HnRoom(gintRoom + 1)
        ReDim HnRoom2(gintRoom + 1)
        InitTbIN(HnRoom)
        InitTbIN2(HnRoom2)
        intHnRoom = gintRoom
        For j = 0 To gintRoom
            For x = 0 To gintDay
                For y = 0 To gintHour
                    Input(wkIntHead, InRoom(j).DDHH(x, y).intNum(0))

                    For i = 0 To InRoom(j).DDHH(x, y).intNum(0)
                        Input(wkIntHead, InRoom(j).DDHH(x, y).intNum(i))
                        Input(wkIntHead, InRoom(j).DDHH(x, y).intKnum(i))
                        Input(wkIntHead, InRoom2(j).DDHH(x, y).intJnum(i))
                        Input(wkIntHead, InRoom2(j).DDHH(x, y).intHOPT(i))
                    Next i
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBADCount)
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBadFLG1)
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBadFLG2)
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBadFLG3)
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBadFLG4)
                    Input(wkIntHead, InRoom2(j).DDHH(x, y).iBadFLG5)

                Next y
            Next x
            HnRoom(j) = tINClones(InRoom(j))
            HnRoom2(j) = tIN2Clones(InRoom2(j))
        Next j
        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, wkIntALLOPT)

        If wkIntMSGID <> "J-Lesson:" Then

            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If
        ' Lessons get no Hn copies.
        ReDim InLesson(gintLesson + 1)
        ReDim InLesson2(gintLesson + 1)
        InitTbIN(InLesson)
        InitTbIN2(InLesson2)
        For j = 0 To gintLesson
            For x = 0 To gintDay
                For y = 0 To gintHour
                    Input(wkIntHead, InLesson(j).DDHH(x, y).intNum(0))

                    For i = 0 To InLesson(j).DDHH(x, y).intNum(0)
                        Input(wkIntHead, InLesson(j).DDHH(x, y).intNum(i))
                        Input(wkIntHead, InLesson(j).DDHH(x, y).intKnum(i))
                        Input(wkIntHead, InLesson2(j).DDHH(x, y).intJnum(i))
                        Input(wkIntHead, InLesson2(j).DDHH(x, y).intHOPT(i))
                    Next i
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBADCount)
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBadFLG1)
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBadFLG2)
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBadFLG3)
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBadFLG4)
                    Input(wkIntHead, InLesson2(j).DDHH(x, y).iBadFLG5)

                Next y
            Next x

        Next j

        Input(wkIntHead, wkIntMSGID)
        Input(wkIntHead, wkIntALLOPT)

        If wkIntMSGID <> "J-Teach:" Then

            Err.Raise(1099) 'ファイルのオープン中に不明なエラー
        End If
        ReDim InTeach(gintTeach + 1)
        ReDim InTeach2(gintTeach + 1)
        ReDim HnTeach(gintTeach + 1)
        ReDim HnTeach2(gintTeach + 1)
        InitTbIN(InTeach)
        InitTbIN(HnTeach)
        InitTbIN2(InTeach2)
        InitTbIN2(HnTeach2)
        ' This runs before the teacher grids are read, so each referenced teacher's Hn tables
        ' receive copies of the freshly initialised InTeach entries.
        Array.ForEach(JUGYO, Sub(z)
                                 subTeachHnClone(JUGYO(0), z)
                             End Sub)


        intHnTeach = gintTeach
        For j = 0 To gintTeach
            For x = 0 To gintDay
                For y = 0 To gintHour
                    Input(wkIntHead, InTeach(j).DDHH(x, y).intNum(0))

                    For i = 0 To InTeach(j).DDHH(x, y).intNum(0)
                        Input(wkIntHead, InTeach(j).DDHH(x, y).intNum(i))
                        Input(wkIntHead, InTeach(j).DDHH(x, y).intKnum(i))
                        Input(wkIntHead, InTeach2(j).DDHH(x, y).intJnum(i))
                        Input(wkIntHead, InTeach2(j).DDHH(x, y).intHOPT(i))
                    Next i
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBADCount)
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBadFLG1)
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBadFLG2)
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBadFLG3)
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBadFLG4)
                    Input(wkIntHead, InTeach2(j).DDHH(x, y).iBadFLG5)

                Next y
            Next x
            ' Every teacher from 0 to gintTeach gets its Hn copy here from the grids just read.
            HnTeach(j) = tINClones(InTeach(j))
            HnTeach2(j) = tIN2Clones(InTeach2(j))
        Next j

        FileClose(wkIntHead)


        ' The print-option and selection arrays are resized to the new counts. ReDim without
        ' Preserve resets them to default values.
        ReDim WKintPrnOptTeach(gintTeach + 1)
        ReDim WKintPrnOptClass(gintClass + 1)
        ReDim WKintPrnOptRoom(gintRoom + 1)
        ReDim WKintPrnOptLesson(gintLesson + 1)
        ReDim gintPrnOptTeach(gintTeach + 1)
        ReDim gintPrnOptTeach2(gintTeach + 1)
        ReDim gintPrnOptClass(gintClass + 1)
        ReDim gintPrnOptRoom(gintRoom + 1)
        ReDim gintPrnOptLesson(gintLesson + 1)
        ReDim gintPrnOptSentaku(gintSJyugyo + 1)

        ReDim gintSELClass(gintClass + 1)
        ReDim gintSELRoom(gintRoom + 1)
        ReDim gintSELLesson(gintLesson + 1)
        ReDim gintSELTeach(gintTeach + 1)

        ' sTanninSet runs for classes 1 to gintClass, but only when at least one class and one
        ' teacher were loaded.
        If gintClass > 0 And gintTeach > 0 Then
            For j = 1 To gintClass
                sTanninSet(j)

            Next j
        End If
        ' A file whose name matches the stored SAVEPATH setting (which defaults to the stored
        ' application path plus a fixed backup name) triggers a warning to save under a new name.
        If FileName = VB.Interaction.GetSetting("nordaLixT", "OPTION", "SAVEPATH", _
           VB.Interaction.GetSetting("nordaLixT", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then '1.01 add 従来のバックアップファイル名
            VB.Interaction.MsgBox("バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", MsgBoxStyle.Exclamation, "注意")
        End If


        getIdeFile3Running = False
        Exit Function
fHndErrorHandler:
        ' getIdeFile3Running is cleared so that the next call is not blocked by the guard.
        getIdeFile3Running = False
        ' The caller receives the VB error number, or 1098 or 1099 for format errors; 0 means
        ' success.
        funGetIdeFile3 = Err.Number
        Select Case Err.Number
            Case 53 'ファイルが見つかりません。
                ' For I/O failures, gstrDESTPATH is set back to gstrDataFileName. The two format
                ' errors (1098 and 1099) leave it unchanged.
                gstrDESTPATH = gstrDataFileName
                Call VB.Interaction.MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55 'ファイルが使用中です。
                gstrDESTPATH = gstrDataFileName$
                Call VB.Interaction.MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57 'デバイス I/O エラー
                gstrDESTPATH = gstrDataFileName
                Call VB.Interaction.MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61 'ディスクの空き容量が不足しています。
                gstrDESTPATH = gstrDataFileName
                Call VB.Interaction.MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 62
                gstrDESTPATH = gstrDataFileName
                Call VB.Interaction.MsgBox("時間割データが壊れています。正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()

            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                ' On Retry the return value is reset to 0 and Resume runs the failing statement
                ' again. On Cancel the error number stays as the result.
                If VB.Interaction.MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile3 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            Case 70
                gstrDESTPATH = gstrDataFileName
                If VB.Interaction.MsgBox("ディスクが準備されていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile3 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()

            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                Call VB.Interaction.MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()

            Case 1098
                Call VB.Interaction.MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()

            Case 1099
                Call VB.Interaction.MsgBox("指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()

            Case Else
                Call VB.Interaction.MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")

                gstrDESTPATH = gstrDataFileName$

                Err.Clear()
        End Select
        ' The file number from FreeFile is closed if one was obtained.
        If wkIntHead > 0 Then
            FileClose(wkIntHead)
        End If

        getIdeFile3Running = False
        Exit Function
    End Function

    ''' <summary>
    ''' Gives a lesson read by funGetIdeFile3 the shape funGetIdeFile gives it: jFlg holds exactly 33
    ''' marks, a shorter read is padded with blanks and null characters become blanks.
    ''' </summary>
    Function FnJyugyosZero(ByVal Jyu As tblJYUGYO) As tblJYUGYO
        ' A missing array is treated as empty text.
        Dim s As String = If(Jyu.CRLT.jFlg Is Nothing, "", New String(Jyu.CRLT.jFlg))
        Jyu.CRLT.jFlg = s.PadRight(33).Replace(ControlChars.NullChar, " "c).ToCharArray()
        ' PadRight never shortens a value, so this cut trims longer input: a 40-mark array keeps
        ' its first 33 marks, and "ab" becomes "ab" followed by 31 blanks.
        ReDim Preserve Jyu.CRLT.jFlg(32)
        Return Jyu
    End Function

    ''' <summary>
    ''' Gives the Hn (as loaded) tables of the teacher of lesson Jyu a copy of that teacher's current
    ''' grids. A lesson whose teacher reference equals the placeholder JyuZero's (no teacher) or lies
    ''' outside the teachers is skipped.
    ''' </summary>
    Sub subTeachHnClone(ByRef JyuZero As tblJYUGYO, ByVal Jyu As tblJYUGYO)
        Dim t As Integer = Jyu.CRLT.intT
        ' JyuZero is lesson 0, whose teacher was set to 0, so lessons with no teacher are skipped
        ' along with references outside 0 to gintTeach.
        If t = JyuZero.CRLT.intT OrElse t < 0 OrElse t > gintTeach Then Exit Sub
        HnTeach(t) = tINClones(InTeach(t))
        HnTeach2(t) = tIN2Clones(InTeach2(t))
    End Sub
End Module
