' Writes the whole timetable dataset to a text file as a fixed sequence of labelled sections. The
' order is a header line, HEAD and OPTION settings, the CLASS, ROOM, LESSON, TEACH, SJYUGYO and
' JUGYO master records, and then the day-by-hour placement grids for classes, rooms, lessons and
' teachers. A module-level flag refuses a second call while a write is still in progress. An On
' Error handler reports common file errors, puts gstrDESTPATH back from gstrDataFileName, closes
' the file and clears the flag. Some in-memory records are changed while being written, so a call
' has side effects even when it fails.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module fileinout
    '  *---------------------------------------------------------------------------------------
    '  *  機 能：ファイル出力（一時ファイル経由）
    '  *---------------------------------------------------------------------------------------


    '機能：データ処理

    Private putIdeFile2Running As Boolean
    ''' <summary>
    ''' Returns 1 if a write is already in progress, 0 when every section is written, or the Err
    ''' number when the handler runs and the user does not retry. Any reader of the file must
    ''' consume lines in exactly this order, because sections are found by position rather than by
    ''' searching for their labels.
    ''' </summary>
    Public Function funPutIdeFile2(ByVal FileName As String) As Short
        ' DayCount, HourCount and jyugyoi index a grid's day, hour and per-slot entries. DayCount
        ' is also reused as a plain list index for the CRLT and JYU lists. KamCount walks the
        ' option table and KojinCount walks the entities of each section.
        Dim DayCount As Short
        Dim HourCount As Short
        Dim KamCount As Short
        Dim jyugyoi As Short
        Dim KojinCount As Short

        'すでに書き出し処理中であれば、処理を停止する
        'データの注文はShift+フォーカス遷移ができるため
        If putIdeFile2Running = True Then
            ' Leaves putIdeFile2Running untouched, so the call that is already writing still owns
            ' the flag and clears it itself.
            funPutIdeFile2 = 1
            Exit Function
        End If
        ' Set before any file work; both the success path and the handler end by clearing it.
        putIdeFile2Running = True


        ' From here on, any failure jumps to the handler, which resets putIdeFile2Running. Without it putIdeFile2Running would
        ' stay True.
        On Error GoTo ErrorPutIdeFile2

        ' With Option Strict Off, False converts to 0, which is the success value.
        funPutIdeFile2 = False

        '一時ファイルに全データを書き出す
        Dim FileNo As Short
        ' FileNo starts at 0, so if the failure happens before a number is assigned, the handler's
        ' close is skipped.
        FileNo = FreeFile()

        ' Output mode creates the file or truncates an existing one. Errors such as 53, 55, 70, 75
        ' or 76 raised here jump to the handler.
        FileOpen(FileNo, FileName, OpenMode.Output)
        'Header
        '2000	Version, (dummy), Backup-Count, Saved date, Saved time, Mode
        WriteLine(FileNo, 2000, 0, 0, VB.Format(VB.Today, "yyyy/MM/dd"), VB.Format(VB.TimeOfDay, "HH:mm:ss"), 0)
        ' These are set right after the header line, so they hold the new time even if a later
        ' section fails.
        gSavedDate = VB.Today
        gSavedTime = VB.TimeOfDay

        'HEAD
        '"HEAD:", 0
        WriteLine(FileNo, "HEAD:", 0)
        ' 1, 2, 3, 4, 5, 6, GName
        WriteLine(FileNo, gintGakko(1), gintGakko(2), gintGakko(3), gintGakko(4), gintGakko(5), gintGakko(6), gstrGName)
        ' 1, Hiruyasumi
        WriteLine(FileNo, gstrJName, gintHiruyasumi)
        ' Days;    Names
        WriteLine(FileNo, gintDay, gstrDay(1), gstrDay(2), gstrDay(3), gstrDay(4), gstrDay(5), gstrDay(6), gstrDay(7), gstrDay(8), gstrDay(9), gstrDay(10), gstrDay(11), gstrDay(12), gstrDay(13), gstrDay(14))
        ' Hours;   Names
        WriteLine(FileNo, gintHour, gstrHour(1), gstrHour(2), gstrHour(3), gstrHour(4), gstrHour(5), gstrHour(6), gstrHour(7), gstrHour(8), gstrHour(9), gstrHour(10), gstrHour(11), gstrHour(12), gstrHour(13), gstrHour(14), gstrHour(15), gstrHour(16))
        ' Kihon Ken Kyo Sei Kam, Yoh Kyo Mak Moku Kin Nic Dou Hah
        WriteLine(FileNo, fstriNMComp(gintKihon))
        '"OPTION:", 0
        WriteLine(FileNo, "OPTION:", 0)
        'Option Count
        WriteLine(FileNo, gintOPTKamMAX)
        'OPTION Names
        For KamCount = 0 To gintOPTKamMAX
            ' The loop is inclusive, so gintOPTKamMAX = 3 writes four lines, each holding rows 0
            ' to 3 of one option column.
            WriteLine(FileNo, gintOPTKam(0, KamCount), gintOPTKam(1, KamCount), gintOPTKam(2, KamCount), gintOPTKam(3, KamCount))
        Next
        ' Siko, ABC, Onaji, Max, Ren, Gozen, Yoko
        WriteLine(FileNo, gintSIKO, gintABC, gintONAJI, gintOPTMAX, gintOPTREN, gintOPTGOZEN, gintOPTYOKO)
        ' Dummy Data 2000, 0, 色取り設定データ, Dummy, Dummy,
        WriteLine(FileNo, gintOBIFLG, gintOPTRENBRK, gintTeachMASK, fstriNMComp(gintMASK), "dummy", "dummy")
        'CLASS: Data
        WriteLine(FileNo, "CLASS:", gintClass)
        ' Slot 0 of each entity array carries the section's colour flag in lngColor. Since every
        ' loop starts at 0, slot 0 is written as a record too: the section line says gintClass,
        ' but gintClass + 1 records follow.
        Class_Renamed(0).lngColor = gintCColorFlg
        For KojinCount = 0 To gintClass
            ' olColorJunCONV receives iOPT, lngColor and intPRTJun before fstriNMComp packs iOPT,
            ' so any change it makes to iOPT ends up in the written record.
            olColorJunCONV(Class_Renamed(KojinCount).iOPT, Class_Renamed(KojinCount).lngColor, Class_Renamed(KojinCount).intPRTJun)

            ' Each entity takes three lines: number and names, then room, length and attributes,
            ' then lock and packed options. The three names are trimmed, but strsCHOOL is written
            ' as stored.
            WriteLine(FileNo, Class_Renamed(KojinCount).intNum, Trim(Class_Renamed(KojinCount).strName), Trim(Class_Renamed(KojinCount).strName1), Trim(Class_Renamed(KojinCount).strName2), Class_Renamed(KojinCount).strsCHOOL)
            WriteLine(FileNo, Class_Renamed(KojinCount).intRoom, Class_Renamed(KojinCount).intLEN, Class_Renamed(KojinCount).strZoku1, Class_Renamed(KojinCount).strZoku2, Class_Renamed(KojinCount).strZoku3)
            WriteLine(FileNo, Class_Renamed(KojinCount).iLock, fstriNMComp(Class_Renamed(KojinCount).iOPT))
        Next
        'ROOM: Data
        WriteLine(FileNo, "ROOM:", gintRoom)
        ' Same slot-0 colour convention as CLASS, using gintRColorFlg.
        Room(0).lngColor = gintRColorFlg
        For KojinCount = 0 To gintRoom
            olColorJunCONV(Room(KojinCount).iOPT, Room(KojinCount).lngColor, Room(KojinCount).intPRTJun)

            WriteLine(FileNo, Room(KojinCount).intNum, Trim(Room(KojinCount).strName), Trim(Room(KojinCount).strName1), Trim(Room(KojinCount).strName2), Room(KojinCount).strsCHOOL)
            WriteLine(FileNo, Room(KojinCount).intRoom, Room(KojinCount).intLEN, Room(KojinCount).strZoku1, Room(KojinCount).strZoku2, Room(KojinCount).strZoku3)
            WriteLine(FileNo, Room(KojinCount).iLock, fstriNMComp(Room(KojinCount).iOPT))
        Next
        'LESSON: Data
        WriteLine(FileNo, "LESSON:", gintLesson)
        ' Same slot-0 colour convention, using gintLColorFlg.
        Lesson(0).lngColor = gintLColorFlg
        For KojinCount = 0 To gintLesson
            olColorJunCONV(Lesson(KojinCount).iOPT, Lesson(KojinCount).lngColor, Lesson(KojinCount).intPRTJun)

            ' Folds intNOCount into option cell (0, 8) and int2PerDay + 1 into cell (0, 7), so
            ' both travel inside the packed option field. For example, int2PerDay = 0 is stored as
            ' 1. The in-memory lesson keeps these values after the call.
            Lesson(KojinCount).iOPT.iNM(0, 8) = Lesson(KojinCount).intNOCount
            Lesson(KojinCount).iOPT.iNM(0, 7) = Lesson(KojinCount).int2PerDay + 1

            WriteLine(FileNo, Lesson(KojinCount).intNum, Trim(Lesson(KojinCount).strName), Trim(Lesson(KojinCount).strName1), Trim(Lesson(KojinCount).strName2), Lesson(KojinCount).strsCHOOL)
            WriteLine(FileNo, Lesson(KojinCount).intRoom, Lesson(KojinCount).intLEN, Lesson(KojinCount).strZoku1, Lesson(KojinCount).strZoku2, Lesson(KojinCount).strZoku3)
            WriteLine(FileNo, Lesson(KojinCount).iLock, fstriNMComp(Lesson(KojinCount).iOPT))
        Next
        'TEACH: Data
        WriteLine(FileNo, "TEACH:", gintTeach)
        ' Same slot-0 colour convention, using gintTColorFlg.
        Teach(0).lngColor = gintTColorFlg

        For KojinCount = 0 To gintTeach
            olColorJunCONV(Teach(KojinCount).iOPT, Teach(KojinCount).lngColor, Teach(KojinCount).intPRTJun)
            WriteLine(FileNo, Teach(KojinCount).intNum, Trim(Teach(KojinCount).strName), Trim(Teach(KojinCount).strName1), Trim(Teach(KojinCount).strName2), Teach(KojinCount).strsCHOOL)
            ' Teacher records differ in layout from the other sections: this line carries six
            ' attributes instead of three.
            WriteLine(FileNo, Teach(KojinCount).intRoom, Teach(KojinCount).intLEN, Teach(KojinCount).strZoku1, Teach(KojinCount).strZoku2, Teach(KojinCount).strZoku3, Teach(KojinCount).strZoku4, Teach(KojinCount).strZoku5, Teach(KojinCount).strZoku6)
            ' optRENZOK, optMAX and optMASK come before the lock, so the teacher's third line has
            ' five fields rather than two.
            WriteLine(FileNo, Teach(KojinCount).optRENZOK, Teach(KojinCount).optMAX, Teach(KojinCount).optMASK, Teach(KojinCount).iLock, fstriNMComp(Teach(KojinCount).iOPT))
        Next
        'SJYUGYO: Data
        WriteLine(FileNo, "SJYUGYO:", gintSJyugyo)
        Sentaku(0).lngColor = gintSColorFlg

        For KojinCount = 0 To gintSJyugyo
            olColorJunCONV(Sentaku(KojinCount).iOPT, Sentaku(KojinCount).lngColor, Sentaku(KojinCount).intPRTJun)

            ' Elective records have no room or attribute line: names, lock and options, then two
            ' counted lists.
            WriteLine(FileNo, Sentaku(KojinCount).intNum, Trim(Sentaku(KojinCount).strName), Trim(Sentaku(KojinCount).strName1), Trim(Sentaku(KojinCount).strName2))
            WriteLine(FileNo, Sentaku(KojinCount).iLock, fstriNMComp(Sentaku(KojinCount).iOPT))
            ' The count is followed by count + 1 lines from index 0, so intCRLTMAX = 2 writes "2"
            ' and then three lines.
            WriteLine(FileNo, Sentaku(KojinCount).intCRLTMAX)
            For DayCount = 0 To Sentaku(KojinCount).intCRLTMAX
                WriteLine(FileNo, Sentaku(KojinCount).CRLT(DayCount).intC, Sentaku(KojinCount).CRLT(DayCount).intL, Sentaku(KojinCount).CRLT(DayCount).intR, Sentaku(KojinCount).CRLT(DayCount).intT, Sentaku(KojinCount).CRLT(DayCount).jFlg, Trim(Sentaku(KojinCount).JName(DayCount)))
            Next
            ' The JYU list runs from 1, so numMAX = 0 writes only "0" and no entry lines.
            WriteLine(FileNo, Sentaku(KojinCount).JYU.numMAX)
            For DayCount = 1 To Sentaku(KojinCount).JYU.numMAX
                WriteLine(FileNo, Sentaku(KojinCount).JYU.intDnum(DayCount), Sentaku(KojinCount).JYU.intHnum(DayCount), Sentaku(KojinCount).JYU.intHOPT(DayCount), Sentaku(KojinCount).JYU.intJnum(DayCount), Sentaku(KojinCount).JYU.intKnum(DayCount))
            Next
        Next
        'JUGYO: Data
        WriteLine(FileNo, "JUGYO:", gintJyugyo)
        ' JUGYO records skip colour conversion and hold a single CRLT entry instead of a list.
        For KojinCount = 0 To gintJyugyo
            WriteLine(FileNo, JUGYO(KojinCount).intNum, Trim(JUGYO(KojinCount).strName), Trim(JUGYO(KojinCount).strName1), Trim(JUGYO(KojinCount).strName2))
            WriteLine(FileNo, JUGYO(KojinCount).iLock, fstriNMComp(JUGYO(KojinCount).iOPT))
            ' jFlg is passed to the String constructor as a character array, so it is written as
            ' one quoted string.
            WriteLine(FileNo, JUGYO(KojinCount).CRLT.intC, JUGYO(KojinCount).CRLT.intL, JUGYO(KojinCount).CRLT.intR, JUGYO(KojinCount).CRLT.intT, New String(JUGYO(KojinCount).CRLT.jFlg))
            WriteLine(FileNo, JUGYO(KojinCount).JYU.numMAX)
            For DayCount = 1 To JUGYO(KojinCount).JYU.numMAX
                WriteLine(FileNo, JUGYO(KojinCount).JYU.intDnum(DayCount), JUGYO(KojinCount).JYU.intHnum(DayCount), JUGYO(KojinCount).JYU.intHOPT(DayCount), JUGYO(KojinCount).JYU.intJnum(DayCount), JUGYO(KojinCount).JYU.intKnum(DayCount))
            Next
        Next

        'J-CLASS: Data
        WriteLine(FileNo, "J-CLASS:", gintClass)
        ' Every class gets (gintDay + 1) × (gintHour + 1) cells, including day 0 and hour 0. For
        ' example, gintDay = 5 and gintHour = 6 gives 42 cells per class.
        For KojinCount = 0 To gintClass
            For DayCount = 0 To gintDay
                For HourCount = 0 To gintHour
                    ' intNum(0) is the cell's entry count. The inner loop runs from 0 to that
                    ' count inclusive, so a count of 2 produces three lines, and the first repeats
                    ' the count in its first field.
                    WriteLine(FileNo, InClass(KojinCount).DDHH(DayCount, HourCount).intNum(0))
                    For jyugyoi = 0 To InClass(KojinCount).DDHH(DayCount, HourCount).intNum(0)
                        ' InClass and InClass2 are parallel arrays with the same indexes. The
                        ' number and intKnum come from the first, and intJnum and intHOPT come
                        ' from the second.
                        WriteLine(FileNo, InClass(KojinCount).DDHH(DayCount, HourCount).intNum(jyugyoi), InClass(KojinCount).DDHH(DayCount, HourCount).intKnum(jyugyoi), InClass2(KojinCount).DDHH(DayCount, HourCount).intJnum(jyugyoi), InClass2(KojinCount).DDHH(DayCount, HourCount).intHOPT(jyugyoi))
                    Next
                    ' Each cell closes with one line holding the bad count and five flags, even
                    ' when the cell is empty.
                    WriteLine(FileNo, InClass2(KojinCount).DDHH(DayCount, HourCount).iBADCount, InClass2(KojinCount).DDHH(DayCount, HourCount).iBadFLG1, InClass2(KojinCount).DDHH(DayCount, HourCount).iBadFLG2, InClass2(KojinCount).DDHH(DayCount, HourCount).iBadFLG3, InClass2(KojinCount).DDHH(DayCount, HourCount).iBadFLG4, InClass2(KojinCount).DDHH(DayCount, HourCount).iBadFLG5)
                Next
            Next
        Next

        'J-Room: Data
        WriteLine(FileNo, "J-Room:", gintRoom)
        ' Same cell layout as J-CLASS, using InRoom and InRoom2.
        For KojinCount = 0 To gintRoom
            For DayCount = 0 To gintDay
                For HourCount = 0 To gintHour
                    WriteLine(FileNo, InRoom(KojinCount).DDHH(DayCount, HourCount).intNum(0))
                    For jyugyoi = 0 To InRoom(KojinCount).DDHH(DayCount, HourCount).intNum(0)
                        WriteLine(FileNo, InRoom(KojinCount).DDHH(DayCount, HourCount).intNum(jyugyoi), InRoom(KojinCount).DDHH(DayCount, HourCount).intKnum(jyugyoi), InRoom2(KojinCount).DDHH(DayCount, HourCount).intJnum(jyugyoi), InRoom2(KojinCount).DDHH(DayCount, HourCount).intHOPT(jyugyoi))
                    Next
                    WriteLine(FileNo, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBADCount, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBadFLG1, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBadFLG2, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBadFLG3, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBadFLG4, InRoom2(KojinCount).DDHH(DayCount, HourCount).iBadFLG5)
                Next
            Next
        Next

        'J-Lesson: Data
        WriteLine(FileNo, "J-Lesson:", gintLesson)
        ' Same cell layout, using InLesson and InLesson2.
        For KojinCount = 0 To gintLesson
            For DayCount = 0 To gintDay
                For HourCount = 0 To gintHour
                    WriteLine(FileNo, InLesson(KojinCount).DDHH(DayCount, HourCount).intNum(0))
                    For jyugyoi = 0 To InLesson(KojinCount).DDHH(DayCount, HourCount).intNum(0)
                        WriteLine(FileNo, InLesson(KojinCount).DDHH(DayCount, HourCount).intNum(jyugyoi), InLesson(KojinCount).DDHH(DayCount, HourCount).intKnum(jyugyoi), InLesson2(KojinCount).DDHH(DayCount, HourCount).intJnum(jyugyoi), InLesson2(KojinCount).DDHH(DayCount, HourCount).intHOPT(jyugyoi))
                    Next
                    WriteLine(FileNo, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBADCount, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBadFLG1, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBadFLG2, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBadFLG3, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBadFLG4, InLesson2(KojinCount).DDHH(DayCount, HourCount).iBadFLG5)
                Next
            Next
        Next

        'J-Teach: Data
        WriteLine(FileNo, "J-Teach:", gintTeach)
        ' Same cell layout, using InTeach and InTeach2.
        For KojinCount = 0 To gintTeach
            For DayCount = 0 To gintDay
                For HourCount = 0 To gintHour
                    WriteLine(FileNo, InTeach(KojinCount).DDHH(DayCount, HourCount).intNum(0))
                    For jyugyoi = 0 To InTeach(KojinCount).DDHH(DayCount, HourCount).intNum(0)
                        WriteLine(FileNo, InTeach(KojinCount).DDHH(DayCount, HourCount).intNum(jyugyoi), InTeach(KojinCount).DDHH(DayCount, HourCount).intKnum(jyugyoi), InTeach2(KojinCount).DDHH(DayCount, HourCount).intJnum(jyugyoi), InTeach2(KojinCount).DDHH(DayCount, HourCount).intHOPT(jyugyoi))
                    Next
                    WriteLine(FileNo, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBADCount, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBadFLG1, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBadFLG2, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBadFLG3, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBadFLG4, InTeach2(KojinCount).DDHH(DayCount, HourCount).iBadFLG5)
                Next
            Next
        Next

        ' The file is closed here only when every section has been written. All error paths close
        ' it at the end of the handler.
        FileClose(FileNo)

        ' The update flag is cleared only after a full write, so a failed save keeps the data
        ' marked as changed.
        gintUpdateFlg = 0

        ' Exit Function stops the success path from falling into the handler below.
        putIdeFile2Running = False
        Exit Function


