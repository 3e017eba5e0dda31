Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Partial Module fileinout
    ''' <summary>
    ''' Re-entry flag shared across the partial module. funGetIdeFile2 sets it before opening
    ''' anything and clears it on its way out, so a call that finds it True returns at once and
    ''' leaves every array and count as it was.
    ''' </summary>
    Private fileinoutProc As Boolean

    ''' <summary>
    ''' A record count larger than the file's byte length raises 1099 here, before the count can
    ''' size a ReDim Preserve.
    ''' </summary>
    Private Sub CheckRecordCount(ByVal fileNo As Short, ByVal count As Integer)
        ' Each record in the file spans at least one byte, so a count above LOF, the byte length
        ' of the open file, cannot describe real records. This keeps a bad count from sizing the
        ' ReDim Preserve calls that follow in funGetIdeFile2. A count of 0 passes, and then only
        ' the placeholder record is read.
        If count > LOF(fileNo) Then
            ' CheckRecordCount has no handler of its own, so the raised error goes to the active
            ' handler in funGetIdeFile2, where it is reported as a damaged or foreign data file.
            Err.Raise(1099)
        End If
    End Sub

    ''' <summary>
    ''' sReadFLG is read by position: "H" at 1 loads the header and options, and "C", "R", "L", "T"
    ''' and "J" at 2 to 6 choose classes, rooms, lessons, teachers and elective/regular lessons. Mid
    ''' past the end of a short flag string returns "", so a missing position counts as not chosen.
    ''' The result is 0 on success, 1 when a read is already running, or else the error number.
    ''' </summary>
    Function funGetIdeFile2(ByVal FileName As String, ByVal sReadFLG As String) As Short
        ' wClass, wROOM, wTEACH, wLesson, wSJyugyo and wJugyoNum receive numbers as the file
        ' writes them. They are stored only after the matching saved count has been added.
        Dim wClass As Short
        Dim wROOM As Short
        Dim wTEACH As Short
        Dim wLesson As Short
        Dim wSJyugyo As Short
        Dim wJugyoNum As Short
        ' Holds the file format number first and then the version written after HEAD:, so after
        ' the header it holds the latter.
        Dim wVERSION As Integer
        Dim iCnt As Integer
        Dim i As Integer
        Dim j As Integer
        Dim wSPEC As String
        ' work1 holds each section marker and each record's option string. work2 to work6, wrk,
        ' wSPEC and the wrkZoku variables mostly receive fields that are only passed over, though
        ' work3 and work4 briefly carry the saved date and time from the file header.
        Dim work1 As String
        Dim work2 As String
        Dim work3 As String
        Dim work4 As String
        Dim work5 As String
        Dim work6 As String
        ' wrkClassKind and wJyugyo also take passed-over numbers. Inside the placeholder records,
        ' wrkClassKind also carries a list length that decides how many entries must be read next.
        Dim wrkClassKind As Integer
        Dim wrk As String
        Dim wrkZoku1 As String
        Dim wrkZoku2 As String
        Dim wrkZoku3 As String
        Dim wrkZoku4 As String
        Dim wrkZoku5 As String
        Dim wrkZoku6 As String
        Dim wfile As Short
        Dim wJyugyo As Integer
        Dim wDummy1 As Integer
        Dim wDummy2 As Integer
        Dim wDummy3 As Integer
        Dim wDummy4 As Integer
        Dim loopc As Integer
        Dim tmpClass As Short
        Dim tmpRoom As Short
        Dim tmpLesson As Short
        Dim tmpTeach As Short
        Dim tmpSJyugyo As Short
        Dim tmpJyugyo As Short
        ' strStart and strEnd take the last two of the 16 hour labels when the header is passed
        ' over.
        Dim strStart As String
        Dim strEnd As String
        ' OPT is a scratch option table. Each loaded record overwrites OPT.iNM with its own
        ' expanded option string, and colour and print order are then taken from it (for lessons,
        ' two more values as well).
        Dim OPT As tbl1416

        funGetIdeFile2 = 1
        ' This guard stops a second read from starting while one is running. The flag is cleared
        ' on success and again after the error handler.
        If fileinoutProc Then
            Exit Function
        End If
        fileinoutProc = True

        ' From here every runtime error jumps to TGetFileErr, including the 1099 raised by the
        ' checks below and by CheckRecordCount.
        On Error GoTo TGetFileErr
        '*******************************
        '今の現状のデータ数を確保
        '*******************************
        tmpClass = gintClass
        ' The counts are saved before any section grows them, and every number or cross-reference
        ' read below is shifted by these saved values. For example, class 3 in the file merged
        ' onto 10 existing classes becomes 13.
        tmpRoom = gintRoom
        tmpLesson = gintLesson
        tmpTeach = gintTeach
        tmpSJyugyo = gintSJyugyo
        tmpJyugyo = gintJyugyo

        ' The result becomes 0 only once the guard has passed. Any error after this point replaces
        ' it with Err.Number.
        funGetIdeFile2 = 0 '-V1.18.0.0④

        ' wfile stays 0 until FreeFile assigns the next unused file number. The handler relies on
        ' that 0 to tell whether a number was ever taken.
        wfile = FreeFile()

        ' FileOpen reads the host's code page (Encoding.Default; UTF-8 under Mono), while the .ide is
        ' Shift-JIS as funPutIdeFile writes it, so the file is read through a copy in that code page.
        Dim wTemp As String = System.IO.Path.GetTempFileName()
        ' ReadAllText decodes the whole file in memory, so a missing or unreadable FileName raises
        ' an error here, before FileOpen. It reaches the handler as the matching VB error number,
        ' such as 53 for a file that does not exist.
        System.IO.File.WriteAllBytes(wTemp, System.Text.Encoding.Default.GetBytes(System.IO.File.ReadAllText(FileName, System.Text.Encoding.GetEncoding("shift_jis"))))
        ' OpenMode.Input lets Input take comma- or line-separated fields one at a time, converting
        ' each to the type of the variable it is read into.
        FileOpen(wfile, wTemp, OpenMode.Input)

        ' Input reads fields strictly in file order, so every skipped branch must take exactly the
        ' same fields as the loading branch. Dropping or adding one Input shifts every later read
        ' and usually ends in error 1099 at the next section marker.
        Input(wfile, wVERSION)
        ' The two numbers after the format number, and the one after the saved time, are read into
        ' i only to pass over them.
        Input(wfile, i)
        Input(wfile, i)
        Input(wfile, work3)
        Input(wfile, work4)
        Input(wfile, i)

        ' Only format 2000 is accepted, and anything else is reported as not a valid data file.
        If wVERSION <> 2000 Then
            Err.Raise(1099)
        End If
        ' The saved date and time replace the current ones only when the header is being loaded.
        If Mid(sReadFLG, 1, 1) = "H" Then
            gSavedDate = work3
            gSavedTime = work4
        End If

        ' ヘッダーセクション---------------------------------------------------------------
        Input(wfile, work1)
        ' The version after HEAD: is read only to move past it and is not checked.
        Input(wfile, wVERSION)

        ' The marker is tested only after the version read. A file that ends early fails on the
        ' read itself with error 62, while a wrong word in this place raises 1099.
        If work1 <> "HEAD:" Then
            Err.Raise(1099)
        End If

        If Mid(sReadFLG, 1, 1) = "H" Then
            ' Loading overwrites the current header outright. Unlike the record sections nothing
            ' is appended here, so the school values, names, day labels and hour labels all come
            ' from this file.
            Input(wfile, gintGakko(1))
            Input(wfile, gintGakko(2))
            Input(wfile, gintGakko(3))
            Input(wfile, gintGakko(4))
            Input(wfile, gintGakko(5))
            Input(wfile, gintGakko(6))
            Input(wfile, gstrGName)
            Input(wfile, gstrJName)
            Input(wfile, gintHiruyasumi)

            ' All 14 day labels are read whatever gintDay holds, so the file always carries 14 of
            ' them. In the same way, 16 hour labels always follow gintHour.
            Input(wfile, gintDay)
            Input(wfile, gstrDay(1))
            Input(wfile, gstrDay(2))
            Input(wfile, gstrDay(3))
            Input(wfile, gstrDay(4))
            Input(wfile, gstrDay(5))
            Input(wfile, gstrDay(6))
            Input(wfile, gstrDay(7))
            Input(wfile, gstrDay(8))
            Input(wfile, gstrDay(9))
            Input(wfile, gstrDay(10))
            Input(wfile, gstrDay(11))
            Input(wfile, gstrDay(12))
            Input(wfile, gstrDay(13))
            Input(wfile, gstrDay(14))

            Input(wfile, gintHour)

            Input(wfile, gstrHour(1))
            Input(wfile, gstrHour(2))
            Input(wfile, gstrHour(3))
            Input(wfile, gstrHour(4))
            Input(wfile, gstrHour(5))
            Input(wfile, gstrHour(6))
            Input(wfile, gstrHour(7))
            Input(wfile, gstrHour(8))
            Input(wfile, gstrHour(9))
            Input(wfile, gstrHour(10))
            Input(wfile, gstrHour(11))
            Input(wfile, gstrHour(12))
            Input(wfile, gstrHour(13))
            Input(wfile, gstrHour(14))
            Input(wfile, gstrHour(15))
            Input(wfile, gstrHour(16))

            Input(wfile, work1)
            ' gintKihon gets a copy of the expanded option table, and every record loaded below
            ' copies gintKihon into its iOPT. Under "H", the new defaults therefore already apply
            ' to records merged in the same call.
            gintKihon.iNM = fstriNMExpand(work1).iNM.Clone
        Else
            'ヘッダーセクション　スキップ
            Input(wfile, i)
            Input(wfile, iCnt)
            Input(wfile, i)
            Input(wfile, i)
            Input(wfile, wrkClassKind)
            Input(wfile, wJyugyo)

            Input(wfile, work1)
            Input(wfile, work1)
            Input(wfile, i)
            Input(wfile, i)

            Input(wfile, work1)
            Input(wfile, work4)
            Input(wfile, work3)
            Input(wfile, work6)
            Input(wfile, work5)
            Input(wfile, work2)
            Input(wfile, wrk)
            Input(wfile, wSPEC)
            Input(wfile, wrkZoku1)
            Input(wfile, wrkZoku2)
            Input(wfile, wrkZoku3)
            Input(wfile, wrkZoku4)
            Input(wfile, wrkZoku5)
            Input(wfile, wrkZoku6)

            Input(wfile, i)

            Input(wfile, work1)
            Input(wfile, work4)
            Input(wfile, work3)
            Input(wfile, work6)
            Input(wfile, work5)
            Input(wfile, work2)
            Input(wfile, wrk)
            Input(wfile, wSPEC)
            Input(wfile, wrkZoku1)
            Input(wfile, wrkZoku2)
            Input(wfile, wrkZoku3)
            Input(wfile, wrkZoku4)
            Input(wfile, wrkZoku5)
            Input(wfile, wrkZoku6)
            Input(wfile, strStart)
            Input(wfile, strEnd)

            Input(wfile, work1)
        End If

        ' Optionセクション---------------------------------------------------------------
        Input(wfile, work1)
        ' loopc is read only to move past it.
        Input(wfile, loopc)

        If work1 <> "OPTION:" Then
            Err.Raise(1099)
        End If

        If Mid(sReadFLG, 1, 1) = "H" Then
            ' gintOPTKam is not resized here, so it must already reach column gintOPTKamMAX. A
            ' larger value from the file ends in a subscript error, which Case Else reports.
            Input(wfile, gintOPTKamMAX)

            ' The loop runs to gintOPTKamMAX inclusively, so it reads gintOPTKamMAX + 1 rows of
            ' four values.
            For i = 0 To gintOPTKamMAX
                Input(wfile, gintOPTKam(0, i))
                Input(wfile, gintOPTKam(1, i))
                Input(wfile, gintOPTKam(2, i))
                Input(wfile, gintOPTKam(3, i))
            Next i
        Else
            ' The passed-over table has the same shape: a count, then count + 1 rows of four
            ' numbers. A count of 5 means six rows and 24 values.
            Input(wfile, iCnt)
            For i = 0 To iCnt
                Input(wfile, wrkClassKind)
                Input(wfile, wJyugyo)
                Input(wfile, wDummy1)
                Input(wfile, wDummy2)
            Next i
        End If

        'スキップ
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, iCnt)
        Input(wfile, wJyugyo)
        Input(wfile, work1)
        Input(wfile, work4)
        Input(wfile, work3)

        '***─────────────────────────────（V1.18.0.0④）
        'CLASS---------------------------------------------------------------
        '***─────────────────────────────（V1.18.0.0④）

        If Mid(sReadFLG, 2, 1) = "C" Then
            ' Each record section starts with its marker word and a count. The file then holds
            ' count + 1 records, the first being a placeholder.
            Input(wfile, work1)
            Input(wfile, iCnt)

            '***─────────────────────────────（V1.18.0.0④）
            If work1 <> "CLASS:" Then
                Err.Raise(1099)
            End If

            CheckRecordCount(wfile, iCnt)
            ' Class_Renamed, InClass and InClass2 grow together to upper bound gintClass + iCnt +
            ' 1, and Preserve keeps the entries below index gintClass. For example, 10 classes and
            ' a count of 3 give upper bound 14.
            ReDim Preserve Class_Renamed(gintClass + iCnt + 1)
            ReDim Preserve InClass(gintClass + iCnt + 1)
            ReDim Preserve InClass2(gintClass + iCnt + 1)

            For i = gintClass To gintClass + iCnt + 1
                Class_Renamed(i).Initialize()
                InClass(i).Initialize()
                InClass2(i).Initialize()
            Next i
            '***─────────────────────────────

            For i = gintClass To gintClass + iCnt
                If i = gintClass Then
                    ' The placeholder takes the same 12 fields as a real class record: number,
                    ' three names, the school field, room, length, three attributes, the lock and
                    ' the option string.
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, work6)
                    Input(wfile, wrkClassKind)
                    Input(wfile, wJyugyo)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                Else
                    Input(wfile, wClass)
                    Input(wfile, Class_Renamed(i).strName)
                    Input(wfile, Class_Renamed(i).strName1)
                    Input(wfile, Class_Renamed(i).strName2)
                    Input(wfile, Class_Renamed(i).strsCHOOL)
                    Class_Renamed(i).intNum = wClass + tmpClass
                    ' Unlike rooms, lessons and teachers, a class always shifts its room number by
                    ' tmpRoom, even when "R" is not chosen in this call.
                    Input(wfile, wROOM)
                    Input(wfile, Class_Renamed(i).intLEN)

                    Input(wfile, Class_Renamed(i).strZoku1)
                    Input(wfile, Class_Renamed(i).strZoku2)
                    Input(wfile, Class_Renamed(i).strZoku3)  '-V1.19.1.4

                    Class_Renamed(i).strZoku4 = "" '文字列セクションは、この後だから

                    '***─────────────────────────────（V1.18.0.0④）
                    Class_Renamed(i).intRoom = wROOM + tmpRoom ' ClassのRoom値は数値データなので
                    Input(wfile, Class_Renamed(i).iLock) '-V1.19.1.4
                    Input(wfile, work1)
                    OPT.iNM = fstriNMExpand(work1).iNM.Clone
                    ' From the file's option string, only colour and print order are kept. The
                    ' item's options are replaced by gintKihon, and the strsCHOOL read above is
                    ' replaced by gstrGakkoFLG.
                    colorSet.ilColorJunCONV(OPT, Class_Renamed(i).lngColor, Class_Renamed(i).intPRTJun)
                    Class_Renamed(i).strsCHOOL = gstrGakkoFLG
                    Class_Renamed(i).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next i
            ' The count is advanced only after the loop, so the loop bounds and the record-0 test
            ' above use the old count.
            gintClass = gintClass + iCnt
        Else '--------------------------------------------------------------------------
            ' Passing over classes reads the same 12 fields for each of the iCnt + 1 records,
            ' placeholder included.
            Input(wfile, work1)
            Input(wfile, iCnt)

            If work1 <> "CLASS:" Then
                Err.Raise(1099)
            End If

            For i = 0 To iCnt
                Input(wfile, wrkClassKind)
                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                Input(wfile, work6)
                Input(wfile, wrkClassKind)
                Input(wfile, wJyugyo)

                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)

                Input(wfile, wrkClassKind)

                Input(wfile, work1)
            Next i
        End If

        ' ROOMセクション---------------------------------------------------------------
        If Mid(sReadFLG, 3, 1) = "R" Then
            Input(wfile, work1)
            Input(wfile, iCnt)

            '***V1.18.0.0④
            If work1 <> "ROOM:" Then
                Err.Raise(1099)
            End If

            CheckRecordCount(wfile, iCnt)
            ' The three room arrays grow with the same layout as the class arrays: upper bound
            ' gintRoom + iCnt + 1, with record 0 dropped at index gintRoom.
            ReDim Preserve Room(gintRoom + iCnt + 1) '***─────────────（V1.18.0.0④）
            ReDim Preserve InRoom(gintRoom + iCnt + 1) '***──────────（V1.18.0.0④）
            ReDim Preserve InRoom2(gintRoom + iCnt + 1) '***─────────（V1.18.0.0④）

            For i = gintRoom To gintRoom + iCnt + 1
                Room(i).Initialize()
                InRoom(i).Initialize()
                InRoom2(i).Initialize()
            Next i

            For i = gintRoom To gintRoom + iCnt
                ' A room record also has 12 fields, with a class number where a class record has
                ' its room.
                If i = gintRoom Then
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, work6)
                    Input(wfile, wrkClassKind)
                    Input(wfile, wJyugyo)

                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)

                    Input(wfile, wrkClassKind)

                    Input(wfile, work1)
                Else
                    Input(wfile, wROOM)
                    Input(wfile, Room(i).strName)

                    Input(wfile, Room(i).strName1)
                    Input(wfile, Room(i).strName2)
                    Input(wfile, Room(i).strsCHOOL)

                    Room(i).intNum = wROOM + tmpRoom
                    ' wClass holds the room's class number from the file. It is kept only when
                    ' classes are also loaded in this call.
                    Input(wfile, wClass)
                    Input(wfile, Room(i).intLEN)

                    Input(wfile, Room(i).strZoku1)
                    Input(wfile, Room(i).strZoku2)
                    Input(wfile, Room(i).strZoku3) '-V1.19.1.4
                    Room(i).strZoku4 = "" '文字列セクションは後だから

                    '***──────────────────────────（V1.18.0.0④）
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Room(i).intRoom = wClass + tmpClass
                    Else
                        Room(i).intRoom = 0
                    End If

                    Input(wfile, Room(i).iLock) '-V1.19.1.4

                    Input(wfile, work1)
                    OPT.iNM = fstriNMExpand(work1).iNM.Clone
                    colorSet.ilColorJunCONV(OPT, Room(i).lngColor, Room(i).intPRTJun)

                    Room(i).strsCHOOL = gstrGakkoFLG
                    Room(i).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next i
            gintRoom = gintRoom + iCnt
        Else
            ' Passing over rooms reads 12 fields for each of the iCnt + 1 records, as in the
            ' loading branch.
            Input(wfile, work1)
            Input(wfile, iCnt)

            If work1 <> "ROOM:" Then
                Err.Raise(1099)
            End If

            For i = 0 To iCnt
                Input(wfile, wrkClassKind)
                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                Input(wfile, work6)
                Input(wfile, wrkClassKind)
                Input(wfile, wJyugyo)

                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)

                Input(wfile, wrkClassKind)

                Input(wfile, work1)
            Next i
        End If

        ' LESSONセクション---------------------------------------------------------------
        If Mid(sReadFLG, 4, 1) = "L" Then
            Input(wfile, work1)
            Input(wfile, iCnt)
            If work1 <> "LESSON:" Then
                Err.Raise(1099)
            End If

            ' 初期化 2015.2.5
            CheckRecordCount(wfile, iCnt)
            ReDim Preserve Lesson(gintLesson + iCnt + 1)
            ReDim Preserve InLesson(gintLesson + iCnt + 1)
            ReDim Preserve InLesson2(gintLesson + iCnt + 1)

            For i = gintLesson To gintLesson + iCnt + 1
                Lesson(i).Initialize()
                InLesson(i).Initialize()
                InLesson2(i).Initialize()
            Next i

            For i = gintLesson To gintLesson + iCnt
                ' Lesson records have the same 12-field layout as rooms, with a room number in the
                ' place where a room has its class.
                If i = gintLesson Then
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, work6)
                    Input(wfile, wrkClassKind)
                    Input(wfile, wJyugyo)

                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    '***─────────────────────────（V1.18.0.0④）
                    Input(wfile, wrkClassKind)
                    '***────────────────────────（V1.18.0.0④）
                    Input(wfile, work1)
                Else
                    Input(wfile, wLesson)
                    Input(wfile, Lesson(i).strName)

                    Input(wfile, Lesson(i).strName1)
                    Input(wfile, Lesson(i).strName2)
                    Input(wfile, Lesson(i).strsCHOOL)

                    Lesson(i).intNum = wLesson + tmpLesson
                    Input(wfile, wROOM)
                    Input(wfile, Lesson(i).intLEN)

                    Input(wfile, Lesson(i).strZoku1)
                    Input(wfile, Lesson(i).strZoku2)
                    Input(wfile, Lesson(i).strZoku3)

                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Lesson(i).intRoom = wROOM + tmpRoom
                    Else
                        Lesson(i).intRoom = 0
                    End If

                    Input(wfile, Lesson(i).iLock) '-V1.19.1.4

                    Input(wfile, work1)
                    OPT.iNM = fstriNMExpand(work1).iNM.Clone
                    colorSet.ilColorJunCONV(OPT, Lesson(i).lngColor, Lesson(i).intPRTJun)
                    '***───────────────────────────（V1.18.0.0④）
                    Lesson(i).intNOCount = OPT.iNM(0, 8)
                    Lesson(i).int2PerDay = OPT.iNM(0, 7) - 1
                    '***───────────────────────────（V1.18.0.0④）
                    Lesson(i).strsCHOOL = gstrGakkoFLG
                    Lesson(i).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next i
            gintLesson = gintLesson + iCnt
        Else
            ' Passing over lessons reads 12 fields for each of the iCnt + 1 records.
            Input(wfile, work1)
            Input(wfile, iCnt)

            If work1 <> "LESSON:" Then
                Err.Raise(1099)
            End If

            For i = 0 To iCnt
                Input(wfile, wrkClassKind)
                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                Input(wfile, work6)
                Input(wfile, wrkClassKind)
                Input(wfile, wJyugyo)

                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                '***───────────────────────（V1.18.0.0④）
                Input(wfile, wrkClassKind)
                '***───────────────────────（V1.18.0.0④）
                Input(wfile, work1)
            Next i
        End If

        ' Teachセクション---------------------------------------------------------------
        If Mid(sReadFLG, 5, 1) = "T" Then
            Input(wfile, work1)
            Input(wfile, iCnt)
            If work1 <> "TEACH:" Then
                Err.Raise(1099)
            End If

            ' 初期化 2015.2.5
            CheckRecordCount(wfile, iCnt)
            ReDim Preserve Teach(gintTeach + iCnt + 1)
            ReDim Preserve InTeach(gintTeach + iCnt + 1)
            ReDim Preserve InTeach2(gintTeach + iCnt + 1)

            For i = gintTeach To gintTeach + iCnt + 1
                Teach(i).Initialize()
                InTeach(i).Initialize()
                InTeach2(i).Initialize()
            Next i

            For i = gintTeach To gintTeach + iCnt
                ' A teacher record has 18 fields: number, three names, school, class, length, six
                ' attributes, optRENZOK, optMAX, optMASK, the lock and the option string. The
                ' placeholder reads 18 as well.
                If i = gintTeach Then
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, work6)
                    Input(wfile, wrkClassKind)
                    Input(wfile, wJyugyo)

                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, work6)
                    Input(wfile, work5)
                    Input(wfile, work6)

                    Input(wfile, wrkClassKind)

                    Input(wfile, wJyugyo)
                    Input(wfile, wDummy1)
                    Input(wfile, wDummy2)
                    Input(wfile, work1)
                Else
                    Input(wfile, wTEACH)
                    Input(wfile, Teach(i).strName)

                    Input(wfile, Teach(i).strName1)
                    Input(wfile, Teach(i).strName2)
                    Input(wfile, Teach(i).strsCHOOL)

                    Teach(i).intNum = wTEACH + tmpTeach
                    Input(wfile, wClass)
                    Input(wfile, Teach(i).intLEN)

                    Input(wfile, Teach(i).strZoku1)
                    Input(wfile, Teach(i).strZoku2)
                    Input(wfile, Teach(i).strZoku3)
                    ' strZoku3 is the value that the name-matching loop after FileClose compares
                    ' with class names.
                    Input(wfile, Teach(i).strZoku4)
                    Input(wfile, Teach(i).strZoku5)
                    Input(wfile, Teach(i).strZoku6)

                    ' This value is provisional, because the name-matching loop after FileClose
                    ' can overwrite intRoom.
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Teach(i).intRoom = wClass + tmpClass

                    Else
                        Teach(i).intRoom = 0
                    End If

                    ' A length of 0 read from the file is stored as 1.
                    If Teach(i).intLEN = 0 Then Teach(i).intLEN = 1

                    '---2000.11.14
                    Input(wfile, Teach(i).optRENZOK)
                    Input(wfile, Teach(i).optMAX)

                    Input(wfile, Teach(i).optMASK)

                    Input(wfile, Teach(i).iLock) '-V1.19.1.4

                    Input(wfile, work1)

                    OPT.iNM = fstriNMExpand(work1).iNM.Clone
                    colorSet.ilColorJunCONV(OPT, Teach(i).lngColor, Teach(i).intPRTJun)

                    Teach(i).strsCHOOL = gstrGakkoFLG
                    Teach(i).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next i
            gintTeach = gintTeach + iCnt
        Else
            ' Passing over teachers reads 18 fields for each of the iCnt + 1 records.
            Input(wfile, work1)
            Input(wfile, iCnt)
            If work1 <> "TEACH:" Then
                Err.Raise(1099)
            End If

            For i = 0 To iCnt
                Input(wfile, wrkClassKind)
                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                Input(wfile, work6)
                Input(wfile, wrkClassKind)
                Input(wfile, wJyugyo)

                Input(wfile, work1)
                Input(wfile, work4)
                Input(wfile, work3)
                Input(wfile, work6)
                Input(wfile, work5)
                Input(wfile, work6)

                Input(wfile, wrkClassKind)

                Input(wfile, wJyugyo)
                Input(wfile, wDummy1)
                Input(wfile, wDummy2)
                Input(wfile, work1)
            Next i
        End If

        '選択授業セクション---------------------------------------------------------------
        If Mid(sReadFLG, 6, 1) = "J" Then
            Input(wfile, work1)
            Input(wfile, iCnt)
            If work1 <> "SJYUGYO:" Then
                Err.Raise(1099)
            End If

            CheckRecordCount(wfile, iCnt)
            ' Only Sentaku is grown for electives, to upper bound gintSJyugyo + iCnt + 1, with
            ' record 0 again dropped at index gintSJyugyo.
            ReDim Preserve Sentaku(gintSJyugyo + iCnt + 1)
            For i = gintSJyugyo To gintSJyugyo + iCnt + 1
                Sentaku(i).Initialize()
            Next i

            For i = gintSJyugyo To gintSJyugyo + iCnt
                If i = gintSJyugyo Then
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, wrkClassKind)
                    ' The record-0 placeholder holds two lists: the first has n+1 entries because
                    ' it runs from 0, and the second has n entries because it runs from 1. Both
                    ' must be read in full to keep the stream aligned.
                    For j = 0 To wrkClassKind
                        Input(wfile, wJyugyo)
                        Input(wfile, wDummy1)
                        Input(wfile, wDummy2)
                        Input(wfile, wDummy3)
                        Input(wfile, work1)
                        Input(wfile, work2)
                    Next j

                    Input(wfile, wrkClassKind)

                    For j = 1 To wrkClassKind
                        Input(wfile, wJyugyo)
                        Input(wfile, wDummy1)
                        Input(wfile, wDummy2)
                        Input(wfile, wDummy3)
                        Input(wfile, wDummy4)
                    Next j
                Else
                    ' An elective is read as number, three names, lock, option string, entry
                    ' count, the entries and then the JYU list. Unlike the sections above, it has
                    ' no school, length or attribute field.
                    Input(wfile, wSJyugyo)
                    Input(wfile, Sentaku(i).strName)
                    Input(wfile, Sentaku(i).strName1)
                    Input(wfile, Sentaku(i).strName2)
                    Sentaku(i).intNum = wSJyugyo + tmpSJyugyo
                    Input(wfile, Sentaku(i).iLock) '-V1.19.1.4
                    Input(wfile, work1)
                    OPT.iNM = fstriNMExpand(work1).iNM.Clone
                    colorSet.ilColorJunCONV(OPT, Sentaku(i).lngColor, Sentaku(i).intPRTJun)
                    Sentaku(i).iOPT.iNM = gintKihon.iNM.Clone

                    Input(wfile, Sentaku(i).intCRLTMAX)
                    ' The loop runs to intCRLTMAX inclusively, so it reads intCRLTMAX + 1 entries.
                    For j = 0 To Sentaku(i).intCRLTMAX
                        ' Each entry stores class, lesson, room and teacher in that order in the
                        ' file. CRLT keeps them as intC, intR, intL and intT, so the read order is
                        ' not the field order.
                        Input(wfile, wClass)
                        Input(wfile, wLesson)
                        Input(wfile, wROOM)
                        Input(wfile, wTEACH)
                        ' CRLT and JName are indexed from 0 and are not resized here, so their
                        ' size after Initialize limits the intCRLTMAX a file may carry.
                        Input(wfile, Sentaku(i).CRLT(j).jFlg)

                        Input(wfile, Sentaku(i).JName(j))


                        ' Each reference is shifted only when its own section is loaded in this
                        ' run, and otherwise set to 0.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Sentaku(i).CRLT(j).intC = wClass + tmpClass
                        Else
                            Sentaku(i).CRLT(j).intC = 0
                        End If
                        If Mid(sReadFLG, 3, 1) = "R" Then
                            Sentaku(i).CRLT(j).intR = wROOM + tmpRoom
                        Else
                            Sentaku(i).CRLT(j).intR = 0
                        End If
                        If Mid(sReadFLG, 4, 1) = "L" Then
                            Sentaku(i).CRLT(j).intL = wLesson + tmpLesson
                        Else
                            Sentaku(i).CRLT(j).intL = 0
                        End If
                        If Mid(sReadFLG, 5, 1) = "T" Then
                            Sentaku(i).CRLT(j).intT = wTEACH + tmpTeach
                        Else
                            Sentaku(i).CRLT(j).intT = 0
                        End If

                    Next j

                    ' The JYU list is indexed from 1, with five numbers per entry. A numMAX of 0
                    ' or less reads nothing more, because the loop does not run.
                    Input(wfile, Sentaku(i).JYU.numMAX)
                    For j = 1 To Sentaku(i).JYU.numMAX
                        Input(wfile, Sentaku(i).JYU.intDnum(j))
                        Input(wfile, Sentaku(i).JYU.intHnum(j))
                        Input(wfile, Sentaku(i).JYU.intHOPT(j))
                        Input(wfile, Sentaku(i).JYU.intJnum(j))
                        Input(wfile, Sentaku(i).JYU.intKnum(j))
                    Next j
                End If
            Next i
            gintSJyugyo = gintSJyugyo + iCnt

            ' The JUGYO: section is read only under the "J" flag, right after SJYUGYO:.
            Input(wfile, work1)
            Input(wfile, iCnt)
            If work1 <> "JUGYO:" Then
                Err.Raise(1099)
            End If

            CheckRecordCount(wfile, iCnt)
            ' JUGYO grows to gintJyugyo + iCnt + 1 in the same way, and record 0 is dropped at
            ' index gintJyugyo.
            ReDim Preserve JUGYO(gintJyugyo + iCnt + 1)
            For i = gintJyugyo To gintJyugyo + iCnt + 1
                JUGYO(i).Initialize()
            Next i

            For i = gintJyugyo To gintJyugyo + iCnt
                ' A regular lesson has a single CRLT entry instead of a list. Its placeholder
                ' therefore reads the five entry fields once and then only the second, 1-based
                ' list.
                If i = gintJyugyo Then
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, work4)
                    Input(wfile, work3)
                    Input(wfile, wrkClassKind)
                    Input(wfile, work1)
                    Input(wfile, wrkClassKind)
                    Input(wfile, wJyugyo)
                    Input(wfile, wDummy1)
                    Input(wfile, wDummy2)
                    Input(wfile, work1)
                    Input(wfile, wrkClassKind)
                    For j = 1 To wrkClassKind
                        Input(wfile, wJyugyo)
                        Input(wfile, wDummy1)
                        Input(wfile, wDummy2)
                        Input(wfile, wDummy3)
                        Input(wfile, wDummy4)
                    Next j
                Else
                    ' The field order is number, three names, lock, option string, class, lesson,
                    ' room, teacher, jFlg and then the JYU list.
                    Input(wfile, wJugyoNum)
                    Input(wfile, JUGYO(i).strName)
                    Input(wfile, JUGYO(i).strName1)
                    Input(wfile, JUGYO(i).strName2)
                    JUGYO(i).intNum = wJugyoNum + tmpJyugyo
                    Input(wfile, JUGYO(i).iLock) '-V1.19.1.4
                    ' The option string is read but not expanded, so a regular lesson gets the
                    ' default options and no colour or print order from the file.
                    Input(wfile, work1)
                    JUGYO(i).iOPT.iNM = gintKihon.iNM.Clone

                    Input(wfile, wClass)
                    Input(wfile, wLesson)
                    Input(wfile, wROOM)
                    Input(wfile, wTEACH) '-V1.19.1.4
                    Input(wfile, JUGYO(i).CRLT.jFlg)
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        JUGYO(i).CRLT.intC = wClass + tmpClass
                    Else
                        JUGYO(i).CRLT.intC = 0
                    End If
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        JUGYO(i).CRLT.intR = wROOM + tmpRoom
                    Else
                        JUGYO(i).CRLT.intR = 0
                    End If
                    If Mid(sReadFLG, 4, 1) = "L" Then
                        JUGYO(i).CRLT.intL = wLesson + tmpLesson
                    Else
                        JUGYO(i).CRLT.intL = 0
                    End If
                    If Mid(sReadFLG, 5, 1) = "T" Then
                        JUGYO(i).CRLT.intT = wTEACH + tmpTeach
                    Else
                        JUGYO(i).CRLT.intT = 0
                    End If


                    ' JYU is read the same way as for electives: five numbers per 1-based entry,
                    ' and nothing when numMAX is 0.
                    Input(wfile, JUGYO(i).JYU.numMAX)
                    For j = 1 To JUGYO(i).JYU.numMAX
                        Input(wfile, JUGYO(i).JYU.intDnum(j))
                        Input(wfile, JUGYO(i).JYU.intHnum(j))
                        Input(wfile, JUGYO(i).JYU.intHOPT(j))
                        Input(wfile, JUGYO(i).JYU.intJnum(j))
                        Input(wfile, JUGYO(i).JYU.intKnum(j))
                    Next j
                End If
            Next i
            ' gintJyugyo now includes the merged regular lessons, so a later merge shifts its
            ' numbers past these.
            gintJyugyo = gintJyugyo + iCnt
        Else

        End If

        ' Without "J", reading stops after TEACH: and the rest of the file is never read.
        FileClose(wfile)
        ' The copy is deleted only after FileClose has released its file number.
        Kill(wTemp)

        ' This links every teacher, existing ones included, to the first class whose trimmed name
        ' equals the teacher's trimmed strZoku3. intRoom becomes the array index i, not intNum,
        ' and that class's strZoku3 gets the teacher's name. A teacher with no match keeps the
        ' intRoom it already had.
        If gintClass > 0 Then
            For j = 1 To gintTeach
                For i = 1 To gintClass
                    ' Both sides are trimmed, so a stored "A " matches a class named " A".
                    If Trim(Teach(j).strZoku3) = Trim(Class_Renamed(i).strName) Then
                        Teach(j).intRoom = i
                        ' Exit For leaves only the class loop. When several teachers name the same
                        ' class, the teacher with the highest index is written last, and its name
                        ' is the one that stays on that class.
                        Class_Renamed(i).strZoku3 = Trim(Teach(j).strName)
                        Exit For
                    End If
                Next i
            Next j
        End If

        ' The selection arrays are resized to the new counts plus one slot, and Preserve keeps the
        ' existing selections.
        ReDim Preserve gintSELClass(gintClass + 1)
        ' As with classes, each array gets upper bound count + 1, so 13 rooms give gintSELRoom
        ' indices 0 to 14.
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        fileinoutProc = False

        Exit Function

TGetFileErr:
        SetMousePtr(gintMOUSE_DEFAULT)
        ' The caller gets the error number even after the message is dismissed. The Retry paths
        ' reset it to 0 before resuming.
        funGetIdeFile2 = Err.Number
        ' Each case shows one message box and clears the error before the shared cleanup after End
        ' Select, except when Retry resumes.
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")

                ' DoEvents handles pending window messages once the box is closed, so the form can
                ' repaint before the cleanup below runs.
                System.Windows.Forms.Application.DoEvents()

                Err.Clear()

            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。" & "保存をやり直してください。", MsgBoxStyle.Exclamation, "エラー")

                System.Windows.Forms.Application.DoEvents()

                Err.Clear()

            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", MsgBoxStyle.Exclamation, "エラー")

                System.Windows.Forms.Application.DoEvents()

                Err.Clear()

            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")

                System.Windows.Forms.Application.DoEvents()

                Err.Clear()

            Case 62
                gstrDESTPATH = gstrDataFileName
                ' Input past the end of the file raises 62, so a file that is cut short also ends
                ' up here.
                MsgBox("時間割データが壊れています。正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()

            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile2 = 0
                    Err.Clear()
                    ' Resume runs the failing statement again, while the guard flag is still set.
                    Resume
                End If
                ' Cancel falls through to the same cleanup as the other cases and keeps the error
                ' number as the result.
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()

            Case 70
                gstrDESTPATH = gstrDataFileName
                ' Retry and Cancel behave as for 68 and 71: Retry clears the result and runs the
                ' failing statement again, and Cancel keeps the error number.
                If MsgBox("ディスクが準備されていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile2 = 0
                    Err.Clear()
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()

            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()

            ' This function raises 1099 itself for a wrong version, a missing section marker or an
            ' oversized count. Unlike the other cases, gstrDESTPATH is not reset here.
            Case 1099
                MsgBox("指定されたファイルは、データが壊れているか、サクラのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")

                System.Windows.Forms.Application.DoEvents()

                Err.Clear()

            ' This case also covers arithmetic overflow when a shifted Short number such as wClass
            ' + tmpClass exceeds 32767.
            Case Else
                MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")


                gstrDESTPATH = gstrDataFileName

                System.Windows.Forms.Application.DoEvents()

                Err.Clear()


        End Select

        ' wfile stays 0 only when the error came before FreeFile, so this closes the file number
        ' whenever one was assigned.
        If wfile <> 0 Then FileClose(wfile)
        ' The guard is released after any handled error that did not resume.
        fileinoutProc = False

    End Function

End Module
