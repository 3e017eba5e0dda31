' Writes the program's whole in-memory timetable state to a Shift-JIS text file: school settings,
' options, the class, room, lesson and teacher masters, selection groups, lessons, and the
' per-day, per-hour placement grids. Each record is one comma-separated line with strings in
' quotes, and each section starts with a quoted tag line such as "CLASS:" followed by its upper
' index. Before writing, funPutIdeFile also changes some shared global arrays, putting colour
' flags into element 0 and packing fields into iOPT. A static flag blocks a second save while one
' is running. On Error routes write failures to a handler that retries up to five times and then
' reports by VB error number.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text

Partial Module fileinout

	''' <summary>
	''' Returns 0 on success and 1 when the call is refused because a save is already running or the
	''' folder is missing. Otherwise it returns the runtime error number, unless a retry ends in
	''' success.
	''' </summary>
	Public Function funPutIdeFile(ByRef FileName As String, Optional ByVal Backup As Boolean = False) As Integer
		' Static, so it keeps its value between calls. It is set before any work starts and
		' cleared on every exit path after that, so a call that finds it True returns 1 at once.
		Static bol1 As Boolean

		Dim d, H As Integer
		Dim i1, i2, i3 As Integer
		
		Dim s1 As String = ""
		' Counts the silent retries in the handler. It is a local, so each call gets a fresh
		' budget of five.
		Dim icount As Short = 0

		funPutIdeFile = 1

        'IDEデータを書き込む
        If bol1 = True Then Exit Function

        bol1 = True
        If Directory.Exists(Path.GetDirectoryName(FileName)) = False Then
            MsgBox("保存先のフォルダを参照できません。指定しなおしてください。")
            bol1 = False
            Exit Function
        End If
        ' 書き込みエラー処理ルーチンへ
        On Error GoTo ErrESC
        ' From here on, 0 means success unless the error handler replaces it.
        funPutIdeFile = 0
        i1 = FreeFile()
        ' Append is False, so an existing file at this path is overwritten from the start.
        Dim fwriter As StreamWriter = New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
        ' The format's lines end in CR LF, which funGetIdeFile splits on, on every platform.
        fwriter.NewLine = vbCrLf
        ' The first line carries the save date and time in quoted fixed formats. The same moment
        ' is also kept in gSavedDate and gSavedTime.
        fwriter.WriteLine("2000,0,0,""" & Format(Today, "yyyy/MM/dd") & """,""" & Format(TimeOfDay, "HH:mm:ss") & """," & 0)
        gSavedDate = Today
        gSavedTime = TimeOfDay
        fwriter.WriteLine("""HEAD:""," & 0)
        fwriter.WriteLine(gintGakko(1) & "," & gintGakko(2) & "," & gintGakko(3) & "," & gintGakko(4) & "," & gintGakko(5) & "," & gintGakko(6) & ",""" & gstrGName & """")
        fwriter.WriteLine("""" & gstrJName & """," & gintHiruyasumi)
        ' The day count is written, then always fourteen day labels (indices 1 to 14), whatever
        ' gintDay holds. The hour line below does the same with sixteen labels.
        fwriter.WriteLine(gintDay & ",""" & gstrDay(1) & """,""" & gstrDay(2) & """,""" & gstrDay(3) & """,""" & gstrDay(4) & """,""" & gstrDay(5) & """,""" & gstrDay(6) & """,""" & gstrDay(7) & """,""" & gstrDay(8) & """,""" & gstrDay(9) & """,""" & gstrDay(10) & """,""" & gstrDay(11) & """,""" & gstrDay(12) & """,""" & gstrDay(13) & """,""" & gstrDay(14) & """")
        fwriter.WriteLine(gintHour & ",""" & gstrHour(1) & """,""" & gstrHour(2) & """,""" & gstrHour(3) & """,""" & gstrHour(4) & """,""" & gstrHour(5) & """,""" & gstrHour(6) & """,""" & gstrHour(7) & """,""" & gstrHour(8) & """,""" & gstrHour(9) & """,""" & gstrHour(10) & """,""" & gstrHour(11) & """,""" & gstrHour(12) & """,""" & gstrHour(13) & """,""" & gstrHour(14) & """,""" & gstrHour(15) & """,""" & gstrHour(16) & """")
        fwriter.WriteLine("""" & fstriNMComp(gintKihon) & """")
        fwriter.WriteLine("""OPTION:""," & 0)
        ' The upper index comes first so a reader knows how many rows follow. The loop runs from 0
        ' to that index inclusive, so a value of 3 gives 4 rows.
        fwriter.WriteLine(gintOPTKamMAX)

        For i2 = 0 To gintOPTKamMAX
            fwriter.WriteLine(gintOPTKam(0, i2) & "," & gintOPTKam(1, i2) & "," & gintOPTKam(2, i2) & "," & gintOPTKam(3, i2))
        Next i2

        fwriter.WriteLine(gintSIKO & "," & gintABC & "," & gintONAJI & "," & gintOPTMAX & "," & gintOPTREN & "," & gintOPTGOZEN & "," & gintOPTYOKO)
        ' The line ends with two literal "dummy" fields after the encoded mask.
        fwriter.WriteLine(CStr(prin.gintOBIFLG) & "," & CStr(gintOPTRENBRK) & "," & CStr(gintTeachMASK) & ",""" & fstriNMComp(gintMASK) & """,""dummy"",""dummy""")
        ' Like every tag line below, this one carries the upper index. With gintClass = 4 the loop
        ' writes five records of three lines each.
        fwriter.WriteLine("""CLASS:""," & gintClass)
        ' Element 0's colour field is overwritten with the global flag before saving, so the
        ' in-memory array changes too.
        Class_Renamed(0).lngColor = gintCColorFlg
        For i2 = 0 To gintClass
            ' The mask bit is carried inside the option block: optMASK = &H1 stores 2 in iNM(0,7),
            ' and any other value stores 0.
            If Class_Renamed(i2).optMASK = &H1 Then
                Class_Renamed(i2).iOPT.iNM(0, 7) = 2
            Else
                Class_Renamed(i2).iOPT.iNM(0, 7) = 0
            End If
            ' This runs before fstriNMComp encodes iOPT below, so any change it makes to iOPT is
            ' part of the saved option string.
            Call olColorJunCONV(Class_Renamed(i2).iOPT, Class_Renamed(i2).lngColor, Class_Renamed(i2).intPRTJun)
            fwriter.WriteLine(Class_Renamed(i2).intNum & ",""" & fstrCRcut(Class_Renamed(i2).strName) & """,""" & fstrCRcut(Class_Renamed(i2).strName1) & """,""" & fstrCRcut(Class_Renamed(i2).strName2) & """,""" & fstrCRcut(Class_Renamed(i2).strsCHOOL, 6) & """")
            fwriter.WriteLine(Class_Renamed(i2).intRoom & "," & Class_Renamed(i2).intLEN & ",""" & Class_Renamed(i2).strZoku1 & """,""" & Class_Renamed(i2).strZoku2 & """,""" & Class_Renamed(i2).strZoku3 & """")
            fwriter.WriteLine(Class_Renamed(i2).iLock & ",""" & fstriNMComp(Class_Renamed(i2).iOPT) & """")
        Next i2
        fwriter.WriteLine("""ROOM:""," & gintRoom)
        Room(0).lngColor = gintRColorFlg
        For i2 = 0 To gintRoom
            Call olColorJunCONV(Room(i2).iOPT, Room(i2).lngColor, Room(i2).intPRTJun)
            fwriter.WriteLine(Room(i2).intNum & "," & """" & fstrCRcut(Room(i2).strName) & """" & "," & """" & fstrCRcut(Room(i2).strName1) & """" & "," & """" & fstrCRcut(Room(i2).strName2) & """" & "," & """" & fstrCRcut(Room(i2).strsCHOOL, 6) & """")
            fwriter.WriteLine(Room(i2).intRoom & "," & Room(i2).intLEN & "," & """" & Room(i2).strZoku1 & """" & "," & """" & Room(i2).strZoku2 & """" & "," & """" & Room(i2).strZoku3 & """")
            fwriter.WriteLine(Room(i2).iLock & "," & """" & fstriNMComp(Room(i2).iOPT) & """")
        Next i2
        fwriter.WriteLine("""LESSON:""," & gintLesson)
        Lesson(0).lngColor = gintLColorFlg
        For i2 = 0 To gintLesson
            Call olColorJunCONV(Lesson(i2).iOPT, Lesson(i2).lngColor, Lesson(i2).intPRTJun)
            ' Five lesson settings are packed into iNM(0,4) to iNM(0,8) before encoding. Three are
            ' shifted by +1 and optMASK is doubled. For example, int2PerDay = 0 is stored as 1,
            ' and optMASK = 1 is stored as 2.
            Lesson(i2).iOPT.iNM(0, 8) = Lesson(i2).intNOCount
            Lesson(i2).iOPT.iNM(0, 7) = Lesson(i2).int2PerDay + 1
            Lesson(i2).iOPT.iNM(0, 6) = Lesson(i2).int2DayRun + 1
            Lesson(i2).iOPT.iNM(0, 5) = Lesson(i2).optMASK + Lesson(i2).optMASK
            Lesson(i2).iOPT.iNM(0, 4) = Lesson(i2).int2NoAFTN + 1
            fwriter.WriteLine(Lesson(i2).intNum & "," & """" & fstrCRcut(Lesson(i2).strName) & """" & "," & """" & fstrCRcut(Lesson(i2).strName1) & """" & "," & """" & fstrCRcut(Lesson(i2).strName2) & """" & "," & """" & fstrCRcut(Lesson(i2).strsCHOOL, 6) & """")
            fwriter.WriteLine(Lesson(i2).intRoom & "," & Lesson(i2).intLEN & "," & """" & Lesson(i2).strZoku1 & """" & "," & """" & Lesson(i2).strZoku2 & """" & "," & """" & Lesson(i2).strZoku3 & """")
            fwriter.WriteLine(Lesson(i2).iLock & "," & """" & fstriNMComp(Lesson(i2).iOPT) & """")
        Next i2
        fwriter.WriteLine("""TEACH:""," & gintTeach)
        Teach(0).lngColor = gintTColorFlg
        For i2 = 0 To gintTeach
            Call olColorJunCONV(Teach(i2).iOPT, Teach(i2).lngColor, Teach(i2).intPRTJun)
            fwriter.WriteLine(Teach(i2).intNum & "," & """" & fstrCRcut(Teach(i2).strName) & """" & "," & """" & fstrCRcut(Teach(i2).strName1) & """" & "," & """" & fstrCRcut(Teach(i2).strName2) & """" & "," & """" & fstrCRcut(Teach(i2).strsCHOOL, 6) & """")
            ' defg becomes the leading digit of a three-character code: "1" when optONAJ = 1,
            ' otherwise "0".
            Dim defg As String = "0"
            If Teach(i2).optONAJ = 1 Then
                defg = "1"
            End If
            ' The sixth quoted field is Trim(opt1JKN & code) & strZoku6. For example, optONAJ = 1
            ' and optNJKN = 5 give "05", then "105". optNJKN = 123 keeps only "23". Trim is
            ' applied before strZoku6 is appended.
            fwriter.WriteLine(Teach(i2).intRoom & "," & Teach(i2).intLEN & "," & """" & Teach(i2).strZoku1 & """" & "," & """" & Teach(i2).strZoku2 & """" & "," & """" & Teach(i2).strZoku3 & """" & "," & """" & Teach(i2).strZoku4 & """" & "," & """" & Teach(i2).strZoku5 & """" & "," & """" & Trim(Teach(i2).opt1JKN & Right(defg & Right("0" & Format(Teach(i2).optNJKN, "0"), 2), 3)) & Teach(i2).strZoku6 & """")
            fwriter.WriteLine(Teach(i2).optRENZOK & "," & Teach(i2).optMAX & "," & Teach(i2).optMASK & "," & Teach(i2).iLock & "," & """" & fstriNMComp(Teach(i2).iOPT) & """")
        Next i2
        ' Each selection group writes its names, its lock and options, a CRLT count with one row
        ' for each index from 0 to that count, and then its JYU placements.
        fwriter.WriteLine("""SJYUGYO:""," & gintSJyugyo)
        Sentaku(0).lngColor = gintSColorFlg
        For i2 = 0 To gintSJyugyo
            Call olColorJunCONV(Sentaku(i2).iOPT, Sentaku(i2).lngColor, Sentaku(i2).intPRTJun)
            fwriter.WriteLine(Sentaku(i2).intNum & "," & """" & fstrCRcut(Sentaku(i2).strName) & """" & "," & """" & fstrCRcut(Sentaku(i2).strName1) & """" & "," & """" & fstrCRcut(Sentaku(i2).strName2) & """")
            fwriter.WriteLine(Sentaku(i2).iLock & "," & """" & fstriNMComp(Sentaku(i2).iOPT) & """")
            fwriter.WriteLine(Sentaku(i2).intCRLTMAX)
            For i3 = 0 To Sentaku(i2).intCRLTMAX
                ' The flag characters are padded with spaces to at least 33 and written back into
                ' the array, so the saved array is changed. PadRight never shortens, so longer
                ' arrays pass through unchanged.
                Sentaku(i2).CRLT(i3).jFlg = New String(Sentaku(i2).CRLT(i3).jFlg).PadRight(33).ToCharArray()
                ' The three name lists go into one quoted field, each padded to 16 characters. For
                ' example, "A" becomes "A" plus 15 spaces. A name longer than 16 characters is not
                ' cut, so the later names shift right.
                fwriter.WriteLine(Sentaku(i2).CRLT(i3).intC & "," & Sentaku(i2).CRLT(i3).intL & "," & Sentaku(i2).CRLT(i3).intR & "," & Sentaku(i2).CRLT(i3).intT & "," & """" & Sentaku(i2).CRLT(i3).jFlg & """" & "," & """" & Sentaku(i2).JName(i3).PadRight(16) & Sentaku(i2).JName1(i3).PadRight(16) & Sentaku(i2).JName2(i3).PadRight(16) & """")
            Next i3
            ' The count line is always written. Rows run from 1 to numMAX, unlike the 0-based
            ' loops elsewhere, so 0 writes the count alone.
            fwriter.WriteLine(Sentaku(i2).JYU.numMAX)
            For i3 = 1 To Sentaku(i2).JYU.numMAX
                fwriter.WriteLine(Sentaku(i2).JYU.intDnum(i3) & "," & Sentaku(i2).JYU.intHnum(i3) & "," & Sentaku(i2).JYU.intHOPT(i3) & "," & Sentaku(i2).JYU.intJnum(i3) & "," & Sentaku(i2).JYU.intKnum(i3))
            Next i3
        Next i2
        fwriter.WriteLine("""JUGYO:""," & gintJyugyo)
        For i2 = 0 To gintJyugyo
            fwriter.WriteLine(JUGYO(i2).intNum & "," & """" & fstrCRcut(JUGYO(i2).strName) & """" & "," & """" & fstrCRcut(JUGYO(i2).strName1) & """" & "," & """" & fstrCRcut(JUGYO(i2).strName2) & """")
            fwriter.WriteLine(JUGYO(i2).iLock & "," & """" & fstriNMComp(JUGYO(i2).iOPT) & """")
            ' This resizes the array to exactly 33 characters. Longer arrays are cut off, and any
            ' added elements hold the default Char value rather than spaces.
            ReDim Preserve JUGYO(i2).CRLT.jFlg(32)
            fwriter.WriteLine(JUGYO(i2).CRLT.intC & "," & JUGYO(i2).CRLT.intL & "," & JUGYO(i2).CRLT.intR & "," & JUGYO(i2).CRLT.intT & "," & """" & JUGYO(i2).CRLT.jFlg & """")
            fwriter.WriteLine(JUGYO(i2).JYU.numMAX)
            For i3 = 1 To JUGYO(i2).JYU.numMAX
                fwriter.WriteLine(JUGYO(i2).JYU.intDnum(i3) & "," & JUGYO(i2).JYU.intHnum(i3) & "," & JUGYO(i2).JYU.intHOPT(i3) & "," & JUGYO(i2).JYU.intJnum(i3) & "," & JUGYO(i2).JYU.intKnum(i3))
            Next i3
        Next i2
        ' For every class, day (0 to gintDay) and hour (0 to gintHour), one cell is written. It
        ' has a count line taken from intNum(0), one row for each index from 0 to that count
        ' inclusive, and a line of bad-placement flags. Each row joins fields from InClass and
        ' InClass2 at the same index. For example, intNum(0) = 2 writes rows 0, 1 and 2, giving
        ' five lines for that cell.
        fwriter.WriteLine("""J-CLASS:""," & gintClass)
        For i2 = 0 To gintClass
            For d = 0 To gintDay
                For H = 0 To gintHour
                    fwriter.WriteLine(InClass(i2).DDHH(d, H).intNum(0))
                    For i3 = 0 To InClass(i2).DDHH(d, H).intNum(0)
                        fwriter.WriteLine(InClass(i2).DDHH(d, H).intNum(i3) & "," & InClass(i2).DDHH(d, H).intKnum(i3) & "," & InClass2(i2).DDHH(d, H).intJnum(i3) & "," & InClass2(i2).DDHH(d, H).intHOPT(i3))
                    Next i3
                    fwriter.WriteLine(InClass2(i2).DDHH(d, H).iBADCount & "," & InClass2(i2).DDHH(d, H).iBadFLG1 & "," & InClass2(i2).DDHH(d, H).iBadFLG2 & "," & InClass2(i2).DDHH(d, H).iBadFLG3 & "," & InClass2(i2).DDHH(d, H).iBadFLG4 & "," & InClass2(i2).DDHH(d, H).iBadFLG5)
                Next H
            Next d
        Next i2
        ' Same cell layout as the class grid, read from InRoom and InRoom2.
        fwriter.WriteLine("""J-Room:""," & gintRoom)
        For i2 = 0 To gintRoom
            For d = 0 To gintDay
                For H = 0 To gintHour
                    fwriter.WriteLine(InRoom(i2).DDHH(d, H).intNum(0))
                    For i3 = 0 To InRoom(i2).DDHH(d, H).intNum(0)
                        fwriter.WriteLine(InRoom(i2).DDHH(d, H).intNum(i3) & "," & InRoom(i2).DDHH(d, H).intKnum(i3) & "," & InRoom2(i2).DDHH(d, H).intJnum(i3) & "," & InRoom2(i2).DDHH(d, H).intHOPT(i3))
                    Next i3
                    fwriter.WriteLine(InRoom2(i2).DDHH(d, H).iBADCount & "," & InRoom2(i2).DDHH(d, H).iBadFLG1 & "," & InRoom2(i2).DDHH(d, H).iBadFLG2 & "," & InRoom2(i2).DDHH(d, H).iBadFLG3 & "," & InRoom2(i2).DDHH(d, H).iBadFLG4 & "," & InRoom2(i2).DDHH(d, H).iBadFLG5)
                Next H
            Next d
        Next i2
        ' Same cell layout, read from InLesson and InLesson2.
        fwriter.WriteLine("""J-Lesson:""," & gintLesson)
        For i2 = 0 To gintLesson
            For d = 0 To gintDay
                For H = 0 To gintHour
                    fwriter.WriteLine(InLesson(i2).DDHH(d, H).intNum(0))
                    For i3 = 0 To InLesson(i2).DDHH(d, H).intNum(0)
                        fwriter.WriteLine(InLesson(i2).DDHH(d, H).intNum(i3) & "," & InLesson(i2).DDHH(d, H).intKnum(i3) & "," & InLesson2(i2).DDHH(d, H).intJnum(i3) & "," & InLesson2(i2).DDHH(d, H).intHOPT(i3))
                    Next i3
                    fwriter.WriteLine(InLesson2(i2).DDHH(d, H).iBADCount & "," & InLesson2(i2).DDHH(d, H).iBadFLG1 & "," & InLesson2(i2).DDHH(d, H).iBadFLG2 & "," & InLesson2(i2).DDHH(d, H).iBadFLG3 & "," & InLesson2(i2).DDHH(d, H).iBadFLG4 & "," & InLesson2(i2).DDHH(d, H).iBadFLG5)
                Next H
            Next d
        Next i2
        ' Same cell layout, read from InTeach and InTeach2.
        fwriter.WriteLine("""J-Teach:""," & gintTeach)
        For i2 = 0 To gintTeach
            For d = 0 To gintDay
                For H = 0 To gintHour
                    fwriter.WriteLine(InTeach(i2).DDHH(d, H).intNum(0))
                    For i3 = 0 To InTeach(i2).DDHH(d, H).intNum(0)
                        fwriter.WriteLine(InTeach(i2).DDHH(d, H).intNum(i3) & "," & InTeach(i2).DDHH(d, H).intKnum(i3) & "," & InTeach2(i2).DDHH(d, H).intJnum(i3) & "," & InTeach2(i2).DDHH(d, H).intHOPT(i3))
                    Next i3
                    fwriter.WriteLine(InTeach2(i2).DDHH(d, H).iBADCount & "," & InTeach2(i2).DDHH(d, H).iBadFLG1 & "," & InTeach2(i2).DDHH(d, H).iBadFLG2 & "," & InTeach2(i2).DDHH(d, H).iBadFLG3 & "," & InTeach2(i2).DDHH(d, H).iBadFLG4 & "," & InTeach2(i2).DDHH(d, H).iBadFLG5)
                Next H
            Next d
        Next i2
        ' Closing flushes the buffered text to disk. Only after that is the save complete and the
        ' busy flag cleared.
        fwriter.Close()
        bol1 = False
        Exit Function

        '-----<エラー　ルーチン>-----
ErrESC:
        ' An access-denied error is handled before the retry logic, so it is reported at once with
        ' no silent retries.
        If TypeOf Err.GetException() Is UnauthorizedAccessException Then
            MsgBox("このフォルダにはアクセス権限がありません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
            funPutIdeFile = Err.Number
            ' The destination path is reset to the data file name on this path and on every
            ' reported failure below.
            gstrDESTPATH = gstrDataFileName
            Err.Clear()
            If fwriter IsNot Nothing Then fwriter.Close()
            bol1 = False
            Exit Function
        End If
        ' The return value is the error number unless a retry sets it back to 0.
        funPutIdeFile = Err.Number
        ' Any other error first re-runs the failing statement with Resume, up to five times per
        ' call. If one of those retries succeeds, the function continues as if nothing had failed
        ' and returns 0.
        If icount < 5 Then
            icount += 1
            funPutIdeFile = 0
            Err.Clear()
            Resume
        End If
        ' Once the five silent retries are used up, the message depends on the VB error number.
        ' For 70, 68 and 71 the user can choose Retry, and because icount stays at 5, each further
        ' failure comes straight back to this prompt.
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    funPutIdeFile = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    funPutIdeFile = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                Err.Clear()
        End Select
        ' The writer is closed so the file is not left open after a failed save, and the busy flag
        ' is cleared so a later save can run.
        If fwriter IsNot Nothing Then fwriter.Close()
        bol1 = False
        Exit Function
    End Function
End Module