ErrorPutIdeFile2:
        ' Puts the mouse pointer back to the default before the message box appears.
        SetMousePtr(gintMOUSE_DEFAULT)
        ' Becomes the return value unless the user chooses Retry, which resets it to 0.
        funPutIdeFile2 = Err().Number


        ' Each branch restores gstrDESTPATH from gstrDataFileName and shows a message. DoEvents
        ' then lets the window repaint after the dialog closes, and Err is cleared before the
        ' shared cleanup runs.
        Select Case Err().Number
            Case 53
                'File not found
                gstrDESTPATH = gstrDataFileName	'戻す
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 55
                'File already open
                gstrDESTPATH = gstrDataFileName	'戻す
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 57
                'Device I/O error
                gstrDESTPATH = gstrDataFileName	'戻す
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 61
                'Disk full
                gstrDESTPATH = gstrDataFileName	'戻す
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 70
                'Permission denied
                gstrDESTPATH = gstrDataFileName	'戻す
                ' Only permission errors and the not-ready codes offer Retry. Choosing Cancel
                ' falls through to the normal cleanup.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    funPutIdeFile2 = 0
                    Err().Clear()
                    ' Resume runs the failed statement again with putIdeFile2Running still True. The return value
                    ' is reset first so a retry that succeeds returns 0.
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 68, 71
                'Device Unavailable / Disk not ready
                gstrDESTPATH = gstrDataFileName	'戻す
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    funPutIdeFile2 = 0
                    Err().Clear()
                    ' The failed statement runs again, so a failure mid-file resumes writing into
                    ' the file that is still open.
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            Case 75, 76
                'Path/File access error, Path not found
                gstrDESTPATH = gstrDataFileName	'戻す
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

            ' Any other error number gets a generic message, and the Err number is still returned.
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")
                gstrDESTPATH = gstrDataFileName	'戻す
                System.Windows.Forms.Application.DoEvents()
                Err().Clear()

        End Select

        ' Every exit from the handler, Retry aside, reaches this line, so an error never leaves
        ' the guard set or the file open and blocks later saves.
        If FileNo <> 0 Then FileClose(FileNo)
        ' Cleared last, after the close, so a new save can start only once this one has fully
        ' unwound.
        putIdeFile2Running = False
    End Function

End Module
