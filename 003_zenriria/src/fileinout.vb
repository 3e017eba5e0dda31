' Loads a timetable data file into shared global tables, then rebuilds the derived option grids
' and weekday numbering from what was loaded. FunGetIdeFileJ2 reads a sequential comma-separated
' file value by value with Input. FunGetIdeFileJ reads the whole file as Shift_JIS text, splits it
' into CRLF lines and moves a line cursor through the same sections: header, base grid, options,
' classes, rooms, lessons, teachers, special lessons, lectures, then four per-slot placement
' tables. Both readers then call sJSSETALL and rebuild the same grid-position and weekday maps.
' fstriNMExpand decodes every grid string with the global gintDay and gintHour, so the day/hour
' header must be parsed before any grid.
Option Strict Off
Option Explicit On

Module fileinout
    ''' <summary>
    ''' Count of incomplete special-lesson definitions found by sJSSETALL. It is reset to 0 there
    ''' and raised once per cell-flag row that has any zero code, and once per fully coded special
    ''' lesson that has no placement rows.
    ''' </summary>
    Public errSJUGYO As Short
    ''' <summary>
    ''' Re-entry guard for FunGetIdeFileJ2. It is set on entry and cleared on success and in the
    ''' error handler. A second call made while a read is still running returns 1 at once; message
    ''' boxes and DoEvents let UI events run during a read.
    ''' </summary>
    Private busyNewRead As Boolean
    ''' <summary>
    ''' Re-entry guard for FunGetIdeFileJ, used the same way: a call made while it is set returns 1
    ''' without touching the file.
    ''' </summary>
    Private busyNewReadJ As Boolean

    ''' <summary>
    ''' Returns 0 on success, 1 if a read is already running, or the VB error number that stopped
    ''' the read. Values are read strictly in order, so every field must be consumed even when it is
    ''' unused. One extra or missing field shifts everything after it, which usually ends in a 1099
    ''' tag mismatch or a conversion error.
    ''' </summary>
    Function FunGetIdeFileJ2(ByVal FileName As String) As Short
        'ＡＩ時間割形式のファイルを開く。
        '戻り値は、エラーコード
        Dim i As Integer
        Dim j As Integer
        Dim nn As Integer
        Dim wORG As String = ""
        Dim wVER As Integer
        Dim d1 As Short, d2 As Short
        Dim wFile As Short
        Dim wFullName As String = ""
        Dim wLoginName As String = ""

        ' Set to 1 before the busy check so that the early exit reports 1. It is reset to 0 only
        ' after the guard has been taken.
        FunGetIdeFileJ2 = 1

        If busyNewRead Then Exit Function
        busyNewRead = True
        filedefine.IDEFLG = 1
        ' From here any runtime error, including the 1099 raised for a bad tag, jumps to MyError.
        ' The handler shows a message, closes the file and clears busyNewRead.
        On Error GoTo MyError
        FunGetIdeFileJ2 = 0

        wFile = FreeFile()
        FileOpen(wFile, FileName, OpenMode.Input, OpenAccess.Default)

        Dim wtimeproduct As Integer, wtimesaved As Integer, wtimerevision As Integer, wtimeextra As Integer

        'データの個数は可変だから、固定長ではないので、テキストとして読み込む必要あり
        Dim datestring As String = ""
        Dim timestring As String = ""
        ' The file opens with six preamble values: a product code, two counters, the save date and
        ' the save time as text, and one more value.
        Input(wFile, wtimeproduct)
        Input(wFile, wtimesaved)
        Input(wFile, wtimerevision)
        Input(wFile, datestring)
        Input(wFile, timestring)
        Input(wFile, wtimeextra)

        ' Only the five codes 2000 through 2004 are accepted. Any other code is reported through
        ' the same 1099 path as a wrong-format file.
        If (wtimeproduct <> 2000) And (wtimeproduct <> 2001) And (wtimeproduct <> 2002) And (wtimeproduct <> 2003) And (wtimeproduct <> 2004) Then
            Err.Raise(1099)
        End If
        ' Date.Parse uses the current culture. Text that does not parse raises an error, which
        ' MyError handles in its Case Else branch.
        gSavedDate = Date.Parse(datestring)
        gSavedTime = Date.Parse(timestring)

        filedefine.gintKEKKA = 2

        '頭の部分
        Input(wFile, wORG)
        Input(wFile, wVER)
        If wORG <> "HEAD:" Then
            Err.Raise(1099)
        End If


        ' Six school values fill gintGakko(1) to gintGakko(6); index 0 is not touched.
        Input(wFile, gintGakko(1))
        Input(wFile, gintGakko(2))
        Input(wFile, gintGakko(3))
        Input(wFile, gintGakko(4))
        Input(wFile, gintGakko(5))
        Input(wFile, gintGakko(6))

        Input(wFile, gstrGName)
        Input(wFile, gstrJName)
        Input(wFile, gintHiruyasumi)
        Input(wFile, gintDay)
        ' All 14 day labels are read whatever gintDay is, because the file always stores 14 slots.
        ' The 16 hour labels below work the same way.
        Input(wFile, gstrDay(1))
        Input(wFile, gstrDay(2))
        Input(wFile, gstrDay(3))
        Input(wFile, gstrDay(4))
        Input(wFile, gstrDay(5))
        Input(wFile, gstrDay(6))
        Input(wFile, gstrDay(7))
        Input(wFile, gstrDay(8))
        Input(wFile, gstrDay(9))
        Input(wFile, gstrDay(10))
        Input(wFile, gstrDay(11))
        Input(wFile, gstrDay(12))
        Input(wFile, gstrDay(13))
        Input(wFile, gstrDay(14))

        Input(wFile, gintHour)
        Input(wFile, gstrHour(1))
        Input(wFile, gstrHour(2))
        Input(wFile, gstrHour(3))
        Input(wFile, gstrHour(4))
        Input(wFile, gstrHour(5))
        Input(wFile, gstrHour(6))
        Input(wFile, gstrHour(7))
        Input(wFile, gstrHour(8))
        Input(wFile, gstrHour(9))
        Input(wFile, gstrHour(10))
        Input(wFile, gstrHour(11))
        Input(wFile, gstrHour(12))
        Input(wFile, gstrHour(13))
        Input(wFile, gstrHour(14))
        Input(wFile, gstrHour(15))
        Input(wFile, gstrHour(16))

        ' gintHMAX and gintDMAX can only grow from their previous value, and are then capped at 8
        ' and 12. Example: gintHMAX=6 with gintHour=10 gives 10, capped to 8. A later file with
        ' gintHour=5 leaves it at 8.
        If gintHour > gintHMAX Then gintHMAX = gintHour
        If gintHMAX > 8 Then gintHMAX = 8
        If gintDay > gintDMAX Then gintDMAX = gintDay
        If gintDMAX > 12 Then gintDMAX = 12

        'Ｋに始まる　
        Input(wFile, wORG)
        ' The base grid is decoded by fstriNMExpand, which depends on gintDay and gintHour, so it
        ' must come after those two values are read above.
        gintKihon = fstriNMExpand(wORG)

        'OPTIONに始まる　
        Input(wFile, wORG)
        Input(wFile, wVER)
        If wORG <> "OPTION:" Then Err.Raise(1099)

        ' gintOPTKamMAX is an inclusive upper bound: a value of 3 reads four groups of four
        ' numbers, at indices 0 to 3.
        Input(wFile, gintOPTKamMAX)
        For i = 0 To gintOPTKamMAX
            Input(wFile, gintOPTKam(0, i))
            Input(wFile, gintOPTKam(1, i))
            Input(wFile, gintOPTKam(2, i))
            Input(wFile, gintOPTKam(3, i))
        Next
        Input(wFile, gintSIKO)
        Input(wFile, gintABC)
        Input(wFile, gintONAJI)
        Input(wFile, gintOPTMAX)
        Input(wFile, gintOPTREN)
        Input(wFile, gintOPTGOZEN)
        Input(wFile, gintOPTYOKO)

        'ｸﾗｽに始まる
        Input(wFile, wVER)
        Input(wFile, wtimesaved)
        Input(wFile, wtimerevision)
        Input(wFile, wORG)
        Input(wFile, wFullName)
        Input(wFile, wLoginName)
        Input(wFile, wORG)
        Input(wFile, gintClass20)
        If wORG <> "CLASS:" Then Err.Raise(1099)
        ' Each table is sized count+1 and initialized through index count+1, but only indices 0 to
        ' count are filled from the file. This leaves one extra initialized entry at the end.
        ReDim Class_Renamed(gintClass20 + 1)
        For i = 0 To gintClass20 + 1
            Class_Renamed(i).Initialize()
        Next
        For i = 0 To gintClass20
            Input(wFile, Class_Renamed(i).intNum)
            Input(wFile, Class_Renamed(i).strName)
            Input(wFile, Class_Renamed(i).strName1)
            Input(wFile, Class_Renamed(i).strName2)
            Input(wFile, Class_Renamed(i).strsCHOOL)
            Input(wFile, Class_Renamed(i).intRoom)
            Input(wFile, Class_Renamed(i).intLEN)
            Input(wFile, Class_Renamed(i).strZoku1)
            Input(wFile, Class_Renamed(i).strZoku2)
            Input(wFile, Class_Renamed(i).strZoku3)
            Input(wFile, Class_Renamed(i).iLock)
            ' Each record ends with one more field, which is read into wORG and discarded.
            Input(wFile, wORG)
        Next
        gintCMAX = gintClass20

        'ROOMに始まる　
        Input(wFile, wORG)
        Input(wFile, gintRoom)
        If wORG <> "ROOM:" Then Err.Raise(1099)
        ReDim Room(gintRoom + 1)
        For i = 0 To gintRoom + 1
            Room(i).Initialize()
        Next
        For i = 0 To gintRoom
            Input(wFile, Room(i).intNum)
            Input(wFile, Room(i).strName)
            Input(wFile, Room(i).strName1)
            Input(wFile, Room(i).strName2)
            Input(wFile, Room(i).strsCHOOL)
            Input(wFile, Room(i).intRoom)
            Input(wFile, Room(i).intLEN)
            Input(wFile, Room(i).strZoku1)
            Input(wFile, Room(i).strZoku2)
            Input(wFile, Room(i).strZoku3)
            Input(wFile, Room(i).iLock)
            Input(wFile, wORG)
        Next

        'LESSON:に始まる　
        Input(wFile, wORG)
        Input(wFile, gintLesson20)
        If wORG <> "LESSON:" Then Err.Raise(1099)
        ReDim Lesson(gintLesson20 + 1)
        For i = 0 To gintLesson20 + 1
            Lesson(i).Initialize()
        Next
        For i = 0 To gintLesson20
            Input(wFile, Lesson(i).intNum)
            Input(wFile, Lesson(i).strName)
            Input(wFile, Lesson(i).strName1)
            Input(wFile, Lesson(i).strName2)
            Input(wFile, Lesson(i).strsCHOOL)
            Input(wFile, Lesson(i).intRoom)
            Input(wFile, Lesson(i).intLEN)
            Input(wFile, Lesson(i).strZoku1)
            Input(wFile, Lesson(i).strZoku2)
            Input(wFile, Lesson(i).strZoku3)
            Input(wFile, Lesson(i).iLock)
            Input(wFile, wORG)
        Next
        gintLMAX = gintLesson20

        'TEACHに始まる　
        Input(wFile, wORG)
        Input(wFile, gintTeach20)
        If wORG <> "TEACH:" Then Err.Raise(1099)
        ReDim Teach(gintTeach20 + 1)
        For i = 0 To gintTeach20 + 1
            Teach(i).Initialize()
        Next
        For i = 0 To gintTeach20
            Input(wFile, Teach(i).intNum)
            Input(wFile, Teach(i).strName)
            Input(wFile, Teach(i).strName1)
            Input(wFile, Teach(i).strName2)
            Input(wFile, Teach(i).strsCHOOL)
            Input(wFile, Teach(i).intRoom)
            Input(wFile, Teach(i).intLEN)
            Input(wFile, Teach(i).strZoku1)
            Input(wFile, Teach(i).strZoku2)
            Input(wFile, Teach(i).strZoku3)
            Input(wFile, Teach(i).strZoku4)
            Input(wFile, Teach(i).strZoku5)
            Input(wFile, Teach(i).strZoku6)
            Input(wFile, Teach(i).optRENZOK)
            Input(wFile, Teach(i).optMAX)
            Input(wFile, Teach(i).optMASK)
            Input(wFile, Teach(i).iLock)
            Input(wFile, wORG)
            ' A stored intLEN of 0 becomes 1; any other stored value is kept as it is.
            If Teach(i).intLEN = 0 Then Teach(i).intLEN = 1
        Next
        gintTMAX = gintTeach20

        'ｾﾝﾀｸに始まる　
        Input(wFile, wORG)
        Input(wFile, SpecialLessonCount)
        If wORG <> "SJYUGYO:" Then Err.Raise(1099)
        ReDim Sentaku(SpecialLessonCount + 1)
        For i = 0 To SpecialLessonCount + 1
            Sentaku(i).Initialize()
        Next
        For i = 0 To SpecialLessonCount
            Input(wFile, Sentaku(i).intNum)
            Input(wFile, Sentaku(i).strName)
            Input(wFile, Sentaku(i).strName1)
            Input(wFile, Sentaku(i).strName2)
            Input(wFile, Sentaku(i).iLock)
            Input(wFile, wORG)  'OPTION:の取得
            Input(wFile, Sentaku(i).intCRLTMAX)
            ' intCRLTMAX is inclusive, so a value of 2 reads three cell-flag entries (0, 1 and 2).
            ' The placement rows below run from 1 to numMAX, so index 0 of those arrays is not
            ' read.
            For nn = 0 To Sentaku(i).intCRLTMAX
                Input(wFile, Sentaku(i).CellFlags(nn).Column)  'クラスコード　
                Input(wFile, Sentaku(i).CellFlags(nn).Left)  '授業コード　
                Input(wFile, Sentaku(i).CellFlags(nn).Row)  '教室コード　
                Input(wFile, Sentaku(i).CellFlags(nn).Top)  '先生コード　
                Input(wFile, Sentaku(i).CellFlags(nn).FlagChars)  '授業選択フラグ
                Input(wFile, Sentaku(i).JName(nn))  '特殊な授業名
            Next
            Input(wFile, Sentaku(i).Counts.numMAX)
            ' A numMAX of 0 reads no placement rows for this special lesson.
            For nn = 1 To Sentaku(i).Counts.numMAX
                Input(wFile, Sentaku(i).Counts.DayNumbers(nn))    '日
                Input(wFile, Sentaku(i).Counts.HourNumbers(nn))    '時
                Input(wFile, Sentaku(i).Counts.intHOPT(nn))    'ｵﾌﾟｼｮﾝ
                Input(wFile, Sentaku(i).Counts.LectureNumbers(nn))    '同時専科のときの番号
                Input(wFile, Sentaku(i).Counts.KamokuNumbers(nn))    '同時専科のときの配置できる数
            Next
        Next
        gintSMAX = SpecialLessonCount

        'JUGYOに始まる　
        Input(wFile, wORG)
        Input(wFile, LessonCount)
        If wORG <> "JUGYO:" Then Err.Raise(1099)
        ReDim LectureTable(LessonCount + 1)
        For i = 0 To LessonCount + 1
            LectureTable(i).Initialize()
        Next
        For i = 0 To LessonCount
            Input(wFile, LectureTable(i).intNum)
            Input(wFile, LectureTable(i).strName)
            Input(wFile, LectureTable(i).strName1)
            Input(wFile, LectureTable(i).strName2)
            Input(wFile, LectureTable(i).iLock)
            Input(wFile, wORG)
            Input(wFile, LectureTable(i).CellFlags.Column)  'クラスコード　
            Input(wFile, LectureTable(i).CellFlags.Left)  '授業コード　
            Input(wFile, LectureTable(i).CellFlags.Row)  '教室コード　
            Input(wFile, LectureTable(i).CellFlags.Top)  '先生コード　
            Input(wFile, LectureTable(i).CellFlags.FlagChars)  '授業選択フラグ
            Input(wFile, LectureTable(i).Counts.numMAX)
            For j = 1 To LectureTable(i).Counts.numMAX
                Input(wFile, LectureTable(i).Counts.DayNumbers(j))    '日
                Input(wFile, LectureTable(i).Counts.HourNumbers(j))    '時
                Input(wFile, LectureTable(i).Counts.intHOPT(j))    'ｵﾌﾟｼｮﾝ
                Input(wFile, LectureTable(i).Counts.LectureNumbers(j))    '同時専科のときの番号
                Input(wFile, LectureTable(i).Counts.KamokuNumbers(j))    '同時専科のときの配置できる数
            Next
        Next

        'ｸﾗｽに始まる　配置
        Input(wFile, wORG)
        Input(wFile, wVER)
        If wORG <> "J-CLASS:" Then Err.Raise(1099)
        ReDim InClass(gintClass20 + 1)
        For i = 0 To gintClass20 + 1
            InClass(i).Initialize()
        Next
        ReDim InClass2(gintClass20 + 1)
        For i = 0 To gintClass20 + 1
            InClass2(i).Initialize()
        Next
        For i = 0 To gintClass20
            ' Slots cover day 0 to gintDay and hour 0 to gintHour inclusive. So gintDay=5 and
            ' gintHour=6 give 6*7=42 slot blocks per class.
            For d1 = 0 To gintDay
                For d2 = 0 To gintHour
                    ' Each slot stores a count in intNum(0), then count+1 groups of four values.
                    ' The For bound is evaluated once, so the loop count does not change when the
                    ' first group overwrites intNum(0) with its own first field. Example: a stored
                    ' count of 2 reads groups 0, 1 and 2 (twelve values), then six status values.
                    Input(wFile, InClass(i).Slots(d1, d2).intNum(0))  'HH(d1,d2).IntNum(0)は数が入ってる
                    For j = 0 To InClass(i).Slots(d1, d2).intNum(0)
                        Input(wFile, InClass(i).Slots(d1, d2).intNum(j))  '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                        Input(wFile, InClass(i).Slots(d1, d2).KamokuNumbers(j))  '連続する場合のため、同一の教室名なし
                        Input(wFile, InClass2(i).Slots(d1, d2).LectureNumbers(j))  '時間リ制約用累計数
                        Input(wFile, InClass2(i).Slots(d1, d2).intHOPT(j))  ' 最適化事前情報
                    Next
                    Input(wFile, InClass2(i).Slots(d1, d2).iBADCount)
                    Input(wFile, InClass2(i).Slots(d1, d2).BadFlag1)
                    Input(wFile, InClass2(i).Slots(d1, d2).BadFlag2)
                    Input(wFile, InClass2(i).Slots(d1, d2).BadFlag3)
                    Input(wFile, InClass2(i).Slots(d1, d2).BadFlag4)
                    Input(wFile, InClass2(i).Slots(d1, d2).BadFlag5)
                Next
            Next
        Next

        'ROOMに始まる　配置
        Input(wFile, wORG)
        Input(wFile, wVER)
        ' Room, lesson and teacher placements repeat the class layout exactly, each filling its
        ' own primary and secondary array.
        If wORG <> "J-Room:" Then Err.Raise(1099)
        ReDim InRoom(gintRoom + 1)
        For i = 0 To gintRoom + 1
            InRoom(i).Initialize()
        Next
        ReDim InRoom2(gintRoom + 1)
        For i = 0 To gintRoom + 1
            InRoom2(i).Initialize()
        Next
        For i = 0 To gintRoom
            For d1 = 0 To gintDay
                For d2 = 0 To gintHour
                    Input(wFile, InRoom(i).Slots(d1, d2).intNum(0))  'HH(d1,d2).IntNum(0)は数が入ってる
                    For j = 0 To InRoom(i).Slots(d1, d2).intNum(0)
                        Input(wFile, InRoom(i).Slots(d1, d2).intNum(j))  '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                        Input(wFile, InRoom(i).Slots(d1, d2).KamokuNumbers(j))  '連続する場合のため、同一の教室名なし
                        Input(wFile, InRoom2(i).Slots(d1, d2).LectureNumbers(j))  '時間リ制約用累計数
                        Input(wFile, InRoom2(i).Slots(d1, d2).intHOPT(j))  '時間リ制約用累計数
                    Next
                    Input(wFile, InRoom2(i).Slots(d1, d2).iBADCount)
                    Input(wFile, InRoom2(i).Slots(d1, d2).BadFlag1)
                    Input(wFile, InRoom2(i).Slots(d1, d2).BadFlag2)
                    Input(wFile, InRoom2(i).Slots(d1, d2).BadFlag3)
                    Input(wFile, InRoom2(i).Slots(d1, d2).BadFlag4)
                    Input(wFile, InRoom2(i).Slots(d1, d2).BadFlag5)
                Next
            Next
        Next

        'に始まる　配置
        Input(wFile, wORG)
        Input(wFile, wVER)
        If wORG <> "J-Lesson:" Then Err.Raise(1099)
        ReDim InLesson(gintLesson20 + 1)
        For i = 0 To gintLesson20 + 1
            InLesson(i).Initialize()
        Next
        ReDim InLesson2(gintLesson20 + 1)
        For i = 0 To gintLesson20 + 1
            InLesson2(i).Initialize()
        Next
        For i = 0 To gintLesson20
            For d1 = 0 To gintDay
                For d2 = 0 To gintHour
                    Input(wFile, InLesson(i).Slots(d1, d2).intNum(0))   'HH(d1,d2).IntNum(0)は数が入ってる
                    For j = 0 To InLesson(i).Slots(d1, d2).intNum(0)
                        Input(wFile, InLesson(i).Slots(d1, d2).intNum(j))  '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                        Input(wFile, InLesson(i).Slots(d1, d2).KamokuNumbers(j))  '連続する場合のため、同一の教室名なし
                        Input(wFile, InLesson2(i).Slots(d1, d2).LectureNumbers(j))  '時間リ制約用累計数
                        Input(wFile, InLesson2(i).Slots(d1, d2).intHOPT(j))  '時間リ制約用累計数
                    Next
                    Input(wFile, InLesson2(i).Slots(d1, d2).iBADCount)
                    Input(wFile, InLesson2(i).Slots(d1, d2).BadFlag1)
                    Input(wFile, InLesson2(i).Slots(d1, d2).BadFlag2)
                    Input(wFile, InLesson2(i).Slots(d1, d2).BadFlag3)
                    Input(wFile, InLesson2(i).Slots(d1, d2).BadFlag4)
                    Input(wFile, InLesson2(i).Slots(d1, d2).BadFlag5)
                Next
            Next
        Next

        'TEACHに始まる　配置
        Input(wFile, wORG)
        Input(wFile, wVER)
        If wORG <> "J-Teach:" Then Err.Raise(1099)
        ReDim InTeach(gintTeach20 + 1)
        For i = 0 To gintTeach20 + 1
            InTeach(i).Initialize()
        Next
        ReDim InTeach2(gintTeach20 + 1)
        For i = 0 To gintTeach20 + 1
            InTeach2(i).Initialize()
        Next
        For i = 0 To gintTeach20
            For d1 = 0 To gintDay
                For d2 = 0 To gintHour
                    Input(wFile, InTeach(i).Slots(d1, d2).intNum(0))
                    For j = 0 To InTeach(i).Slots(d1, d2).intNum(0)
                        Input(wFile, InTeach(i).Slots(d1, d2).intNum(j))
                        Input(wFile, InTeach(i).Slots(d1, d2).KamokuNumbers(j))
                        Input(wFile, InTeach2(i).Slots(d1, d2).LectureNumbers(j))
                        Input(wFile, InTeach2(i).Slots(d1, d2).intHOPT(j))
                    Next
                    Input(wFile, InTeach2(i).Slots(d1, d2).iBADCount)
                    Input(wFile, InTeach2(i).Slots(d1, d2).BadFlag1)
                    Input(wFile, InTeach2(i).Slots(d1, d2).BadFlag2)
                    Input(wFile, InTeach2(i).Slots(d1, d2).BadFlag3)
                    Input(wFile, InTeach2(i).Slots(d1, d2).BadFlag4)
                    Input(wFile, InTeach2(i).Slots(d1, d2).BadFlag5)
                Next
            Next
        Next

        ' Parsing ends here. The steps below only derive values from the globals just loaded.
        FileClose(wFile)

        GC.Collect()

        'sjssetを設定
        sJSSETALL()

        'ﾚｯﾂｼｮﾝの準備
        Dim gintyobiCount As Short
        ' Numbers the base-grid cells that hold 1, 9 or 57, scanning positions 1 to 96 as 12 rows
        ' of 8 columns. gintobiNum maps a position to its 1-based sequence number (0 if not
        ' selected), and gintNumobi maps a sequence number back to its position. obiMAX ends as
        ' the count. Example: if only positions 3 and 10 qualify, gintobiNum(3)=1,
        ' gintobiNum(10)=2, gintNumobi(1)=3 and gintNumobi(2)=10.
        gintyobiCount = 0
        For i = 1 To 96
            Dim x2, y1 As Short
            ' Position i maps to row (i-1)\8+1 and column (i-1) Mod 8+1. So i=10 reads Cells(2,2)
            ' and i=96 reads Cells(12,8); row 0 and column 0 are never examined.
            x2 = ((i - 1) \ 8) + 1
            y1 = ((i - 1) Mod 8) + 1
            ' Clearing gintNumobi(i) cannot erase an entry written earlier. The sequence number
            ' written in any pass never exceeds that pass's i, and later passes only clear larger
            ' indices.
            gintNumobi(i) = 0
            If gintKihon.Cells(x2, y1) = 1 Or gintKihon.Cells(x2, y1) = 9 Or gintKihon.Cells(x2, y1) = 57 Then
                gintyobiCount = gintyobiCount + 1
                gintobiNum(i) = gintyobiCount
                gintNumobi(gintyobiCount) = i
            Else
                gintobiNum(i) = 0
            End If
        Next i
        obiMAX = gintyobiCount
        ' Maps each day label 1 to gintDMAX to a weekday number 0 to 6. It looks for a Japanese
        ' weekday character or a lowercase three-letter English abbreviation, testing Monday
        ' through Sunday in order so the first match wins. Example: 月曜日 also contains 日 but gets
        ' 0, because the Monday test comes first. A label with no match falls back to (i-1) Mod 7,
        ' so an unmatched ninth label gets 1.
        For i = 1 To gintDMAX
            If InStr(gstrDay(i), "月") > 0 Or InStr(gstrDay(i), "mon") > 0 Then
                gintYOBI(i) = 0
            ElseIf InStr(gstrDay(i), "火") > 0 Or InStr(gstrDay(i), "tue") > 0 Then
                gintYOBI(i) = 1
            ElseIf InStr(gstrDay(i), "水") > 0 Or InStr(gstrDay(i), "wed") > 0 Then
                gintYOBI(i) = 2
            ElseIf InStr(gstrDay(i), "木") > 0 Or InStr(gstrDay(i), "thu") > 0 Then
                gintYOBI(i) = 3
            ElseIf InStr(gstrDay(i), "金") > 0 Or InStr(gstrDay(i), "fri") > 0 Then
                gintYOBI(i) = 4
            ElseIf InStr(gstrDay(i), "土") > 0 Or InStr(gstrDay(i), "sat") > 0 Then
                gintYOBI(i) = 5
            ElseIf InStr(gstrDay(i), "日") > 0 Or InStr(gstrDay(i), "sun") > 0 Then
                gintYOBI(i) = 6
            Else
                gintYOBI(i) = (i - 1) Mod 7
            End If
        Next i

        ' The guard is cleared only after the derived tables are built, so it also covers
        ' sJSSETALL.
        busyNewRead = False

        Exit Function

