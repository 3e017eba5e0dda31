' Loads an .ide data file and appends its class, room, lesson, teacher, SJYUGYO and JUGYO records
' to the global tables, and can also take over the file's header settings. The flag string chooses
' what is kept, one letter per position: H header, C classes, R rooms, L lessons, T teachers, J
' both SJYUGYO and JUGYO. A section that is not kept is still read field by field, so the input
' stream stays aligned with the next section. Table counts are captured before reading, and every
' record number and cross-reference from the file is shifted by them, so imported records are
' numbered after the existing ones. After reading, teachers are linked to classes by name and the
' selection arrays are resized to the new counts.
Option Strict Off
Option Explicit On

Partial Module fileinout

    ''' <summary>
    ''' Returns 0 on success, 1 if another call is already running, or the number of the error that
    ''' the handler reported. FileName is only read. sReadFLG is tested with Mid, so a flag string
    ''' shorter than six characters simply leaves the missing letters unset.
    ''' </summary>
    Function funGetIdeFile2(ByRef FileName As String, ByVal sReadFLG As String) As Integer
        Dim sNowS, sNowF, sNowA, sNowX, sNowY, sNowD, sNowZ As Integer
        ' sNowk, sNowl, sNowm, sNown, sNowg and sNowo hold the file's own record numbers and
        ' references until the offset captured before reading is added to them.
        Dim sNowk, sNowl, sNowm, sNown, sNowg, sNowo As Integer
        Dim strWork, sKeyWord As String
        ' These strings receive fields that are only skipped, so their values are never kept.
        Dim sNow1, sNow2, sNow3, sNow4, sNow5, sNow6, sNow7, sNow8, sNow9, sNow0 As String
        Dim sNowb, sNowc, sNowe, sNowh, sNowp As String
        ' Receives the expanded option string of a record; colour, print order and the lesson
        ' flags are taken from it.
        Dim ist1416 As 定義.tbl1416
        Dim sFN, j, k As Integer
        ' Snapshots of the table counts as they stood before this call; they are the offsets added
        ' to numbers read from the file.
        Dim sChkClass, sChkRoom, sCheckLesson, sChecKTeach, sChkSJYUGYO, sChkJyugyo As Integer
        Dim sDATEC As String
        Dim sWorkDate As String
        Dim sTmp As String
        ' This value is returned when the guard below trips, so a nested call reports 1 and
        ' touches no tables.
        funGetIdeFile2 = 1
        If getIdeFile2Running Then Exit Function
        getIdeFile2Running = True
        On Error GoTo sub_err
        '2002/10/15
        sChkClass = gintClass
        sChkRoom = gintRoom
        sCheckLesson = gintLesson
        sChecKTeach = gintTeach
        sChkSJYUGYO = gintSJyugyo
        sChkJyugyo = gintJyugyo
        '2002/10/15
        funGetIdeFile2 = 0
        ' sFN stays 0 until this assignment, and the handler checks that before it closes the
        ' file.
        sFN = FreeFile()
        ' The .ide is Shift-JIS (as funGetIdeFile reads it). FileOpen reads the ANSI code page on
        ' Windows, UTF-8 under Mono: it reads a copy in Encoding.Default (UTF-8 with LANG=C.UTF-8).
        strWork = System.IO.File.ReadAllText(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
        ' The re-encoded copy is opened in place of the original and is removed with Kill once it
        ' has been closed.
        sTmp = System.IO.Path.GetTempFileName()
        System.IO.File.WriteAllBytes(sTmp, System.Text.Encoding.Default.GetBytes(strWork))
        FileOpen(sFN, sTmp, OpenMode.Input)

        ' The first field must be 2000, or error 1098 is raised and reported as a damaged or
        ' differently encoded file. The save date and time fields are read before the check so
        ' that the field order is kept.
        Input(sFN, sNowF)
        Input(sFN, sNowS)
        Input(sFN, sNowA)
        '2016/03/30
        Input(sFN, sDATEC)
        Input(sFN, sWorkDate)
        Input(sFN, sNowX)
        If sNowF <> 2000 Then
            Err.Raise(1098)
        End If
        ' Only with H are the saved date and time taken over. A value that CDate cannot parse
        ' raises an error, which ends in the handler's Case Else.
        If Mid(sReadFLG, 1, 1) = "H" Then
            gSavedDate = CDate(sDATEC)
            gSavedTime = CDate(sWorkDate)
        End If
        ' Each section starts with a keyword field followed by a count. A keyword that does not
        ' match raises 1099.
        Input(sFN, sKeyWord)
        Input(sFN, sNowF)
        If sKeyWord <> "HEAD:" Then
            Err.Raise(1099)
        End If
        If Mid(sReadFLG, 1, 1) = "H" Then
            ' With H, the school settings, day names and period names overwrite the current
            ' globals.
            Input(sFN, gintGakko(1))
            Input(sFN, gintGakko(2))
            Input(sFN, gintGakko(3))
            Input(sFN, gintGakko(4))
            Input(sFN, gintGakko(5))
            Input(sFN, gintGakko(6))
            Input(sFN, gstrGName)
            Input(sFN, gstrJName)
            Input(sFN, gintHiruyasumi)
            Input(sFN, gintDay)
            Input(sFN, gstrDay(1))
            Input(sFN, gstrDay(2))
            Input(sFN, gstrDay(3))
            Input(sFN, gstrDay(4))
            Input(sFN, gstrDay(5))
            Input(sFN, gstrDay(6))
            Input(sFN, gstrDay(7))
            Input(sFN, gstrDay(8))
            Input(sFN, gstrDay(9))
            Input(sFN, gstrDay(10))
            Input(sFN, gstrDay(11))
            Input(sFN, gstrDay(12))
            Input(sFN, gstrDay(13))
            Input(sFN, gstrDay(14))
            Input(sFN, gintHour)
            Input(sFN, gstrHour(1))
            Input(sFN, gstrHour(2))
            Input(sFN, gstrHour(3))
            Input(sFN, gstrHour(4))
            Input(sFN, gstrHour(5))
            Input(sFN, gstrHour(6))
            Input(sFN, gstrHour(7))
            Input(sFN, gstrHour(8))
            Input(sFN, gstrHour(9))
            Input(sFN, gstrHour(10))
            Input(sFN, gstrHour(11))
            Input(sFN, gstrHour(12))
            Input(sFN, gstrHour(13))
            Input(sFN, gstrHour(14))
            Input(sFN, gstrHour(15))
            Input(sFN, gstrHour(16))
            Input(sFN, strWork)
            ' gintKihon is the template whose iNM array is cloned into every record imported
            ' below.
            gintKihon = fstriNMExpand(strWork)
        Else
            ' Without H, the same 42 header fields are consumed. Integer variables are used at the
            ' positions where the H branch reads numbers, so the later sections still start at the
            ' right field.
            Input(sFN, sNowF)
            Input(sFN, sNowS)
            Input(sFN, sNowA)
            Input(sFN, sNowX)
            Input(sFN, sNowY)
            Input(sFN, sNowD)
            Input(sFN, strWork)
            Input(sFN, strWork)
            Input(sFN, sNowF)
            Input(sFN, sNowF)
            Input(sFN, strWork)
            Input(sFN, sNow1)
            Input(sFN, sNow2)
            Input(sFN, sNow3)
            Input(sFN, sNow4)
            Input(sFN, sNow5)
            Input(sFN, sNow6)
            Input(sFN, sNow7)
            Input(sFN, sNowb)
            Input(sFN, sNowc)
            Input(sFN, sNow8)
            Input(sFN, sNow9)
            Input(sFN, sNowe)
            Input(sFN, sNowh)
            Input(sFN, sNowF)
            Input(sFN, strWork)
            Input(sFN, sNow1)
            Input(sFN, sNow2)
            Input(sFN, sNow3)
            Input(sFN, sNow4)
            Input(sFN, sNow5)
            Input(sFN, sNow6)
            Input(sFN, sNow7)
            Input(sFN, sNowb)
            Input(sFN, sNowc)
            Input(sFN, sNow8)
            Input(sFN, sNow9)
            Input(sFN, sNowe)
            Input(sFN, sNowh)
            Input(sFN, sNow0)
            Input(sFN, sNowp)
            Input(sFN, strWork)
        End If
        Input(sFN, sKeyWord)
        Input(sFN, sNowF)
        If sKeyWord <> "OPTION:" Then
            Err.Raise(1099)
        End If
        If Mid(sReadFLG, 1, 1) = "H" Then
            ' gintOPTKamMAX is an upper bound, not a count. A value of 2 gives rows 0, 1 and 2, so
            ' 12 values are read.
            Input(sFN, gintOPTKamMAX)
            For j = 0 To gintOPTKamMAX
                Input(sFN, gintOPTKam(0, j))
                Input(sFN, gintOPTKam(1, j))
                Input(sFN, gintOPTKam(2, j))
                Input(sFN, gintOPTKam(3, j))
            Next
        Else
            ' Consumes the same option rows without keeping them.
            Input(sFN, sNowF)
            For j = 0 To sNowF
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sNowX)
                Input(sFN, sNowY)
            Next
        End If

        ' These option globals are overwritten whatever the flags say.
        Input(sFN, gintSIKO)
        Input(sFN, gintABC)
        Input(sFN, gintONAJI)
        Input(sFN, gintOPTMAX)
        '2002.1.23
        Input(sFN, gintOPTREN)
        Input(sFN, gintOPTGOZEN)
        Input(sFN, gintOPTYOKO)
        ' This field decides gintOBIFLG below.
        Input(sFN, sNowF)
        ' gintOPTREN is read a second time here, and this later field is the value that remains.
        Input(sFN, gintOPTREN)
        '2003/03/18
        Input(sFN, sNowA)
        Input(sFN, sKeyWord)
        Input(sFN, sNow1)
        Input(sFN, sNow2)
        ' A stored value above 1 carries an extra 100 that marks gintTCLSRen. For example, 102
        ' gives gintTCLSRen 1 and gintOPTYOKO 2, while 1 gives gintTCLSRen 0 and leaves
        ' gintOPTYOKO at 1.
        If gintOPTYOKO > 1 Then
            gintTCLSRen = 1
            gintOPTYOKO = gintOPTYOKO - 100
        Else
            gintTCLSRen = 0
        End If
        '2003/03/18
        If sNowF = 0 Then
            gintOBIFLG = -Math.Abs(gintOBIFLG)
        Else
            gintOBIFLG = sNowF
        End If

        ' The count after CLASS: is one less than the number of records in the section, because
        ' the first record is read and discarded.
        If Mid(sReadFLG, 2, 1) = "C" Then

            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "CLASS:" Then
                Err.Raise(1099)
            End If
            ' The count is checked before ReDim, so a corrupt count cannot cause a huge
            ' allocation.
            ChkRecordCount(sFN, sNowF)
            ' The arrays grow to hold all new records. With gintClass 5 and a count of 3, the
            ' upper bound becomes 9, and slots 6 to 8 receive data.
            ReDim Preserve Class_Renamed(gintClass + sNowF + 1)
            FixClass(Class_Renamed)
            ReDim Preserve InClass(gintClass + sNowF + 1)
            ReDim Preserve InClass2(gintClass + sNowF + 1)
            InitTbINand2(InClass, InClass2)
            ' The loop runs count+1 times. The first pass lands on the last existing slot and only
            ' consumes the file's first record, so that slot keeps its current contents.
            For j = gintClass To gintClass + sNowF
                If j = gintClass Then
                    ' This is a 12-field record in the same layout as the stored ones below, read
                    ' only to skip it.
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNow3)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                Else
                    ' sNowk is the file's class number and sNowm is the file's room reference.
                    ' Both are kept aside until the offsets are applied.
                    Input(sFN, sNowk)
                    Input(sFN, Class_Renamed(j).strName)
                    Input(sFN, Class_Renamed(j).strName1)
                    Input(sFN, Class_Renamed(j).strName2)
                    Input(sFN, Class_Renamed(j).strsCHOOL)
                    Class_Renamed(j).intNum = sNowk + sChkClass
                    Input(sFN, sNowm)
                    Input(sFN, Class_Renamed(j).intLEN)
                    Input(sFN, Class_Renamed(j).strZoku1)
                    Input(sFN, Class_Renamed(j).strZoku2)
                    Input(sFN, Class_Renamed(j).strZoku3)
                    Class_Renamed(j).strZoku4 = ""
                    ' A room reference is meaningful only when rooms are imported in the same
                    ' call, because only then do the rooms it points to exist at the shifted
                    ' index. Otherwise it is set to 0.
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Class_Renamed(j).intRoom = sNowm + sChkRoom
                    Else
                        Class_Renamed(j).intRoom = 0
                    End If
                    Input(sFN, Class_Renamed(j).iLock)
                    Input(sFN, sKeyWord)
                    ' The option string is expanded, and ilColorJunCONV takes the colour and print
                    ' order from the expanded data.
                    ist1416 = fstriNMExpand(sKeyWord)
                    ilColorJunCONV(ist1416, Class_Renamed(j).lngColor, Class_Renamed(j).intPRTJun)
                    ' The school value read from the file is replaced by the current gstrGakkoFLG.
                    Class_Renamed(j).strsCHOOL = gstrGakkoFLG
                    Class_Renamed(j).optMASK = 0 '2017/08/22
                    ' Clone gives each record its own iNM array, so editing one record's options
                    ' does not change gintKihon or any other record.
                    Class_Renamed(j).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next
            ' The count is raised only after every record has been read. A failure part way leaves
            ' the arrays enlarged and partly filled, but the count unchanged.
            gintClass = gintClass + sNowF
        Else
            ' Skips count+1 class records of 12 fields each.
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "CLASS:" Then
                Err.Raise(1099)
            End If
            For j = 0 To sNowF
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNow3)
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
            Next
        End If
        ' Rooms follow the class layout, but the second number in a room record refers to a class.
        ' It is therefore shifted by the class snapshot and kept only when C is also set.
        If Mid(sReadFLG, 3, 1) = "R" Then
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "ROOM:" Then
                Err.Raise(1099)
            End If

            ChkRecordCount(sFN, sNowF)
            ReDim Preserve Room(gintRoom + sNowF + 1)
            ReDim Preserve InRoom(gintRoom + sNowF + 1)
            ReDim Preserve InRoom2(gintRoom + sNowF + 1)
            FixClass(Room)
            InitTbINand2(InRoom, InRoom2)
            For j = gintRoom To gintRoom + sNowF
                If j = gintRoom Then
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNow3)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                Else
                    Input(sFN, sNowm)
                    Input(sFN, Room(j).strName)
                    Input(sFN, Room(j).strName1)
                    Input(sFN, Room(j).strName2)
                    Input(sFN, Room(j).strsCHOOL)
                    ' Example: with 4 rooms loaded before the call, a room numbered 1 in the file
                    ' becomes 5.
                    Room(j).intNum = sNowm + sChkRoom
                    Input(sFN, sNowk)
                    Input(sFN, Room(j).intLEN)
                    Input(sFN, Room(j).strZoku1)
                    Input(sFN, Room(j).strZoku2)
                    Input(sFN, Room(j).strZoku3)
                    Room(j).strZoku4 = ""
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Room(j).intRoom = sNowk + sChkClass
                    Else
                        Room(j).intRoom = 0
                    End If
                    Input(sFN, Room(j).iLock)
                    Input(sFN, sKeyWord)
                    ist1416 = fstriNMExpand(sKeyWord)
                    ilColorJunCONV(ist1416, Room(j).lngColor, Room(j).intPRTJun)
                    Room(j).strsCHOOL = gstrGakkoFLG
                    Room(j).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next
            gintRoom = gintRoom + sNowF
        Else
            ' Skips count+1 room records of 12 fields each.
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "ROOM:" Then
                Err.Raise(1099)
            End If
            For j = 0 To sNowF
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNow3)
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
            Next
        End If
        ' Lesson records use the same 12-field layout. The second number is a room reference,
        ' shifted only when R is set.
        If Mid(sReadFLG, 4, 1) = "L" Then
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "LESSON:" Then
                Err.Raise(1099)
            End If

            ChkRecordCount(sFN, sNowF)
            ReDim Preserve Lesson(gintLesson + sNowF + 1)
            ReDim Preserve InLesson(gintLesson + sNowF + 1)
            ReDim Preserve InLesson2(gintLesson + sNowF + 1)
            FixLesson(Lesson)
            InitTbINand2(InLesson, InLesson2)
            For j = gintLesson To gintLesson + sNowF
                If j = gintLesson Then
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNow3)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                Else
                    Input(sFN, sNowl)
                    Input(sFN, Lesson(j).strName)
                    Input(sFN, Lesson(j).strName1)
                    Input(sFN, Lesson(j).strName2)
                    Input(sFN, Lesson(j).strsCHOOL)
                    Lesson(j).intNum = sNowl + sCheckLesson
                    Input(sFN, sNowm)
                    Input(sFN, Lesson(j).intLEN)
                    Input(sFN, Lesson(j).strZoku1)
                    Input(sFN, Lesson(j).strZoku2)
                    Input(sFN, Lesson(j).strZoku3)
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Lesson(j).intRoom = sNowm + sChkRoom
                    Else
                        Lesson(j).intRoom = 0
                    End If
                    Input(sFN, Lesson(j).iLock)
                    Input(sFN, sKeyWord)
                    ist1416 = fstriNMExpand(sKeyWord)
                    ilColorJunCONV(ist1416, Lesson(j).lngColor, Lesson(j).intPRTJun)
                    ' The flags come from row 0 of the expanded data and are stored as 1-based
                    ' values. An entry of 2 gives a flag of 1, an entry of 1 gives 0, and any
                    ' value that falls outside 0..1 after subtracting 1 (such as 0 or 5) is
                    ' clamped to 0.
                    Lesson(j).intNOCount = ist1416.iNM(0, 8)
                    Lesson(j).int2PerDay = ist1416.iNM(0, 7) - 1
                    If Lesson(j).int2PerDay < 0 Or Lesson(j).int2PerDay > 1 Then _
                     Lesson(j).int2PerDay = 0
                    Lesson(j).int2DayRun = ist1416.iNM(0, 6) - 1
                    If Lesson(j).int2DayRun < 0 Or Lesson(j).int2DayRun > 1 Then _
                     Lesson(j).int2DayRun = 0
                    ' The mask is set only when the entry is exactly 2.
                    If ist1416.iNM(0, 5) = 2 Then
                        Lesson(j).optMASK = 1
                    Else
                        Lesson(j).optMASK = 0
                    End If
                    Lesson(j).int2NoAFTN = ist1416.iNM(0, 4) - 1
                    If Lesson(j).int2NoAFTN < 0 Or Lesson(j).int2NoAFTN > 1 Then _
                     Lesson(j).int2NoAFTN = 0
                    Lesson(j).strsCHOOL = gstrGakkoFLG
                    ' The three flags above are derived from the file's expanded option data,
                    ' not from iOPT.
                    Lesson(j).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next
            gintLesson = gintLesson + sNowF
        Else
            ' Skips count+1 lesson records of 12 fields each.
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "LESSON:" Then
                Err.Raise(1099)
            End If
            For j = 0 To sNowF
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNow3)
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
            Next
        End If
        ' Teacher records have 18 fields, adding strZoku4, strZoku5, an option string and three
        ' option numbers to the common layout.
        If Mid(sReadFLG, 5, 1) = "T" Then
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "TEACH:" Then
                Err.Raise(1099)
            End If

            ChkRecordCount(sFN, sNowF)
            ReDim Preserve Teach(gintTeach + sNowF + 1)
            ReDim Preserve InTeach(gintTeach + sNowF + 1)
            ReDim Preserve InTeach2(gintTeach + sNowF + 1)
            FixTeach(Teach)
            InitTbINand2(InTeach, InTeach2)
            For j = gintTeach To gintTeach + sNowF
                If j = gintTeach Then
                    ' This 18-field record is read only to skip it.
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNow3)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNow3)
                    Input(sFN, sNow4)
                    Input(sFN, sNow5)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sNowX)
                    Input(sFN, sNowY)
                    Input(sFN, sKeyWord)
                Else
                    Input(sFN, sNown)
                    Input(sFN, Teach(j).strName)
                    Input(sFN, Teach(j).strName1)
                    Input(sFN, Teach(j).strName2)
                    Input(sFN, Teach(j).strsCHOOL)
                    ' sNowk, read next, is the teacher's class reference, shifted only when C is
                    ' set.
                    Teach(j).intNum = sNown + sChecKTeach
                    Input(sFN, sNowk)
                    Input(sFN, Teach(j).intLEN)
                    Input(sFN, Teach(j).strZoku1)
                    Input(sFN, Teach(j).strZoku2)
                    Input(sFN, Teach(j).strZoku3)
                    Input(sFN, Teach(j).strZoku4)
                    Input(sFN, Teach(j).strZoku5)
                    ' The option string is parsed by position. For "1-05abc": opt1JKN is 1,
                    ' optONAJ is 0 because of the "-", optNJKN is 5, and strZoku6 is "abc".
                    ' Strings of 1 to 3 characters set only opt1JKN and leave optONAJ and optNJKN
                    ' as they were.
                    Input(sFN, sKeyWord)
                    Teach(j).opt1JKN = 0
                    Teach(j).strZoku6 = ""
                    If sKeyWord <> "" Then
                        ' Val returns 0 for a first character that is not a digit.
                        Teach(j).opt1JKN = Val(Left(sKeyWord, 1))
                        If Len(sKeyWord) >= 4 Then
                            If Mid(sKeyWord, 2, 1) <> "-" Then
                                ' CShort raises on a character that is neither a digit nor "-",
                                ' and that error ends in the handler's Case Else.
                                Teach(j).optONAJ = CShort(Mid(sKeyWord, 2, 1))
                            Else
                                Teach(j).optONAJ = 0
                            End If
                        End If
                        If Len(sKeyWord) >= 4 Then
                            Teach(j).optNJKN = CShort(Mid(sKeyWord, 3, 2))
                        End If
                        If Len(sKeyWord) > 4 Then
                            Teach(j).strZoku6 = Mid(sKeyWord, 5)
                        End If
                    End If
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Teach(j).intRoom = sNowk + sChkClass
                    Else
                        Teach(j).intRoom = 0
                    End If
                    ' A length of 0 is stored as 1.
                    If Teach(j).intLEN = 0 Then Teach(j).intLEN = 1
                    Input(sFN, Teach(j).optRENZOK)
                    Input(sFN, Teach(j).optMAX)
                    Input(sFN, Teach(j).optMASK)
                    Input(sFN, Teach(j).iLock)
                    Input(sFN, sKeyWord)
                    ' Only the iNM array is replaced, taken as a fresh clone of the expanded data.
                    ist1416.iNM = fstriNMExpand(sKeyWord).iNM.Clone
                    ilColorJunCONV(ist1416, Teach(j).lngColor, Teach(j).intPRTJun)
                    Teach(j).strsCHOOL = gstrGakkoFLG
                    Teach(j).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next
            gintTeach = gintTeach + sNowF
        Else
            ' Skips count+1 teacher records of 18 fields each.
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "TEACH:" Then
                Err.Raise(1099)
            End If
            For j = 0 To sNowF
                Input(sFN, sNowS)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNow3)
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sKeyWord)
                Input(sFN, sNow1)
                Input(sFN, sNow2)
                Input(sFN, sNow3)
                Input(sFN, sNow4)
                Input(sFN, sNow5)
                Input(sFN, sNowS)
                Input(sFN, sNowA)
                Input(sFN, sNowX)
                Input(sFN, sNowY)
                Input(sFN, sKeyWord)
            Next
        End If
        ' SJYUGYO and JUGYO are read together under J and come last in the file, so without J
        ' nothing more is read.
        If Mid(sReadFLG, 6, 1) = "J" Then
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "SJYUGYO:" Then
                Err.Raise(1099)
            End If

            ' ChkRecordCount rejects the count before Sentaku is enlarged.
            ChkRecordCount(sFN, sNowF)
            ReDim Preserve Sentaku(gintSJyugyo + sNowF + 1)
            InitTbGOUDO(Sentaku)
            For j = gintSJyugyo To gintSJyugyo + sNowF
                If j = gintSJyugyo Then
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNowS)
                    ' The discarded record contains two lists. The first runs from 0 up to its
                    ' stored bound with 6 fields per entry; the second runs from 1 to its stored
                    ' count with 5 fields per entry.
                    For k = 0 To sNowS
                        Input(sFN, sNowA)
                        Input(sFN, sNowX)
                        Input(sFN, sNowY)
                        Input(sFN, sNowD)
                        Input(sFN, sNow3)
                        Input(sFN, sKeyWord)
                    Next
                    Input(sFN, sNowS)
                    For k = 1 To sNowS
                        Input(sFN, sNowA)
                        Input(sFN, sNowX)
                        Input(sFN, sNowY)
                        Input(sFN, sNowD)
                        Input(sFN, sNowZ)
                    Next
                Else
                    ' Stored records have 6 fixed fields, followed by the CRLT list and the JYU
                    ' list.
                    Input(sFN, sNowg)
                    Input(sFN, Sentaku(j).strName)
                    Input(sFN, Sentaku(j).strName1)
                    Input(sFN, Sentaku(j).strName2)
                    Sentaku(j).intNum = sNowg + sChkSJYUGYO
                    Input(sFN, Sentaku(j).iLock)
                    Input(sFN, sKeyWord)
                    ist1416 = fstriNMExpand(sKeyWord)
                    ilColorJunCONV(ist1416, Sentaku(j).lngColor, Sentaku(j).intPRTJun)
                    Sentaku(j).iOPT.iNM = gintKihon.iNM.Clone

                    ' intCRLTMAX is an upper bound, so a value of 1 gives entries 0 and 1.
                    Input(sFN, Sentaku(j).intCRLTMAX)

                    For k = 0 To Sentaku(j).intCRLTMAX
                        ' The four numbers are stored in the order class, lesson, room, teacher.
                        ' This is why sNowl feeds intL and sNowm feeds intR below.
                        Input(sFN, sNowk)
                        Input(sFN, sNowl)
                        Input(sFN, sNowm)
                        Input(sFN, sNown)
                        Input(sFN, Sentaku(j).CRLT(k).jFlg)
                        Input(sFN, Sentaku(j).JName(k))
                        ' Each reference is shifted by its own snapshot, and only when that table
                        ' is imported in the same call; otherwise it becomes 0.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Sentaku(j).CRLT(k).intC = sNowk + sChkClass
                        Else
                            Sentaku(j).CRLT(k).intC = 0
                        End If
                        If Mid(sReadFLG, 3, 1) = "R" Then
                            Sentaku(j).CRLT(k).intR = sNowm + sChkRoom
                        Else
                            Sentaku(j).CRLT(k).intR = 0
                        End If
                        If Mid(sReadFLG, 4, 1) = "L" Then
                            Sentaku(j).CRLT(k).intL = sNowl + sCheckLesson
                        Else
                            Sentaku(j).CRLT(k).intL = 0
                        End If
                        If Mid(sReadFLG, 5, 1) = "T" Then
                            Sentaku(j).CRLT(k).intT = sNown + sChecKTeach
                        Else
                            Sentaku(j).CRLT(k).intT = 0
                        End If
                    Next
                    ' JYU entries are numbered from 1, so numMAX is their count, with 5 fields
                    ' each.
                    Input(sFN, Sentaku(j).JYU.numMAX)
                    For k = 1 To Sentaku(j).JYU.numMAX
                        Input(sFN, Sentaku(j).JYU.intDnum(k))
                        Input(sFN, Sentaku(j).JYU.intHnum(k))
                        Input(sFN, Sentaku(j).JYU.intHOPT(k))
                        Input(sFN, Sentaku(j).JYU.intJnum(k))
                        Input(sFN, Sentaku(j).JYU.intKnum(k))
                    Next
                End If
            Next
            gintSJyugyo = gintSJyugyo + sNowF
            ' The JUGYO section follows SJYUGYO directly, with its own keyword and count check.
            Input(sFN, sKeyWord)
            Input(sFN, sNowF)
            If sKeyWord <> "JUGYO:" Then
                Err.Raise(1099)
            End If
            ChkRecordCount(sFN, sNowF)
            ReDim Preserve JUGYO(gintJyugyo + sNowF + 1)
            InitTbJYUGYO(JUGYO)
            For j = gintJyugyo To gintJyugyo + sNowF
                If j = gintJyugyo Then
                    ' The discarded record has 11 fixed fields and then a counted list of 5-field
                    ' entries.
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNow1)
                    Input(sFN, sNow2)
                    Input(sFN, sNowS)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNowS)
                    Input(sFN, sNowA)
                    Input(sFN, sNowX)
                    Input(sFN, sNowY)
                    Input(sFN, sKeyWord)
                    Input(sFN, sNowS)

                    For k = 1 To sNowS
                        Input(sFN, sNowA)
                        Input(sFN, sNowX)
                        Input(sFN, sNowY)
                        Input(sFN, sNowD)
                        Input(sFN, sNowZ)
                    Next
                Else
                    Input(sFN, sNowo)
                    Input(sFN, JUGYO(j).strName)
                    Input(sFN, JUGYO(j).strName1)
                    Input(sFN, JUGYO(j).strName2)
                    JUGYO(j).intNum = sNowo + sChkJyugyo
                    Input(sFN, JUGYO(j).iLock)
                    ' The option string is read but not expanded, so these records get no colour
                    ' or print order from the file.
                    Input(sFN, sKeyWord)
                    JUGYO(j).iOPT.iNM = gintKihon.iNM.Clone
                    ' As in SJYUGYO, the references come in the order class, lesson, room,
                    ' teacher.
                    Input(sFN, sNowk)
                    Input(sFN, sNowl)
                    Input(sFN, sNowm)
                    Input(sFN, sNown)
                    Input(sFN, JUGYO(j).CRLT.jFlg)
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        JUGYO(j).CRLT.intC = sNowk + sChkClass
                    Else
                        JUGYO(j).CRLT.intC = 0
                    End If

                    If Mid(sReadFLG, 3, 1) = "R" Then
                        JUGYO(j).CRLT.intR = sNowm + sChkRoom
                    Else
                        JUGYO(j).CRLT.intR = 0
                    End If

                    If Mid(sReadFLG, 4, 1) = "L" Then
                        JUGYO(j).CRLT.intL = sNowl + sCheckLesson
                    Else
                        JUGYO(j).CRLT.intL = 0
                    End If

                    If Mid(sReadFLG, 5, 1) = "T" Then
                        JUGYO(j).CRLT.intT = sNown + sChecKTeach
                    Else
                        JUGYO(j).CRLT.intT = 0
                    End If

                    Input(sFN, JUGYO(j).JYU.numMAX)
                    For k = 1 To JUGYO(j).JYU.numMAX
                        Input(sFN, JUGYO(j).JYU.intDnum(k))
                        Input(sFN, JUGYO(j).JYU.intHnum(k))
                        Input(sFN, JUGYO(j).JYU.intHOPT(k))
                        Input(sFN, JUGYO(j).JYU.intJnum(k))
                        Input(sFN, JUGYO(j).JYU.intKnum(k))
                    Next
                End If
            Next
            gintJyugyo = gintJyugyo + sNowF
        Else
        End If
        ' Closing before Kill matters, because the temporary copy is still open for input until
        ' this point.
        FileClose(sFN)
        Kill(sTmp)
        ' Every teacher is matched against every class, not only the newly imported ones. Trimmed
        ' names are compared after conversion to narrow characters, so a full-width "１Ａ" matches
        ' "1A". The first matching class replaces the teacher's intRoom from the file and receives
        ' the teacher's name in strZoku3. If several teachers match the same class, the last one's
        ' name remains.
        If gintClass > 0 Then
            For j = 1 To gintTeach
                For k = 1 To gintClass
                    If StrConv(Trim(Teach(j).strZoku3), VbStrConv.Narrow) = StrConv(Trim(Class_Renamed(k).strName), VbStrConv.Narrow) Then
                        Teach(j).intRoom = k
                        Class_Renamed(k).strZoku3 = Trim(Teach(j).strName)
                        Exit For
                    End If
                Next k
            Next j
        End If
        '2002/10/15
        Array.ForEach(JUGYO, Sub(x) x.strZoku1 = "") '2016/02/19 for 一部のファイルに変なデータ

        ' The selection arrays grow to the new counts plus one, so the indexes of the new records
        ' are valid.
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        ' getIdeFile2Running must be cleared here and on the error exit. Otherwise every later call would stop
        ' at the guard and return 1.
        getIdeFile2Running = False
        ' Exit Function skips the handler, so the 0 result set earlier is returned.
        Exit Function
sub_err:
        ' The error number becomes the result, and each case below shows a message for it.
        funGetIdeFile2 = Err.Number
        Select Case Err.Number
            Case 53
                ' Most cases reset gstrDESTPATH to gstrDataFileName. The 1098 and 1099 cases do
                ' not.
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                ' On Retry, Resume runs the failing statement again with the guard still set, and
                ' the result is set back to 0 so that a later success returns 0.
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile2 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクが準備されていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    funGetIdeFile2 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存を" & "やり直してください。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、やり直してくだ" & "さい。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 62
                gstrDESTPATH = gstrDataFileName
                MsgBox("時間割データが壊れています。正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            ' 1098 comes from the version field check, and 1099 from a keyword mismatch or a count
            ' rejected by ChkRecordCount.
            Case 1098
                MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 1099
                MsgBox("指定されたファイルは、データが壊れているか、ミライのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                Err.Clear()
        End Select

        ' The file is closed only when FreeFile had already run, and the guard is cleared so that
        ' later calls can run.
        If sFN <> 0 Then FileClose(sFN)
        getIdeFile2Running = False
    End Function

    ' 件数はファイルの長さを超えることはない
    Private Sub ChkRecordCount(ByVal sFN As Integer, ByVal nCount As Integer)
        ' Every record takes at least one byte, so a count above the byte length of the opened
        ' copy, or a negative count, cannot be valid. For a 500-byte file, a count of 1000 raises
        ' 1099, which the handler reports.
        If nCount < 0 OrElse nCount > LOF(sFN) Then
            Err.Raise(1099)
        End If
    End Sub
End Module