' Captures Err.Number as the return value before any Err.Clear, then shows a message chosen by
' that number. Every case except 1099 also resets gstrDESTPATH to gstrDataFileName.
MyError:
        SetMousePtr(gintMOUSE_DEFAULT)
        FunGetIdeFileJ2 = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 62
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("時間割データが壊れています。正しく読み込めませんでした。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                ' On Retry, Resume runs the failed statement again, with the return value reset to
                ' 0. On Cancel the code falls through to close the file and return the error
                ' number.
                If MsgBox("ディスクの準備ができていません。", vbCritical + vbRetryCancel + vbQuestion, "エラー") = vbRetry Then
                    FunGetIdeFileJ2 = 0
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクが準備されていません。", vbCritical + vbRetryCancel + vbQuestion, "エラー") = vbRetry Then
                    FunGetIdeFileJ2 = 0
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                Call MsgBox("パスまたはフォルダが無効です。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 1099
                Call MsgBox("指定されたファイルは、データが壊れているか、サクラのＡＩ時間割 のファイルではありません。読み込むことができません。", vbExclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case Else
                Call MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", vbExclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                Application.DoEvents()
                Err.Clear()
        End Select

        ' wFile is still 0 only when the error happened before FreeFile ran, so in that case
        ' nothing is closed.
        If wFile <> 0 Then FileClose(wFile)
        busyNewRead = False

    End Function
    ''' <summary>
    ''' Returns 0 on success, 1 if a read is already running, 55 when a folder or I/O error is not
    ''' retried, and otherwise the VB error number that stopped parsing. Parsing works by line
    ''' position. LineData is a cursor advanced once per consumed line, so where each section starts
    ''' depends on every count read before it.
    ''' </summary>
    Function FunGetIdeFileJ(ByVal FileName As String) As Short
        '配置情報の読み出し
        Dim i As Integer, j As Integer, nn As Integer, x As Integer
        Dim y As Integer
        Dim d1 As Integer, d2 As Integer
        Dim Ret As Short
        Dim wyobi As String
        Dim wGSS As String
        Dim wGSSO As String
        Dim OPT As String
        Dim jname(48) As Char
        Dim crltList() As String
        Dim fileData As String = ""
        Dim itemData() As Object
        Dim LineData As Integer
        ' Ret starts at 1 so that a call rejected by the busy guard returns 1.
        Ret = 1

        If busyNewReadJ Then

        Else
            busyNewReadJ = True

            Ret = 0
            ' The loop exists only for retries. Continue Do reads the file again after the user
            ' chooses to retry; Exit Do leaves after a single pass whether the read worked or not.
            Do
                '文字コードはシフトJIS
                Try
                    '全てのデータを読み込む。最後が改行コードだと最後に空行が入る
                    Using sr As New IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
                        ' The reader decodes Shift_JIS with byte-order-mark detection turned off,
                        ' and ReadToEnd loads the whole file as one string.
                        fileData = sr.ReadToEnd
                        sr.Close()
                    End Using

                    '文字列中の"を削除
                    fileData = Replace(fileData, """", "")

                    ''読み込んだデータを行ごとに分ける
                    crltList = fileData.Split(New String() {vbCrLf}, StringSplitOptions.None)
                    ' Lines are split only on CRLF, so a file using bare LF stays one line and
                    ' fails the later section checks. Double quotes have already been removed, so
                    ' a comma inside a field would split it into two fields.
                    GC.Collect()
                Catch ex As Exception
                    ' The guard is cleared first so that every return from this Catch leaves it
                    ' free; the retry branches set it again before Continue Do.
                    busyNewReadJ = False

                    If TypeOf ex Is System.IO.FileNotFoundException Then
                        gstrDESTPATH = gstrDataFileName
                        Call MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                        Err.Clear()
                        Return Ret
                    ElseIf TypeOf ex Is System.IO.DirectoryNotFoundException Then
                        If MsgBox("フォルダが見つかりません。" & vbCrLf & "再試行しますか？", vbYesNo + vbCritical + vbQuestion, "ファイルアクセスエラー") = vbYes Then
                            busyNewReadJ = True
                            Continue Do
                        Else
                            gstrDESTPATH = gstrDataFileName
                            Call MsgBox("パスまたはフォルダが無効です。", vbExclamation, "エラー")
                            Err.Clear()
                            Ret = 55
                            Return Ret
                        End If
                    ElseIf TypeOf ex Is System.IO.IOException Then
                        If MsgBox(ex.Message.ToString & vbCrLf & "再試行しますか？", vbYesNo + vbCritical + vbQuestion, "ファイルアクセスエラー") = vbYes Then
                            busyNewReadJ = True
                            Continue Do
                        Else
                            Ret = 55
                            Return Ret
                        End If
                    ElseIf TypeOf ex Is System.UnauthorizedAccessException Then
                    Else
                        ' Inside a VB Catch block Err reflects the caught exception, so these
                        ' cases map the remaining exceptions by VB error number. Branches that
                        ' neither return nor retry fall through to Exit Do with crltList still
                        ' Nothing. The parse stage below then raises 1098 for them.
                        Select Case Err.Number
                            Case 61
                                gstrDESTPATH = gstrDataFileName
                                Call MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                                Err.Clear()
                            Case 62
                                'ファイルの最後以降にデータを取り込もうとすると68か522でも起こり得る。
                                gstrDESTPATH = gstrDataFileName
                                Call MsgBox("時間割データが壊れています。正しく読み込めませんでした。", vbExclamation, "エラー")
                                Err.Clear()
                            Case Is = 71, 68
                                gstrDESTPATH = gstrDataFileName
                                If MsgBox("ディスクの準備ができていません。", vbCritical + vbRetryCancel + vbQuestion, "エラー") = vbRetry Then
                                    Ret = 0
                                    Err.Clear()
                                    busyNewReadJ = True
                                    Continue Do
                                Else
                                    Err.Clear()
                                End If
                            Case 70
                                gstrDESTPATH = gstrDataFileName
                                If MsgBox("ディスクが準備されていません。", vbCritical + vbRetryCancel + vbQuestion, "エラー") = vbRetry Then
                                    Ret = 0
                                    Err.Clear()
                                    busyNewReadJ = True
                                    Continue Do
                                Else
                                    Err.Clear()
                                    Return Ret
                                End If
                            Case Else
                                Call MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", vbExclamation, "エラー")
                                gstrDESTPATH = gstrDataFileName
                                Err.Clear()
                        End Select
                    End If
                End Try
                Exit Do
            Loop

            Try         '2024新しいコード
                ' A missing or empty line array stops parsing with 1098, which the Catch below
                ' reports as a damaged or wrongly encoded file.
                If crltList Is Nothing OrElse crltList.Length = 0 Then
                    Err.Raise(1098)
                End If
                Dim tmp() As String
                tmp = Split(crltList(0), ",")
                ' This format accepts only the code 2000 in the first field; with Option Strict
                ' Off the text field is converted to a number for the comparison.
                If tmp(0) <> 2000 Then Err.Raise(1098)
                'データの個数は可変だから、固定長ではないので、テキストとして読み込む必要あり
                gSavedDate = tmp(3)
                gSavedTime = tmp(4)
                tmp = Split(crltList(1), ",")
                If tmp(0) <> "HEAD:" Then Err.Raise(1099)

                tmp = Split(crltList(2), ",")
                ' crltList(2) holds the six school values in fields 0 to 5 and the name in field
                ' 6.
                gstrGName = tmp(6)
                For i = 0 To 5
                    gintGakko(i + 1) = CInt(tmp(i))
                Next
                tmp = Split(crltList(3), ",")
                gstrJName = tmp(0)
                gintHiruyasumi = CInt(tmp(1))
                tmp = Split(crltList(4), ",")
                gintDay = CInt(tmp(0))
                ' Day labels are copied from fields 1 to 14 into gstrDay(1) to gstrDay(14), so
                ' this line needs at least 15 fields or Array.Copy throws.
                Array.Copy(tmp, 1, gstrDay, 1, 14)
                tmp = Split(crltList(5), ",")
                gintHour = CInt(tmp(0))
                ' Hour labels are copied field for field, field 0 included. So gstrHour(0)
                ' receives the hour count as text and each label lands at its own index.
                Array.Copy(tmp, 0, gstrHour, 0, tmp.Length)

                If gintHour > gintHMAX Then gintHMAX = gintHour
                If gintHMAX > 8 Then gintHMAX = 8
                If gintDay > gintDMAX Then gintDMAX = gintDay
                If gintDMAX > 12 Then gintDMAX = 12

                'Ｋに始まる　
                gintKihon = fstriNMExpand(crltList(6))


                'OPTIONに始まる　
                tmp = Split(crltList(7), ",")
                wyobi = tmp(0)   'OPTION
                If wyobi <> "OPTION:" Then Err.Raise(1099)
                tmp = Split(crltList(8), ",")
                gintOPTKamMAX = CInt(tmp(0))
                '科目の使用回数
                Dim nj As Int16
                For nn = 0 To gintOPTKamMAX
                    LineData = 9 + nn
                    itemData = crltList(LineData).Split(","c)
                    For nj = 0 To 3
                        gintOPTKam(nj, nn) = itemData(nj)
                    Next
                Next
                ' The line after the option rows holds the seven global option flags in a fixed
                ' order.
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                gintSIKO = itemData(0)
                gintABC = itemData(1)
                gintONAJI = itemData(2)
                gintOPTMAX = itemData(3)
                gintOPTREN = itemData(4)
                gintOPTGOZEN = itemData(5)
                gintOPTYOKO = itemData(6)

                LineData += 1
                tmp = crltList(LineData).Split(","c)
                y = tmp(0)
                wGSS = tmp(4)
                wGSSO = tmp(5)
                ' A gintOPTYOKO above 1 is shifted down by 100, so a stored 101 becomes 1.
                If gintOPTYOKO > 1 Then gintOPTYOKO = gintOPTYOKO - 100
                ' Field 0 of this line sets gintObiflg. A nonzero value replaces it, while 0 keeps
                ' its size and forces it negative: 5 becomes -5, and -5 stays -5.
                If y = 0 Then
                    gintObiflg = -Math.Abs(gintObiflg)
                Else
                    gintObiflg = y
                End If

                'ｸﾗｽに始まる
                LineData += 1
                tmp = crltList(LineData).Split(","c)
                wyobi = tmp(0)
                gintClass20 = tmp(1)
                If wyobi <> "CLASS:" Then Err.Raise(1099)
                ' Preserve keeps existing elements up to the new size. FixClass then runs over the
                ' whole array before file values overwrite entries 0 to gintClass20.
                ReDim Preserve Class_Renamed(gintClass20 + 1)
                FixClass(Class_Renamed)
                ' Each class record spans three text lines: names and school; room, length and
                ' attributes; then lock and an option grid.
                For i = 0 To gintClass20
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Class_Renamed(i).intNum = itemData(0)
                    Class_Renamed(i).strName = itemData(1)
                    Class_Renamed(i).strName1 = itemData(2)
                    Class_Renamed(i).strName2 = itemData(3)
                    Class_Renamed(i).strsCHOOL = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Class_Renamed(i).intRoom = itemData(0)
                    Class_Renamed(i).intLEN = itemData(1)
                    Class_Renamed(i).strZoku1 = itemData(2)
                    Class_Renamed(i).strZoku2 = itemData(3)
                    Class_Renamed(i).strZoku3 = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Class_Renamed(i).iLock = itemData(0)
                    Class_Renamed(i).strZoku4 = ""
                    Class_Renamed(i).iOPT = fstriNMExpand(itemData(1))
                    ' Only row 0 of the decoded option grid drives optMASK: a 2 in cell (0,7) sets
                    ' it to 1, anything else to 0. If gintHour is below 7, fstriNMExpand never
                    ' fills that cell, so it stays 0.
                    If Class_Renamed(i).iOPT.Cells(0, 7) = 2 Then
                        Class_Renamed(i).optMASK = 1
                    Else
                        Class_Renamed(i).optMASK = 0
                    End If
                Next
                gintCMAX = gintClass20
                ' Entry 0 is read like the others, but its names are then blanked.
                Class_Renamed(0).strName = ""
                Class_Renamed(0).strName1 = ""
                Class_Renamed(0).strName2 = ""

                LineData += 1
                tmp = crltList(LineData).Split(","c)
                gintRoom = tmp(1)
                If tmp(0) <> "ROOM:" Then Err.Raise(1099)
                ReDim Preserve Room(gintRoom + 1)
                FixClass(Room)
                ' Room records use the same three-line layout as class records, without the
                ' optMASK step.
                For i = 0 To gintRoom
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Room(i).intNum = itemData(0)
                    Room(i).strName = itemData(1)
                    Room(i).strName1 = itemData(2)
                    Room(i).strName2 = itemData(3)
                    Room(i).strsCHOOL = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Room(i).intRoom = itemData(0)
                    Room(i).intLEN = itemData(1)
                    Room(i).strZoku1 = itemData(2)
                    Room(i).strZoku2 = itemData(3)
                    Room(i).strZoku3 = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Room(i).iLock = itemData(0)
                    Room(i).strZoku4 = ""
                    Room(i).iOPT = fstriNMExpand(itemData(1))

                Next
                Room(0).strName = ""
                Room(0).strName1 = ""
                Room(0).strName2 = ""
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                gintLesson20 = itemData(1)
                If itemData(0) <> "LESSON:" Then Err.Raise(1099)
                ReDim Lesson(gintLesson20 + 1)
                FixLesson(Lesson)
                For i = 0 To gintLesson20
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Lesson(i).intNum = itemData(0)
                    Lesson(i).strName = itemData(1)
                    Lesson(i).strName1 = itemData(2)
                    Lesson(i).strName2 = itemData(3)
                    Lesson(i).strsCHOOL = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Lesson(i).intRoom = itemData(0)
                    Lesson(i).intLEN = itemData(1)
                    Lesson(i).strZoku1 = itemData(2)
                    Lesson(i).strZoku2 = itemData(3)
                    Lesson(i).strZoku3 = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Lesson(i).iLock = itemData(0)
                    ' A lesson room code above the loaded room count is reset to 0.
                    If Lesson(i).intRoom > gintRoom Then Lesson(i).intRoom = 0
                    'ｵﾌﾟｼｮﾝの取得
                    Lesson(i).iOPT = fstriNMExpand(itemData(1))
                    ' Lesson flags come from row 0 of the option grid. int2PerDay, int2DayRun and
                    ' TwiceNoAfternoon are each the cell value minus 1, kept only if that is 0 or
                    ' 1: a cell of 2 gives 1, and a cell of 0 or 3 gives 0. Cells beyond column
                    ' gintHour are left 0 by fstriNMExpand. So with gintHour=6, both intNOCount
                    ' and int2PerDay end as 0.
                    Lesson(i).intNOCount = Lesson(i).iOPT.Cells(0, 8)
                    Lesson(i).int2PerDay = Lesson(i).iOPT.Cells(0, 7) - 1
                    If Lesson(i).int2PerDay < 0 Or Lesson(i).int2PerDay > 1 Then Lesson(i).int2PerDay = 0
                    Lesson(i).int2DayRun = Lesson(i).iOPT.Cells(0, 6) - 1
                    If Lesson(i).int2DayRun < 0 Or Lesson(i).int2DayRun > 1 Then Lesson(i).int2DayRun = 0
                    '連続授業なし
                    If Lesson(i).iOPT.Cells(0, 5) = 2 Then
                        Lesson(i).optMASK = 1
                    Else
                        Lesson(i).optMASK = 0
                    End If
                    Lesson(i).TwiceNoAfternoon = Lesson(i).iOPT.Cells(0, 4) - 1
                    If Lesson(i).TwiceNoAfternoon < 0 Or Lesson(i).TwiceNoAfternoon > 1 Then Lesson(i).TwiceNoAfternoon = 0
                Next
                gintLMAX = gintLesson20
                Lesson(0).strName = ""
                Lesson(0).strName1 = ""
                Lesson(0).strName2 = ""

                LineData += 1
                itemData = crltList(LineData).Split(","c)
                gintTeach20 = itemData(1)
                If itemData(0) <> "TEACH:" Then Err.Raise(1099)
                ReDim Preserve Teach(gintTeach20 + 1)
                FixTeach(Teach)
                For i = 0 To gintTeach20
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Teach(i).intNum = itemData(0)
                    Teach(i).strName = itemData(1)
                    Teach(i).strName1 = itemData(2)
                    Teach(i).strName2 = itemData(3)
                    Teach(i).strsCHOOL = itemData(4)

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Teach(i).intRoom = itemData(0)
                    Teach(i).intLEN = itemData(1)
                    Teach(i).strZoku1 = itemData(2)
                    Teach(i).strZoku2 = itemData(3)
                    Teach(i).strZoku3 = itemData(4)
                    Teach(i).strZoku4 = itemData(5)
                    Teach(i).strZoku5 = itemData(6)
                    ' Field 7 packs several teacher options into one string, which is split by
                    ' position below.
                    OPT = itemData(7)

                    '先生のオプションを数字に分解。
                    '「2:1-10 」追加　（2004）
                    Teach(i).opt1JKN = 0
                    Teach(i).strZoku6 = ""
                    If OPT <> "" Then
                        Teach(i).opt1JKN = Val(Left(OPT, 1))
                        If Len(OPT) >= 4 Then
                            '優先先生のデータコードを分離する
                            If Mid(OPT, 2, 1) <> "-" Then
                                ' A second character that is neither a digit nor a dash makes
                                ' CShort raise a conversion error, which ends the load in the
                                ' Catch below.
                                Teach(i).optONAJ = CShort(Mid(OPT, 2, 1))
                            Else
                                Teach(i).optONAJ = 0
                            End If
                        End If
                        If Len(OPT) >= 4 Then
                            '優先先生の連続時間数を分離する
                            Teach(i).NextPeriodOption = CShort(Mid(OPT, 3, 2))

                        End If
                        If Len(OPT) > 4 Then
                            Teach(i).strZoku6 = Mid(OPT, 5)
                        End If
                    End If

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Teach(i).optRENZOK = itemData(0)
                    Teach(i).optMAX = itemData(1)
                    Teach(i).optMASK = itemData(2)
                    Teach(i).iLock = itemData(3)
                    ' The fifth field is this teacher's option grid, decoded with the current
                    ' gintDay and gintHour.
                    Teach(i).iOPT = fstriNMExpand(itemData(4))
                    'コマの連続数のデフォルトは１コマ
                    If Teach(i).intLEN = 0 Then Teach(i).intLEN = 1
                    '担当教室チェック
                    If Teach(i).intRoom > gintClass20 Or Teach(i).intRoom <= 0 Then
                        ' A teacher intRoom outside 1 to gintClass20 is reset to 0, and strZoku3
                        ' is cleared with it.
                        Teach(i).intRoom = 0
                        Teach(i).strZoku3 = ""
                    End If
                Next
                Teach(0).strName = ""
                Teach(0).strName1 = ""
                Teach(0).strName2 = ""
                gintTMAX = gintTeach20

                'SENTAKUに始まる　
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                ' The special-lesson section starts with the SJYUGYO: tag and the inclusive last
                ' index.
                SpecialLessonCount = itemData(1)
                If itemData(0) <> "SJYUGYO:" Then Err.Raise(1099)
                ReDim Preserve Sentaku(SpecialLessonCount + 1)
                InitTbGOUDO(Sentaku)
                For i = 0 To SpecialLessonCount
                    ' x records whether any cell-flag row of this special lesson had an invalid
                    ' class or lesson code. When it is set, every placement row read below loses
                    ' its day and hour.
                    x = 0
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Sentaku(i).intNum = itemData(0)
                    Sentaku(i).strName = itemData(1)
                    Sentaku(i).strName1 = itemData(2)
                    Sentaku(i).strName2 = itemData(3)
                    If Trim(Sentaku(i).strName1) = "" Then Sentaku(i).strName1 = Sentaku(i).strName
                    If Trim(Sentaku(i).strName2) = "" Then Sentaku(i).strName2 = Sentaku(i).strName

                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    Sentaku(i).iLock = itemData(0)
                    Sentaku(i).iOPT = fstriNMExpand(itemData(1))

                    LineData += 1
                    ' This line holds one number, converted implicitly; cell-flag rows 0 to
                    ' intCRLTMAX follow, one per line.
                    Sentaku(i).intCRLTMAX = crltList(LineData)
                    For nn = 0 To Sentaku(i).intCRLTMAX
                        Sentaku(i).JName(0) = ""
                        jname = "                 "
                        LineData += 1
                        itemData = crltList(LineData).Split(","c)
                        Sentaku(i).CellFlags(nn).Column = itemData(0)
                        Sentaku(i).CellFlags(nn).Left = itemData(1)
                        Sentaku(i).CellFlags(nn).Row = itemData(2)
                        Sentaku(i).CellFlags(nn).Top = itemData(3)
                        ' FlagChars is forced to exactly 33 characters. PadRight(33) lengthens
                        ' short text, NUL characters become spaces, and ReDim Preserve trims
                        ' anything longer. Example: a 40-character field keeps only its first 33.
                        Sentaku(i).CellFlags(nn).FlagChars = CType(itemData(4), String).PadRight(33).Replace(Chr(0), " ").ToCharArray
                        If Sentaku(i).CellFlags(nn).FlagChars Is Nothing Then
                            Sentaku(i).CellFlags(nn).FlagChars = New Char(32) {}
                        ElseIf Sentaku(i).CellFlags(nn).FlagChars.Length <> 33 Then
                            ReDim Preserve Sentaku(i).CellFlags(nn).FlagChars(32)
                        End If
                        '選択状態のcrltの日本語値を日本語変数にコピー
                        jname = itemData(5)
                        ' Row 0 is stored with no range checks or name splitting. Rows 1 and up
                        ' have their class, room, lesson and teacher codes checked against the
                        ' loaded counts, and any code out of range or not positive becomes 0. Only
                        ' class and lesson failures set x.
                        If nn > 0 Then
                            If Sentaku(i).CellFlags(nn).Column > gintClass20 Or Sentaku(i).CellFlags(nn).Column <= 0 Then
                                Sentaku(i).CellFlags(nn).Column = 0
                                x = 1
                            End If
                            If Sentaku(i).CellFlags(nn).Row > gintRoom Or Sentaku(i).CellFlags(nn).Row <= 0 Then
                                Sentaku(i).CellFlags(nn).Row = 0
                            End If
                            If Sentaku(i).CellFlags(nn).Left > gintLesson20 Or Sentaku(i).CellFlags(nn).Left <= 0 Then
                                Sentaku(i).CellFlags(nn).Left = 0
                                x = 1
                            End If
                            If Sentaku(i).CellFlags(nn).Top > gintTeach20 Or Sentaku(i).CellFlags(nn).Top <= 0 Then
                                Sentaku(i).CellFlags(nn).Top = 0
                            End If
                            ' A name longer than 16 characters after trimming is split by
                            ' position: characters 1-16 into JName, 17-32 into JName1, 33 onward
                            ' into JName2. Empty parts fall back to JName. Example: an
                            ' 18-character name gives a 16-character JName, a 2-character JName1,
                            ' and a JName2 equal to JName.
                            If Len(Trim(jname)) > 16 Then
                                Sentaku(i).JName(nn) = Trim(Mid(jname, 1, 16))
                                Sentaku(i).JName1(nn) = Trim(Mid(jname, 17, 16))
                                If Trim(Sentaku(i).JName1(nn)) = "" Then Sentaku(i).JName1(nn) = Sentaku(i).JName(nn)
                                Sentaku(i).JName2(nn) = Trim(Mid(jname, 33))
                                If Trim(Sentaku(i).JName2(nn)) = "" Then Sentaku(i).JName2(nn) = Sentaku(i).JName(nn)
                            Else
                                Sentaku(i).JName(nn) = Trim(jname)
                                Sentaku(i).JName1(nn) = Trim(jname)
                                Sentaku(i).JName2(nn) = Trim(jname)
                            End If
                        End If
                    Next
                    ' JName(0) is cleared on every pass of the loop above, so whenever that loop
                    ' ran a default label is chosen here from the name. Names ending in 会議, 科会,
                    ' 年会, 部会 or 委員会 get 会議. Names ending in 実習 get 実習, names starting with 総合 get
                    ' 総合, and all others get 同時展開. Example: 職員会議 gets 会議.
                    If Trim(Sentaku(i).JName(0)) = "" Then
                        If Right("  " & Trim(Sentaku(i).strName), 2) = "会議" Or
                           Right("  " & Trim(Sentaku(i).strName), 2) = "科会" Or
                           Right("  " & Trim(Sentaku(i).strName), 2) = "年会" Or
                           Right("  " & Trim(Sentaku(i).strName), 2) = "部会" Or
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
                    '専科の個数
                    LineData += 1
                    ' Placement rows run from 1 to numMAX; a count of 0 reads none.
                    Sentaku(i).Counts.numMAX = crltList(LineData)
                    'その個数の時,時,ｵﾌﾟｼｮﾝ、同時専科数、同時専科名
                    For nn = 1 To Sentaku(i).Counts.numMAX
                        LineData += 1
                        itemData = crltList(LineData).Split(","c)
                        Sentaku(i).Counts.DayNumbers(nn) = itemData(0)
                        Sentaku(i).Counts.HourNumbers(nn) = itemData(1)
                        Sentaku(i).Counts.intHOPT(nn) = itemData(2)
                        Sentaku(i).Counts.LectureNumbers(nn) = itemData(3)
                        Sentaku(i).Counts.KamokuNumbers(nn) = itemData(4)
                        ' x is set only when a class or lesson code was zeroed. In that case
                        ' sJSSETALL also counts this special lesson in errSJUGYO and does not use
                        ' its placements.
                        If x > 0 Then
                            Sentaku(i).Counts.DayNumbers(nn) = 0
                            Sentaku(i).Counts.HourNumbers(nn) = 0
                        End If
                        '同時専科数の設定の場合
                        If Sentaku(i).Counts.KamokuNumbers(nn) > nn Then
                            Sentaku(i).Counts.LectureNumbers(nn) = nn + Sentaku(i).Counts.LectureNumbers(nn) - Sentaku(i).Counts.KamokuNumbers(nn)
                            Sentaku(i).Counts.KamokuNumbers(nn) = nn
                            If Sentaku(i).Counts.LectureNumbers(nn) <= 0 Or Sentaku(i).Counts.KamokuNumbers(nn) <= 0 Then
                                Sentaku(i).Counts.LectureNumbers(nn) = nn
                                Sentaku(i).Counts.KamokuNumbers(nn) = nn
                            End If
                        End If
                    Next
                Next
                Sentaku(0).strName = ""
                Sentaku(0).strName1 = ""
                Sentaku(0).strName2 = ""
                gintSMAX = SpecialLessonCount

                'JUGYOに始まる　
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                ' The lecture section starts with the JUGYO: tag and the inclusive last index;
                ' each lecture takes four lines plus its placement rows.
                LessonCount = itemData(1)
                If itemData(0) <> "JUGYO:" Then Err.Raise(1099)
                ReDim Preserve LectureTable(LessonCount + 1)
                InitLectureTable(LectureTable)
                For i = 0 To LessonCount
                    ' x works as for special lessons: an invalid class or lesson code clears the
                    ' day and hour of every placement row of this lecture.
                    x = 0
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    LectureTable(i).intNum = itemData(0)
                    LectureTable(i).strName = itemData(1)
                    LectureTable(i).strName1 = itemData(2)
                    LectureTable(i).strName2 = itemData(3)
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    LectureTable(i).iLock = itemData(0)
                    LectureTable(i).iOPT = fstriNMExpand(itemData(1))
                    LineData += 1
                    itemData = crltList(LineData).Split(","c)
                    LectureTable(i).CellFlags.Column = itemData(0)  'クラスコード　
                    LectureTable(i).CellFlags.Left = itemData(1)  '授業コード　
                    LectureTable(i).CellFlags.Row = itemData(2)  '教室コード　
                    LectureTable(i).CellFlags.Top = itemData(3)  '先生コード　
                    LectureTable(i).CellFlags.FlagChars = CType(itemData(4), String).PadRight(33).Replace(Chr(0), " ").ToCharArray
                    If LectureTable(i).CellFlags.FlagChars.Length <> 33 Then
                        ReDim Preserve LectureTable(i).CellFlags.FlagChars(32)
                    End If
                    If LectureTable(i).CellFlags.Column > gintClass20 Or LectureTable(i).CellFlags.Column <= 0 Then
                        LectureTable(i).CellFlags.Column = 0
                        x = 1
                    End If
                    If LectureTable(i).CellFlags.Row > gintRoom Or LectureTable(i).CellFlags.Row <= 0 Then
                        LectureTable(i).CellFlags.Row = 0
                    End If
                    If LectureTable(i).CellFlags.Left > gintLesson20 Or LectureTable(i).CellFlags.Left <= 0 Then
                        LectureTable(i).CellFlags.Left = 0
                        x = 1
                    End If
                    If LectureTable(i).CellFlags.Top > gintTeach20 Or LectureTable(i).CellFlags.Top <= 0 Then
                        LectureTable(i).CellFlags.Top = 0
                    End If

                    LineData += 1
                    LectureTable(i).Counts.numMAX = crltList(LineData)
                    'その個数の時,時,ｵﾌﾟｼｮﾝ、同時専科数、同時専科名
                    For nn = 1 To LectureTable(i).Counts.numMAX
                        LineData += 1
                        itemData = crltList(LineData).Split(","c)
                        LectureTable(i).Counts.DayNumbers(nn) = itemData(0)
                        LectureTable(i).Counts.HourNumbers(nn) = itemData(1)
                        LectureTable(i).Counts.intHOPT(nn) = itemData(2)
                        LectureTable(i).Counts.LectureNumbers(nn) = itemData(3)
                        LectureTable(i).Counts.KamokuNumbers(nn) = itemData(4)
                        ' Negative days and hours are clamped to 0 here, which the special-lesson
                        ' rows above do not do.
                        If LectureTable(i).Counts.DayNumbers(nn) < 0 Then LectureTable(i).Counts.DayNumbers(nn) = 0
                        If LectureTable(i).Counts.HourNumbers(nn) < 0 Then LectureTable(i).Counts.HourNumbers(nn) = 0
                        If x > 0 Then
                            LectureTable(i).Counts.DayNumbers(nn) = 0
                            LectureTable(i).Counts.HourNumbers(nn) = 0
                        End If
                        '同時専科数の設定の場合
                        If LectureTable(i).Counts.KamokuNumbers(nn) > nn Then
                            LectureTable(i).Counts.LectureNumbers(nn) = nn + LectureTable(i).Counts.LectureNumbers(nn) - LectureTable(i).Counts.KamokuNumbers(nn)
                            LectureTable(i).Counts.KamokuNumbers(nn) = nn
                            If LectureTable(i).Counts.LectureNumbers(nn) <= 0 Or LectureTable(i).Counts.KamokuNumbers(nn) <= 0 Then
                                LectureTable(i).Counts.LectureNumbers(nn) = nn
                                LectureTable(i).Counts.KamokuNumbers(nn) = nn
                            End If
                        End If
                    Next
                Next
                ' Entry 0 is blanked and its four codes zeroed; sJSSETALL starts at entry 1
                ' regardless.
                LectureTable(0).strName = ""
                LectureTable(0).strName1 = ""
                LectureTable(0).strName2 = ""
                LectureTable(0).CellFlags.Column = 0
                LectureTable(0).CellFlags.Row = 0
                LectureTable(0).CellFlags.Left = 0
                LectureTable(0).CellFlags.Top = 0

                'ｸﾗｽに始まる　配置
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                If itemData(0) <> "J-CLASS:" Then Err.Raise(1099)
                ReDim Preserve InClass(gintClass20 + 1)
                ReDim Preserve InClass2(gintClass20 + 1)
                ' InitTbINand2 runs over both arrays after the resize and before the per-slot
                ' values are filled.
                InitTbINand2(InClass, InClass2)
                For i = 0 To gintClass20
                    For d1 = 0 To gintDay
                        For d2 = 0 To gintHour
                            LineData += 1
                            ' Each slot is one count line, then count+1 lines of four fields, then
                            ' one line of six status fields. With gintDay=5, gintHour=6 and a
                            ' count of 0 in every slot, one class takes 42*3 = 126 lines.
                            InClass(i).Slots(d1, d2).intNum(0) = crltList(LineData)   'HH(d1,d2).IntNum(0)は数が入ってる
                            For j = 0 To InClass(i).Slots(d1, d2).intNum(0)
                                LineData += 1
                                itemData = crltList(LineData).Split(","c)
                                InClass(i).Slots(d1, d2).intNum(j) = itemData(0) '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                                InClass(i).Slots(d1, d2).KamokuNumbers(j) = itemData(1) '連続する場合のため、同一の教室名なし
                                InClass2(i).Slots(d1, d2).LectureNumbers(j) = itemData(2) '時間リ制約用累計数
                                InClass2(i).Slots(d1, d2).intHOPT(j) = itemData(3) ' 最適化事前情報
                            Next
                            LineData += 1
                            itemData = crltList(LineData).Split(","c)
                            InClass2(i).Slots(d1, d2).iBADCount = itemData(0)
                            InClass2(i).Slots(d1, d2).BadFlag1 = itemData(1)
                            InClass2(i).Slots(d1, d2).BadFlag2 = itemData(2)
                            InClass2(i).Slots(d1, d2).BadFlag3 = itemData(3)
                            InClass2(i).Slots(d1, d2).BadFlag4 = itemData(4)
                            InClass2(i).Slots(d1, d2).BadFlag5 = itemData(5)
                        Next
                    Next
                Next

                'ROOMに始まる　配置
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                If itemData(0) <> "J-Room:" Then Err.Raise(1099)
                ReDim Preserve InRoom(gintRoom + 1)
                ReDim Preserve InRoom2(gintRoom + 1)
                InitTbINand2(InRoom, InRoom2)
                For i = 0 To gintRoom
                    For d1 = 0 To gintDay
                        For d2 = 0 To gintHour
                            LineData += 1
                            InRoom(i).Slots(d1, d2).intNum(0) = CInt(crltList(LineData))  'HH(d1,d2).IntNum(0)は数が入ってる
                            For j = 0 To InRoom(i).Slots(d1, d2).intNum(0)
                                LineData += 1
                                itemData = crltList(LineData).Split(","c)
                                InRoom(i).Slots(d1, d2).intNum(j) = itemData(0) '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                                InRoom(i).Slots(d1, d2).KamokuNumbers(j) = itemData(1) '連続する場合のため、同一の教室名なし
                                InRoom2(i).Slots(d1, d2).LectureNumbers(j) = itemData(2) '時間リ制約用累計数
                                InRoom2(i).Slots(d1, d2).intHOPT(j) = itemData(3) '時間リ制約用累計数
                            Next
                            LineData += 1
                            itemData = crltList(LineData).Split(","c)
                            InRoom2(i).Slots(d1, d2).iBADCount = itemData(0)
                            InRoom2(i).Slots(d1, d2).BadFlag1 = itemData(1)
                            InRoom2(i).Slots(d1, d2).BadFlag2 = itemData(2)
                            InRoom2(i).Slots(d1, d2).BadFlag3 = itemData(3)
                            InRoom2(i).Slots(d1, d2).BadFlag4 = itemData(4)
                            InRoom2(i).Slots(d1, d2).BadFlag5 = itemData(5)
                        Next
                    Next
                Next

                'に始まる　配置
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                If itemData(0) <> "J-Lesson:" Then Err.Raise(1099)
                ReDim Preserve InLesson(gintLesson20 + 1)
                ReDim Preserve InLesson2(gintLesson20 + 1)
                InitTbINand2(InLesson, InLesson2)
                For i = 0 To gintLesson20
                    For d1 = 0 To gintDay
                        For d2 = 0 To gintHour
                            LineData += 1
                            InLesson(i).Slots(d1, d2).intNum(0) = CInt(crltList(LineData))  'HH(d1,d2).IntNum(0)は数が入ってる
                            For j = 0 To InLesson(i).Slots(d1, d2).intNum(0)
                                LineData += 1
                                itemData = crltList(LineData).Split(","c)
                                InLesson(i).Slots(d1, d2).intNum(j) = itemData(0) '授業ｺｰﾄﾞ、クラスの数だけ入ってる
                                InLesson(i).Slots(d1, d2).KamokuNumbers(j) = itemData(1) '連続する場合のため、同一の教室名なし
                                InLesson2(i).Slots(d1, d2).LectureNumbers(j) = itemData(2) '時間リ制約用累計数
                                InLesson2(i).Slots(d1, d2).intHOPT(j) = itemData(3) '時間リ制約用累計数
                            Next
                            LineData += 1
                            itemData = crltList(LineData).Split(","c)
                            InLesson2(i).Slots(d1, d2).iBADCount = itemData(0)
                            InLesson2(i).Slots(d1, d2).BadFlag1 = itemData(1)
                            InLesson2(i).Slots(d1, d2).BadFlag2 = itemData(2)
                            InLesson2(i).Slots(d1, d2).BadFlag3 = itemData(3)
                            InLesson2(i).Slots(d1, d2).BadFlag4 = itemData(4)
                            InLesson2(i).Slots(d1, d2).BadFlag5 = itemData(5)
                        Next
                    Next
                Next

                'TEACHに始まる　配置
                LineData += 1
                itemData = crltList(LineData).Split(","c)
                If itemData(0) <> "J-Teach:" Then Err.Raise(1099)
                ReDim Preserve InTeach(gintTeach20 + 1)
                ReDim Preserve InTeach2(gintTeach20 + 1)
                InitTbINand2(InTeach, InTeach2)
                For i = 0 To gintTeach20
                    For d1 = 0 To gintDay
                        For d2 = 0 To gintHour
                            LineData += 1
                            InTeach(i).Slots(d1, d2).intNum(0) = CInt(crltList(LineData))
                            For j = 0 To InTeach(i).Slots(d1, d2).intNum(0)
                                LineData += 1
                                itemData = crltList(LineData).Split(","c)
                                InTeach(i).Slots(d1, d2).intNum(j) = itemData(0)
                                InTeach(i).Slots(d1, d2).KamokuNumbers(j) = itemData(1)
                                InTeach2(i).Slots(d1, d2).LectureNumbers(j) = itemData(2)
                                InTeach2(i).Slots(d1, d2).intHOPT(j) = itemData(3)
                            Next
                            LineData += 1
                            itemData = crltList(LineData).Split(","c)
                            InTeach2(i).Slots(d1, d2).iBADCount = itemData(0)
                            InTeach2(i).Slots(d1, d2).BadFlag1 = itemData(1)
                            InTeach2(i).Slots(d1, d2).BadFlag2 = itemData(2)
                            InTeach2(i).Slots(d1, d2).BadFlag3 = itemData(3)
                            InTeach2(i).Slots(d1, d2).BadFlag4 = itemData(4)
                            InTeach2(i).Slots(d1, d2).BadFlag5 = itemData(5)
                        Next
                    Next
                Next

                ' The guard is cleared here, before sJSSETALL runs, whereas FunGetIdeFileJ2 keeps
                ' its guard set through the derived-table step.
                busyNewReadJ = False
                GC.Collect()

                'sjssetを設定
                Call sJSSETALL()

                'ﾚｯﾂｼｮﾝの準備
                Dim gintyobiCount As Short
                ' The position numbering and weekday mapping below are the same as in
                ' FunGetIdeFileJ2.
                gintyobiCount = 0
                For i = 1 To 96
                    Dim x2, y1 As Short
                    x2 = ((i - 1) \ 8) + 1
                    y1 = ((i - 1) Mod 8) + 1
                    gintNumobi(i) = 0
                    If gintKihon.Cells(x2, y1) = 1 Or gintKihon.Cells(x2, y1) = 9 Or gintKihon.Cells(x2, y1) = 57 Then
                        gintyobiCount = gintyobiCount + 1
                        gintobiNum(i) = gintyobiCount
                        gintNumobi(gintyobiCount) = i
                    Else
                        gintobiNum(i) = 0
                    End If
                Next i
                obiMAX = gintyobiCount
                For i = 1 To gintDMAX
                    If InStr(gstrDay(i), "月") > 0 Or InStr(gstrDay(i), "mon") > 0 Then
                        gintYOBI(i) = 0
                    ElseIf InStr(gstrDay(i), "火") > 0 Or InStr(gstrDay(i), "tue") > 0 Then
                        gintYOBI(i) = 1
                    ElseIf InStr(gstrDay(i), "水") > 0 Or InStr(gstrDay(i), "wed") > 0 Then
                        gintYOBI(i) = 2
                    ElseIf InStr(gstrDay(i), "木") > 0 Or InStr(gstrDay(i), "thu") > 0 Then
                        gintYOBI(i) = 3
                    ElseIf InStr(gstrDay(i), "金") > 0 Or InStr(gstrDay(i), "fri") > 0 Then
                        gintYOBI(i) = 4
                    ElseIf InStr(gstrDay(i), "土") > 0 Or InStr(gstrDay(i), "sat") > 0 Then
                        gintYOBI(i) = 5
                    ElseIf InStr(gstrDay(i), "日") > 0 Or InStr(gstrDay(i), "sun") > 0 Then
                        gintYOBI(i) = 6
                    Else
                        gintYOBI(i) = (i - 1) Mod 7
                    End If
                Next i

                busyNewReadJ = False
                Return Ret
            Catch ex As Exception         '2024新しいコード
                ' Any failure during parsing lands here, including the 1098 and 1099 raised above,
                ' and Ret takes Err.Number before Err.Clear. Error 9 is the VB number for an index
                ' out of range, which a file with too few lines or fields produces.
                busyNewReadJ = False
                Ret = Err.Number
                Select Case Err.Number
                    Case 9
                        Call MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", vbExclamation, "エラー")
                        Err.Clear()

                    Case 1098
                        Call MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", vbExclamation, "エラー")
                        Err.Clear()
                    Case 1099
                        Call MsgBox("指定されたファイルは、データが壊れているか、サクラのＡＩ時間割 のファイルではありません。読み込むことができません。", vbExclamation, "エラー")
                        Err.Clear()
                    Case Else
                        Call MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", vbExclamation, "エラー")
                        gstrDESTPATH = gstrDataFileName
                        Err.Clear()
                End Select
            End Try
            ' Reached only after the parse Catch, because the success path has already returned.
            busyNewReadJ = False

        End If

        Return Ret
    End Function
    '教諭等の優先コマのデータを読み込ませることで各専科のオプションに○×を設定する
    Public Sub sJSSETALL()
        'すべての専科において○×をtbOPT9,tbOPT10,tbOPT11,tbOPT12に設定する
        On Error Resume Next
        ' Rebuilds each lecture's and special lesson's option grid from a fresh copy of the base
        ' grid, then overlays its placement rows. A row with both day and hour above 0 writes its
        ' intHOPT into that cell. It also recounts gintKMAX, gintNOKORI and errSJUGYO. On Error
        ' Resume Next makes any failing statement, such as a day or hour beyond the grid, be
        ' skipped while processing continues.
        Dim ii, i, x, y, j As Short
        Dim xx, yy As Short
        Dim KomaCount As Short = 0

        Dim OxCount As Integer '同一時間に同一専科は1コマのみなら１その他はエラー
        Dim i1 As Integer

        '専科エラー検知用　0:OK　1:エラー
        errSJUGYO = 0

        gintNOKORI = 0
        If LessonCount > 0 Then
            For ii = 1 To LessonCount
                ' Clone gives every lecture its own array, so overlaying placements changes
                ' neither gintKihon nor other lectures.
                LectureTable(ii).iOPT.Cells = gintKihon.Cells.Clone()
                ' Only lectures with all four codes nonzero get the overlay and are counted.
                ' FunGetIdeFileJ zeroes out-of-range codes, so such lectures are excluded here.
                If LectureTable(ii).CellFlags.Column <> 0 And LectureTable(ii).CellFlags.Row <> 0 And LectureTable(ii).CellFlags.Left <> 0 And LectureTable(ii).CellFlags.Top <> 0 Then
                    If LectureTable(ii).Counts.numMAX > 0 Then
                        y = 0
                        For i = 1 To LectureTable(ii).Counts.numMAX
                            If LectureTable(ii).Counts.DayNumbers(i) > 0 And LectureTable(ii).Counts.HourNumbers(i) > 0 Then
                                LectureTable(ii).iOPT.Cells(LectureTable(ii).Counts.DayNumbers(i), LectureTable(ii).Counts.HourNumbers(i)) = LectureTable(ii).Counts.intHOPT(i)
                            End If
                            ' Every placement row of a counted lecture adds 1 to KomaCount. Rows
                            ' with intHOPT of 19 or below also add to gintNOKORI when both day and
                            ' hour are 0. Example: rows with intHOPT 20, 5 and 5, where only the
                            ' last has day 0 and hour 0, add 3 to KomaCount and 1 to gintNOKORI.
                            If LectureTable(ii).Counts.intHOPT(i) > 19 Then
                                xx = LectureTable(ii).Counts.DayNumbers(i)
                                yy = LectureTable(ii).Counts.HourNumbers(i)
                                '同時専科チェック
                                OxCount = 0
                                For j = 1 To LectureTable(ii).Counts.numMAX
                                    If LectureTable(ii).Counts.LectureNumbers(i) = LectureTable(ii).Counts.LectureNumbers(j) Then
                                        OxCount += 1
                                        '同時専科は数を数える。
                                    End If
                                Next
                                y = LectureTable(ii).Counts.LectureNumbers(i)
                                KomaCount += 1
                            Else
                                y = LectureTable(ii).Counts.LectureNumbers(i)
                                KomaCount += 1
                                If LectureTable(ii).Counts.DayNumbers(i) = 0 And LectureTable(ii).Counts.HourNumbers(i) = 0 Then
                                    gintNOKORI += 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If
        If SpecialLessonCount > 0 Then
            For j = 1 To SpecialLessonCount
                ' Special lessons get the same fresh grid copy. The overlay happens only when
                ' every cell-flag row from 1 to intCRLTMAX has all four codes nonzero.
                Sentaku(j).iOPT.Cells = gintKihon.Cells.Clone()
                x = 0
                If Sentaku(j).intCRLTMAX > 0 Then
                    For ii = 1 To Sentaku(j).intCRLTMAX
                        If Sentaku(j).CellFlags(ii).Column = 0 Or
                           Sentaku(j).CellFlags(ii).Row = 0 Or
                           Sentaku(j).CellFlags(ii).Left = 0 Or
                           Sentaku(j).CellFlags(ii).Top = 0 Then
                            ' errSJUGYO rises once per incomplete row, so a special lesson with
                            ' two bad rows adds 2.
                            errSJUGYO += 1
                            x = 1
                        End If
                    Next
                    If x = 0 Then
                        ' A fully coded special lesson with no placement rows also counts as one
                        ' error.
                        If Sentaku(j).Counts.numMAX = 0 Then
                            errSJUGYO += 1
                        Else
                            y = 0
                            For i = 1 To Sentaku(j).Counts.numMAX
                                If Sentaku(j).Counts.DayNumbers(i) > 0 And Sentaku(j).Counts.HourNumbers(i) > 0 Then
                                    Sentaku(j).iOPT.Cells(Sentaku(j).Counts.DayNumbers(i), Sentaku(j).Counts.HourNumbers(i)) = Sentaku(j).Counts.intHOPT(i)
                                End If
                                ' Special lessons use 39 instead of 19 as the intHOPT limit for
                                ' the gintNOKORI check.
                                If Sentaku(j).Counts.intHOPT(i) > 39 Then
                                    xx = Sentaku(j).Counts.DayNumbers(i)
                                    yy = Sentaku(j).Counts.HourNumbers(i)
                                    '同時専科チェック
                                    OxCount = 0
                                    For i1 = 1 To Sentaku(j).Counts.numMAX
                                        If Sentaku(j).Counts.LectureNumbers(i) = Sentaku(j).Counts.LectureNumbers(i1) Then
                                            OxCount += 1
                                        End If
                                    Next
                                    y = Sentaku(j).Counts.LectureNumbers(i)
                                    KomaCount += 1
                                Else
                                    y = Sentaku(j).Counts.LectureNumbers(i)
                                    KomaCount += 1
                                    If Sentaku(j).Counts.DayNumbers(i) = 0 And Sentaku(j).Counts.HourNumbers(i) = 0 Then
                                        gintNOKORI += 1
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If
        Application.DoEvents()

        ' KomaCount sums both loops, so gintKMAX covers lectures and special lessons together.
        gintKMAX = KomaCount
    End Sub


    ''' <summary>
    ''' Decodes a grid string into an OptionTable. Every cell of rows 0-12 and columns 0-16 is first
    ''' set to 0. Then each row from 0 to gintDay reads gintHour+1 two-character numbers and skips
    ''' one separator character. Example: gintDay=1, gintHour=2 and the text 010203 040506 give row
    ''' 0 = 1,2,3 and row 1 = 4,5,6.
    ''' </summary>
    Function fstriNMExpand(ByVal inST As String) As OptionTable
        Dim i As Integer, j As Integer
        Dim jj As Integer
        Dim OutTB As OptionTable

        OutTB.Initialize()

        jj = 1
        For j = 0 To 12
            For i = 0 To 16
                OutTB.Cells(j, i) = 0
            Next
        Next
        For j = 0 To gintDay
            For i = 0 To gintHour
                ' Val reads the leading number of the two-character slice, so blanks or letters
                ' give 0. Mid past the end of the string returns an empty string, which also gives
                ' 0, so a short string leaves the trailing cells at 0.
                OutTB.Cells(j, i) = CInt(Val(Mid(inST, jj, 2)))
                jj = jj + 2
            Next
            jj += 1
        Next
        Return OutTB
    End Function

    ''' <summary>
    ''' Puts sAddFile at the top of the recent-file list kept in the registry, shifting existing
    ''' entries down one slot. The shift stops once it overwrites the slot that held sAddFile, or
    ''' reaches an empty slot, so a repeated file moves up without being duplicated. When the whole
    ''' list was shifted, the displaced last entry is appended only if Num is below Max; otherwise
    ''' it is dropped.
    ''' </summary>
    Public Sub subPutRecentFiles(ByRef sAddFile As String)
        'ファイルが編集されるときに記録させる。
        On Error Resume Next
        ' Num and Max are reloaded from the registry on every call, defaulting to 0 and 10. On
        ' Error Resume Next makes a failing registry call skip that statement and carry on.
        giRecentNumber = GetSetting("cyvibex", "Recent", "Num", 0)
        giRecentNumMAX = GetSetting("cyvibex", "Recent", "Max", 10)
        If sAddFile = "" Then Exit Sub

        Dim i As Short
        Dim wNum As String
        Dim w2 As String
        Dim wAdd As String
        wAdd = sAddFile
        ' Example: with C,A,B and Num 3, adding A puts A in slot 1 and carries C. Slot 2 gets C,
        ' and its old value A matches, so the list ends as A,C,B. Adding D to A,B with Num 2 gives
        ' D,A in slots 1-2, then B is appended as slot 3 and Num becomes 3.
        For i = 1 To giRecentNumber
            wNum = GetSetting("cyvibex", "Recent", Trim(Str(i)), "")
            w2 = wAdd
            SaveSetting("cyvibex", "Recent", Trim(Str(i)), w2)
            If wNum = sAddFile Then Exit Sub
            If wNum = "" Then Exit Sub
            wAdd = wNum
        Next
        'もし、ファイルの数が登録数より少なかったら
        If giRecentNumber < giRecentNumMAX Then
            giRecentNumber = giRecentNumber + 1
            SaveSetting("cyvibex", "Recent", Trim(Str(giRecentNumber)), wAdd)
            SaveSetting("cyvibex", "Recent", "Num", CStr(giRecentNumber))
        End If
        Err.Clear()
    End Sub
End Module
