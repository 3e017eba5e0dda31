' Loads a timetable data file into the module's global tables and appends its contents to any
' classes, rooms, lessons, teachers, selection units and placed lessons already held. The file is
' read as one sequential stream of comma-separated fields: a header, then class, lesson, teacher
' and selection sections separated by marker tokens, then a placement section. Each character of
' the read flag switches one section on, and the header, class, lesson and teacher sections are
' still consumed when switched off, so the read position stays in step. Numbers in the file are
' relative to the file, so indexes are shifted by the table counts taken before loading. The
' placement section relies on the lesson and selection tables filled earlier in the same call, and
' it records each placement both in its lesson unit and in per-class, per-room, per-lesson and
' per-teacher day/hour grids.
Partial Module fileinout
    ''' <summary>
    ''' sReadFLG is tested by position: 1 "H" applies the header's day, hour and option settings; 2
    ''' "C" loads classes and rooms; 3 "L" lessons; 4 "T" teachers; 5 "S" selection units; 6 "J"
    ''' placements. Only the exact value "HCLTSJ" also records the file time and parses each
    ''' record's own option field. The return value is set to 0 and never changed, so a normal
    ''' return always gives 0, and a wrong header is reported by raising an error.
    ''' </summary>
    Public Function subGetiddFILE(ByVal file As String, ByVal sReadFLG As String) As Short
        Dim i, j, k, m, p, n, q, ma As Short
        Dim siKomaS(2, 20) As Short
        Dim sDOWSAV(16) As Short
        Dim h, day, obj, opt, optk, ng As Short
        Dim KMOPT As Short
        Dim ob, ju, ju2, chr As String
        Dim siDAY, siPHOUR, siHOUR As Short
        Dim siDOW, siOPC, siOPK, siOPJ, siONJ, siOKJ, siOKJM, siOJJ As Short
        Dim sname As String
        Dim siNum As Integer
        ' Holds the slot block length (siHOUR) of each selection unit by its absolute Sentaku
        ' index. The S section writes it and the placement section reads it to expand slot
        ' numbers. It covers indexes 0 to 1000.
        Dim siSD(1000) As Short
        Dim KC, KR, KL, KT, KS As Short
        Dim FileNo As Short


        '-----------------時間割ファイルオープン()関数---------------
        '引き数:(時間割ファイル名)
        subGetiddFILE = 0
        ' FreeFile gives an unused file number, so this read does not clash with other open files.
        ' The Input calls below all read from this one sequential handle.
        FileNo = FreeFile()
        FileOpen(FileNo, file, OpenMode.Input)

        '常駐
        If sReadFLG = "HCLTSJ" Then
            ' Only a full read keeps the file's modification date and time in the globals, as
            ' separate date and time strings.
            gSavedDate = Format(FileDateTime(file), "yyyy/MM/dd")
            gSavedTime = Format(FileDateTime(file), "HH:mm:ss")
        End If

        ' These are the table counts before anything from this file is added. Every class, room,
        ' lesson, teacher and selection number in the file is 1-based within the file, so it is
        ' shifted by these counts. For example, with 5 lessons already loaded, file lesson 3
        ' becomes lesson 8.
        siOPC = gintClass
        siOPK = gintRoom
        siOPJ = gintLesson
        siONJ = gintTeach
        siOJJ = gintSJyugyo


        ' This turns off any active error handler, so a read failure or the format error raised
        ' below goes straight to the caller.
        On Error GoTo 0

        ' There are fourteen header fields in a fixed order: the format marker, hours and days,
        ' the counts used later (siOKJ gates the placement section), and KC, KL, KT, KS, the
        ' record counts of the class, lesson, teacher and selection sections.
        Input(FileNo, siDAY)
        Input(FileNo, siPHOUR)
        Input(FileNo, siHOUR)
        Input(FileNo, siDOW)
        Input(FileNo, siOKJ)
        Input(FileNo, siOKJM)
        Input(FileNo, ob)
        Input(FileNo, KC)
        Input(FileNo, KL)
        Input(FileNo, KT)
        Input(FileNo, KR)
        Input(FileNo, KS)
        Input(FileNo, opt)
        Input(FileNo, optk)

        ' A valid file has 0 in the first field and non-zero day and hour counts. Anything else is
        ' rejected before any global table is changed.
        If siDAY <> 0 Or siDOW = 0 Or siHOUR = 0 Then
            Err.Raise(vbObjectError + 1050, "時間割データの読み込み", "ファイルの形式が異なります", "help.Hlp")
        End If

        ' With "H" the file's grid size becomes the global grid size.
        If Mid(sReadFLG, 1, 1) = "H" Then
            gintDay = siDOW
            gintHour = siHOUR

            gintOPTKamMAX = 0
            ' There are twenty option pairs. A pair counts only when both values are positive; it
            ' is then marked with 2 in row 0, and gintOPTKamMAX ends as the highest index of such
            ' a pair (0 if none). Pairs that fail the test keep whatever row 0 held before.
            For i = 1 To 20
                Input(FileNo, gintOPTKam(1, i))
                Input(FileNo, gintOPTKam(2, i))
                If gintOPTKam(1, i) > 0 And gintOPTKam(2, i) > 0 Then
                    gintOPTKam(0, i) = 2
                    gintOPTKamMAX = i
                End If
            Next
        Else
            ' The same twenty pairs are read into scratch variables and thrown away, only to move
            ' past them.
            For i = 1 To 20
                Input(FileNo, siDAY)
                Input(FileNo, siPHOUR)
            Next
        End If

        ' Twelve values are read in pairs, and pair i fills sDOWSAV(i) and sDOWSAV(i + 6), so
        ' entries 1 to 12 are filled.
        For i = 1 To 6
            Input(FileNo, sDOWSAV(i))
            Input(FileNo, sDOWSAV(i + 6))
        Next

        If Mid(sReadFLG, 1, 1) = "H" Then
            ' Each non-negative entry picks a weekday label, shifted by one because the labels
            ' start at 1. Entries 0, 13 and 14 are not read from the file and stay 0, so they map
            ' to gstrYOUBI(1).
            For i = 0 To 14
                If sDOWSAV(i) >= 0 Then gstrDay(i) = gstrYOUBI(sDOWSAV(i) + 1)
            Next i
            For i = 1 To gintHour
                ' Hour labels are the hour numbers as full-width digits; for example, hour 3
                ' becomes "３".
                gstrHour(i) = StrConv(Trim(Str(i)), VbStrConv.Wide, 0)
            Next i
        End If

TC001: Input(FileNo, ob)

        ' This makes sure the class table has an element at the current count before the section
        ' loop uses it as the header slot.
        ReDim Preserve Class_Renamed(gintClass)
        Class_Renamed(gintClass).Initialize()

        If Mid(sReadFLG, 2, 1) = "C" Then
            ' The loop runs KC + 1 times from q to p. The first pass (i = q) reads a header record
            ' whose option field sets the global default options gintKihon. Each later pass
            ' appends one class and one room. For example, with 4 classes held and KC = 3, passes
            ' 5 to 7 create classes 5 to 7, because gintClass is incremented in step with i.
            If KC > 0 Then
                q = gintClass
                p = gintClass + KC

                For i = q To p
                    If i = q Then
                        Input(FileNo, ob)
                        Input(FileNo, ju)
                        Input(FileNo, siDAY)
                        Input(FileNo, siPHOUR)
                        Input(FileNo, siHOUR)
                        Call subiddOptSet(gintKihon, ju, 0)
                    Else
                        gintClass = gintClass + 1
                        ReDim Preserve Class_Renamed(gintClass)
                        Class_Renamed(gintClass).Initialize()
                        ' Every class gets a matching room, and the room copies the class's name,
                        ' numbers and length. The room index is counted separately and can differ
                        ' from i when earlier loads added rooms without classes.
                        gintRoom = gintRoom + 1
                        ReDim Preserve Room(gintRoom)
                        Room(gintRoom).Initialize()

                        Input(FileNo, Class_Renamed(i).strName)                     '　クラス名
                        Input(FileNo, ju)
                        Input(FileNo, Class_Renamed(i).intNum)                      '　クラスの番号
                        Input(FileNo, Class_Renamed(i).intRoom)                     '　クラスの教室番号
                        Input(FileNo, Class_Renamed(i).intLEN)                      '　長さ

                        Class_Renamed(i).strName1 = Trim(Class_Renamed(i).strName)
                        ' strName1 is the trimmed name and strName2 is its half-width form. Both
                        ' are derived again here for each record.
                        Class_Renamed(i).strName2 = StrConv(Trim(Class_Renamed(i).strName1), VbStrConv.Narrow, 0)
                        Class_Renamed(i).strZoku1 = ""
                        Class_Renamed(i).strZoku2 = ""
                        Class_Renamed(i).strZoku3 = ""
                        Class_Renamed(i).strZoku4 = ""

                        Room(gintRoom).strName = Class_Renamed(i).strName
                        Room(gintRoom).intNum = Class_Renamed(i).intNum
                        Room(gintRoom).intRoom = Class_Renamed(i).intRoom
                        Room(gintRoom).intLEN = Class_Renamed(i).intLEN

                        Room(gintRoom).strName1 = Trim(Class_Renamed(i).strName)
                        Room(gintRoom).strName2 = StrConv(Trim(Class_Renamed(i).strName1), VbStrConv.Narrow, 0)
                        Room(gintRoom).strZoku1 = ""
                        Room(gintRoom).strZoku2 = ""
                        Room(gintRoom).strZoku3 = ""
                        Room(gintRoom).strZoku4 = ""
                        ' Only a full read parses the record's own option field. A blank field, or
                        ' a field of only spaces, takes a Clone of the default grid, so later
                        ' changes to one record's grid do not affect gintKihon or other records.
                        If sReadFLG = "HCLTSJ" Then
                            If ju = "" Or ju = "                                                                                                 " Then
                                Class_Renamed(i).strsCHOOL = gstrGakkoFLG
                                Class_Renamed(i).iOPT.iNM = gintKihon.iNM.Clone
                                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Class_Renamed(i).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Class_Renamed(i).iOPT, ju, 0)
                                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Room(gintRoom).iOPT, ju, 0)
                            End If
                        Else
                            Class_Renamed(i).strsCHOOL = gstrGakkoFLG
                            Class_Renamed(i).iOPT.iNM = gintKihon.iNM.Clone
                            Room(gintRoom).strsCHOOL = gstrGakkoFLG
                            Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                        End If
                    End If
                Next i

                ' The placement grids are extended one past the new last class, and only the new
                ' top element is initialised here. The "J" section rebuilds them all.
                ReDim Preserve InClass(p + 1)
                InClass(p + 1).Initialize()
                ReDim Preserve InClass2(p + 1)
                InClass2(p + 1).Initialize()
                ReDim Preserve InRoom(p + 1)
                InRoom(p + 1).Initialize()
                ReDim Preserve InRoom2(p + 1)
                InRoom(p + 1).Initialize()

            End If

        Else
            '常駐
            If KC > 0 Then
                ' With "C" off, the KC + 1 five-field records are still read and thrown away so
                ' the reader reaches the lesson section.
                For i = 0 To KC
                    Input(FileNo, ob)
                    Input(FileNo, ju)
                    Input(FileNo, siDAY)
                    Input(FileNo, siPHOUR)
                    Input(FileNo, siHOUR)
                Next

            End If
        End If

        'SKIP CLS
        Input(FileNo, ob)
        ' This skips any remaining tokens up to the lesson section marker. If the marker is
        ' missing, it stops at end of file and the later sections read nothing.
        Do Until ob = "LDATA:" Or EOF(FileNo)
            Input(FileNo, ob)
        Loop

        If Mid(sReadFLG, 3, 1) = "L" Then
            ' This has the same header-plus-KL-records layout as the class section. Lesson numbers
            ' are shifted by the lesson count taken before loading.
            If KL > 0 Then
                q = gintLesson
                p = gintLesson + KL

                For i = q To p
                    If i = q Then
                        Input(FileNo, ob)
                        Input(FileNo, ju)
                        Input(FileNo, siDAY)
                        Input(FileNo, siPHOUR)
                        Input(FileNo, siHOUR)
                    Else
                        gintLesson = gintLesson + 1
                        ReDim Preserve Lesson(gintLesson)
                        Lesson(gintLesson).Initialize()

                        Input(FileNo, Lesson(i).strName)                    '　講座名
                        Input(FileNo, ju)
                        Input(FileNo, Lesson(i).intNum)                     '　講座の番号
                        Input(FileNo, Lesson(i).intRoom)
                        Input(FileNo, Lesson(i).intLEN)                     '　長さ

                        Lesson(i).intNum = Lesson(i).intNum + siOPJ
                        Lesson(i).strName1 = Trim(Lesson(i).strName)
                        Lesson(i).strName2 = StrConv(Trim(Lesson(i).strName1), VbStrConv.Narrow, 0)
                        Lesson(i).strZoku1 = ""
                        Lesson(i).strZoku2 = ""
                        Lesson(i).strZoku3 = ""
                        ' A lesson's room number is shifted by the room offset only when rooms are
                        ' loaded in the same call; otherwise it is set to 0.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Lesson(i).intRoom = Lesson(i).intRoom + siOPK
                        Else
                            Lesson(i).intRoom = 0
                        End If
                        If sReadFLG = "HCLTSJ" Then
                            If ju = "" Or ju = "                                                                                                 " Then
                                Lesson(i).strsCHOOL = gstrGakkoFLG
                                Lesson(i).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Lesson(i).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Lesson(i).iOPT, ju, 0)
                            End If
                        Else
                            Lesson(i).strsCHOOL = gstrGakkoFLG
                            Lesson(i).iOPT.iNM = gintKihon.iNM.Clone
                        End If
                    End If
                Next i

                ReDim Preserve InLesson(p + 1)
                InLesson(p + 1).Initialize()
                ReDim Preserve InLesson2(p + 1)
                InLesson2(p + 1).Initialize()

            End If
        Else
            '常駐
            If KL > 0 Then
                ' With "L" off, the KL + 1 five-field records are skipped to keep the read
                ' position in step.
                For j = 0 To KL
                    Input(FileNo, ob)
                    Input(FileNo, ju)
                    Input(FileNo, siDAY)
                    Input(FileNo, siPHOUR)
                    Input(FileNo, siHOUR)
                Next
            End If
        End If

        'SKIP CLS
        Input(FileNo, ob)
        ' This advances to the teacher section marker, or to end of file.
        Do Until ob = "TDATA:" Or EOF(FileNo)
            Input(FileNo, ob)
        Loop

        If Mid(sReadFLG, 4, 1) = "T" Then
            ' This has the same layout as the lesson section, with teacher numbers shifted by the
            ' teacher count from before the load.
            If KT > 0 Then
                q = gintTeach
                p = gintTeach + KT

                For i = q To p
                    If i = q Then
                        Input(FileNo, ob)
                        Input(FileNo, ju)
                        Input(FileNo, siDAY)
                        Input(FileNo, siPHOUR)
                        Input(FileNo, siHOUR)
                    Else
                        gintTeach = gintTeach + 1
                        ReDim Preserve Teach(gintTeach)
                        Teach(gintTeach).Initialize()

                        Input(FileNo, Teach(i).strName)                     '　担当名
                        Input(FileNo, ju)
                        Input(FileNo, Teach(i).intNum)                      '　担当の番号
                        Input(FileNo, Teach(i).intRoom)
                        Input(FileNo, Teach(i).intLEN)                      '　長さ

                        Teach(i).intNum = Teach(i).intNum + siONJ
                        Teach(i).strName1 = Trim(Teach(i).strName)
                        Teach(i).strName2 = StrConv(Trim(Teach(i).strName1), VbStrConv.Narrow, 0)
                        Teach(i).strZoku1 = ""
                        Teach(i).strZoku2 = ""
                        Teach(i).strZoku3 = ""
                        Teach(i).strZoku4 = ""
                        Teach(i).strZoku5 = ""
                        Teach(i).strZoku6 = ""
                        ' Whatever length the file gives for a teacher is replaced by 1, and the
                        ' three teacher option counters start at 0.
                        Teach(i).intLEN = 1
                        Teach(i).optMAX = 0
                        Teach(i).optMASK = 0
                        Teach(i).optRENZOK = 0
                        If sReadFLG = "HCLTSJ" Then
                            If ju = "" Or ju = "                                                                                                 " Then
                                Teach(i).strsCHOOL = gstrGakkoFLG
                                Teach(i).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Teach(i).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Teach(i).iOPT, ju, 0)
                            End If
                        Else
                            Teach(i).strsCHOOL = gstrGakkoFLG
                            Teach(i).iOPT.iNM = gintKihon.iNM.Clone
                        End If
                    End If
                Next i

                ReDim Preserve InTeach(p + 1)
                InTeach(p + 1).Initialize()

                ReDim Preserve InTeach2(p + 1)
                InTeach2(p + 1).Initialize()

            End If
        Else
            '常駐
            If KT > 0 Then
                ' With "T" off, the KT + 1 teacher records are read and thrown away.
                For j = 0 To KT
                    Input(FileNo, ob)
                    Input(FileNo, ju)
                    Input(FileNo, siDAY)
                    Input(FileNo, siPHOUR)
                    Input(FileNo, siHOUR)
                Next
            End If
        End If

        'SKIP CLS
        Input(FileNo, ob)
        ' This advances to the selection section marker, or to end of file.
        Do Until ob = "SDATA:" Or EOF(FileNo)
            Input(FileNo, ob)
        Loop
        If Mid(sReadFLG, 5, 1) = "S" Then

            If KS > 0 Then
                q = gintSJyugyo
                p = gintSJyugyo + KS
                ' The table grows to p in one step, and the count is set to p before the loop
                ' fills the entries.
                ReDim Preserve Sentaku(p)
                Sentaku(p).Initialize()

                gintSJyugyo = p
                ' Like the other sections, this one starts with a header record: KS + 1 records
                ' fill indices q to p, the header landing at the former last index q.
                For i = q To p
                    ' Only Sentaku(p) was initialised above; each record needs its own arrays.
                    Sentaku(i).Initialize()
                    ' Each selection record starts with its name. The name is checked first so the
                    ' section can end early on the placement marker.
                    Input(FileNo, chr)
                    ' When q equals KS and the token is the placement marker, the marker is kept
                    ' in ob so the placement section does not search for it again. KS is reduced
                    ' by one and the loop ends.
                    If q = KS And Trim(chr) = "KDATA:" Then
                        ob = "KDATA:"
                        KS = KS - 1
                        Exit For
                    Else
                        Input(FileNo, ju)
                        Input(FileNo, Sentaku(i).intNum)
                        Input(FileNo, siHOUR)
                        Input(FileNo, siDOW)
                        Input(FileNo, Sentaku(i).intCRLTMAX)

                        ' A unit has siHOUR × siDOW slots. Its block length siHOUR is also saved
                        ' in siSD for the placement section.
                        Sentaku(i).JYU.numMAX = siHOUR * siDOW
                        siSD(i) = siHOUR

                        For j = 1 To siHOUR * siDOW
                            ' Slots are grouped into blocks of siHOUR, and each slot's intJnum
                            ' points to the first slot of its block. With siHOUR = 2 and siDOW =
                            ' 3, slots 1 to 6 get 1, 1, 3, 3, 5, 5. With siHOUR = 1, each slot
                            ' points to itself.
                            If j Mod siHOUR = 1 Or siHOUR = 1 Then
                                Sentaku(i).JYU.intJnum(j) = j
                            Else
                                Sentaku(i).JYU.intJnum(j) = Sentaku(i).JYU.intJnum(j - 1)
                            End If
                            Sentaku(i).JYU.intKnum(j) = j
                            Sentaku(i).JYU.intHOPT(j) = 30
                        Next
                        ' The unit number is shifted by the selection count taken before this
                        ' load.
                        Sentaku(i).intNum = Sentaku(i).intNum + siOJJ

                        ' Even a non-blank option field starts from a copy of the defaults, and
                        ' subiddOptSetS then applies the record's options on top of it.
                        If sReadFLG = "HCLTSJ" Then
                            If ju = "" Or ju = "                                                                                                 " Then
                                Sentaku(i).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Sentaku(i).iOPT.iNM = gintKihon.iNM.Clone
                                Call subiddOptSetS(Sentaku(i).iOPT, ju, 0)
                            End If
                        Else
                            Sentaku(i).iOPT.iNM = gintKihon.iNM.Clone
                        End If

                        Sentaku(i).strName = chr
                        Sentaku(i).strName1 = Trim(Sentaku(i).strName)
                        Sentaku(i).strName2 = StrConv(Trim(Sentaku(i).strName1), VbStrConv.Narrow, 0)
                        If Sentaku(i).intCRLTMAX > 0 Then
                            ' Each of the intCRLTMAX member entries gives a class, lesson and
                            ' teacher number in the file's own numbering, and each is shifted by
                            ' the matching offset. The room takes the already-shifted class
                            ' number. The lesson name is looked up in the lesson table, so lessons
                            ' must already be loaded.
                            For m = 1 To Sentaku(i).intCRLTMAX
                                Input(FileNo, Sentaku(i).CRLT(m).intC)
                                Input(FileNo, Sentaku(i).CRLT(m).intL)
                                Input(FileNo, Sentaku(i).CRLT(m).intT)
                                Sentaku(i).CRLT(m).intC = Sentaku(i).CRLT(m).intC + siOPC
                                Sentaku(i).CRLT(m).intR = Sentaku(i).CRLT(m).intC
                                Sentaku(i).CRLT(m).intL = Sentaku(i).CRLT(m).intL + siOPJ
                                Sentaku(i).CRLT(m).intT = Sentaku(i).CRLT(m).intT + siONJ
                                Sentaku(i).JName(m) = Trim(Lesson(Sentaku(i).CRLT(m).intL).strName)

                                ' The first 32 characters of jFlg are overwritten in place: "○"
                                ' for each slot the unit has and a full-width space after the last
                                ' one.
                                For j = 1 To 32
                                    If j <= Sentaku(i).JYU.numMAX Then
                                        Mid(Sentaku(i).CRLT(m).jFlg, j, 1) = "○"
                                    Else
                                        Mid(Sentaku(i).CRLT(m).jFlg, j, 1) = "　"
                                    End If
                                Next j
                            Next m
                        End If
                    End If
                Next i
            End If
        End If

        ' The four placement grids and their second tables are resized to one past each entity
        ' count and fully re-initialised. Earlier contents are cleared, and only the records read
        ' below are placed in them.
        If Mid(sReadFLG, 6, 1) = "J" Then
            ReDim Preserve InClass(gintClass + 1)
            ReDim Preserve InClass2(gintClass + 1)

            ReDim Preserve InRoom(gintRoom + 1)
            ReDim Preserve InRoom2(gintRoom + 1)

            ReDim Preserve InLesson(gintLesson + 1)
            ReDim Preserve InLesson2(gintLesson + 1)

            ReDim Preserve InTeach(gintTeach + 1)
            ReDim Preserve InTeach2(gintTeach + 1)


            ' This lets the window process pending messages before the long placement loop.
            System.Windows.Forms.Application.DoEvents()

            For i = 0 To gintClass + 1
                InClass(i).Initialize()
                InClass2(i).Initialize()

            Next i

            For i = 0 To gintRoom + 1
                InRoom(i).Initialize()
                InRoom2(i).Initialize()
            Next i

            For i = 0 To gintLesson + 1
                InLesson(i).Initialize()
                InLesson2(i).Initialize()
            Next i

            For i = 0 To gintTeach + 1
                InTeach(i).Initialize()
                InTeach2(i).Initialize()
            Next i

            Dim zkNum, okNum As Short
            Dim jkNum, zjNum, kz, jz, kj, zj As Short
            Dim kjNum As Integer
            Dim www As Short
            Dim wKamokuz As Short
            Dim wJugyoz As Short
            Dim wJyukosuz As Short
            Dim wJnum As Short
            Dim wKNum As Short
            Dim kNum As Short
            Dim wZJNum As Short
            Dim wOPT As Short
            Dim wHOPT As Short
            Dim DD As Short
            Dim HH As Short
            Dim NO As Integer
            Dim KNO As Integer
            Dim C As Short
            Dim R As Short
            Dim L As Short
            Dim T As Short
            Dim BZOU As Short
            Dim BRANK As Short
            Dim BLEN, BCRLTMAX As Short

            Dim TejStr As String
            Dim ju_dow, ju_hour, jug_dow, jug_hour As Short
            Dim wJNum1 As Short
            Dim sTST As Short

            kj = 0
            kz = 0
            jz = 0
            zj = 0
            wJugyoz = 0
            '保存フォーマットずれ対応
            If ob <> "KDATA:" Then
                Input(FileNo, ob)
            End If

            Do Until ob = "KDATA:" Or EOF(FileNo)
                Input(FileNo, ob)
            Loop
            ' Each placement record has eight fields in this order. The first record is read only
            ' to move past it, and the loop reads the rest until end of file.
            If siOKJ > 0 Then

                Input(FileNo, ju_hour)
                Input(FileNo, jug_hour)
                Input(FileNo, ju_dow)
                Input(FileNo, wJyukosuz)
                Input(FileNo, wKamokuz)
                Input(FileNo, wZJNum)
                Input(FileNo, wOPT)
                Input(FileNo, jug_dow)
                j = 1
                Do Until EOF(FileNo)
                    Input(FileNo, ju_hour)
                    Input(FileNo, jug_hour)
                    Input(FileNo, ju_dow)
                    Input(FileNo, wJyukosuz)
                    Input(FileNo, wKamokuz)
                    Input(FileNo, wZJNum)
                    Input(FileNo, wOPT)
                    Input(FileNo, jug_dow)
                    ' A type-1 record with day-slot 0 is handled as type 0.
                    If ju_hour = 1 And jug_dow = 0 Then
                        ju_hour = 0
                    End If

                    ' Class, lesson or teacher numbers above the current table counts are set to 0
                    ' before the offsets are added.
                    If wKamokuz > gintClass Then wKamokuz = 0
                    If wZJNum > gintLesson Then wZJNum = 0
                    If wOPT > gintTeach Then wOPT = 0

                    ' When the record type changes from the previous record, the remembered class,
                    ' lesson and teacher are cleared, so the next type 0/1 record always starts a
                    ' new unit.
                    If www <> ju_hour Then
                        kj = 0
                        kz = 0
                        jz = 0
                        zj = 0
                    End If

                    www = ju_hour
                    ' Types 0 and 1 fill the ordinary lesson table JUGYO; every other type fills a
                    ' selection unit.
                    If ju_hour = 0 Or ju_hour = 1 Then
                        ' Consecutive records with the same class, lesson and teacher add one more
                        ' slot to the current unit. If jug_hour is 99, the slot starts its own
                        ' block when ju_dow is greater than the previous one, and otherwise it
                        ' shares the previous slot's block. Any other jug_hour gives each slot its
                        ' own block.
                        If kj = wKamokuz And kz = wKamokuz And jz = wZJNum And zj = wOPT Then
                            kjNum = JUGYO(gintJyugyo).JYU.numMAX + 1
                            JUGYO(gintJyugyo).JYU.numMAX = kjNum
                            If jug_hour = 99 And sTST < ju_dow Then
                                JUGYO(gintJyugyo).JYU.intJnum(kjNum) = kjNum
                            Else
                                If jug_hour = 99 Then
                                    JUGYO(gintJyugyo).JYU.intJnum(kjNum) = JUGYO(gintJyugyo).JYU.intJnum(kjNum - 1)
                                Else
                                    JUGYO(gintJyugyo).JYU.intJnum(kjNum) = kjNum
                                End If
                            End If
                        Else
                            ' A new unit gets its table index as its number. Its class, room,
                            ' lesson and teacher are the file numbers plus the offsets, with the
                            ' room taken from the class number, and its names are copied from the
                            ' lesson, which must already exist.
                            gintJyugyo = gintJyugyo + 1

                            ReDim Preserve JUGYO(gintJyugyo)
                            JUGYO(gintJyugyo).Initialize()

                            JUGYO(gintJyugyo).intNum = gintJyugyo
                            kjNum = 1
                            JUGYO(gintJyugyo).JYU.numMAX = kjNum
                            JUGYO(gintJyugyo).JYU.intJnum(kjNum) = kjNum

                            JUGYO(gintJyugyo).iOPT.iNM = gintKihon.iNM.Clone

                            JUGYO(gintJyugyo).CRLT.intC = wKamokuz + siOPC
                            JUGYO(gintJyugyo).CRLT.intR = wKamokuz + siOPK
                            JUGYO(gintJyugyo).CRLT.intL = wZJNum + siOPJ
                            JUGYO(gintJyugyo).CRLT.intT = wOPT + siONJ

                            JUGYO(gintJyugyo).strName = Lesson(wZJNum + siOPJ).strName
                            JUGYO(gintJyugyo).strName1 = Lesson(wZJNum + siOPJ).strName1
                            JUGYO(gintJyugyo).strName2 = Lesson(wZJNum + siOPJ).strName2

                            kj = wKamokuz
                            kz = wKamokuz
                            jz = wZJNum
                            zj = wOPT

                        End If
                        sTST = ju_dow
                        ' A placement position jug_dow counts 8 hours per day. For example, 11
                        ' gives day Int(10 / 8) + 1 = 2 and hour (10 Mod 8) + 1 = 3. Position 0
                        ' gives day 0 and hour 0.
                        JUGYO(gintJyugyo).JYU.intDnum(kjNum) = Int((jug_dow - 1) / 8) + 1
                        JUGYO(gintJyugyo).JYU.intHnum(kjNum) = ((jug_dow - 1) Mod 8) + 1
                        JUGYO(gintJyugyo).JYU.intKnum(kjNum) = kjNum
                        ' The slot code depends on the record type (0 gives 10 to 13, 1 gives 20
                        ' to 23) and on the block. For jug_hour 99 it is 1 in the last digit for a
                        ' slot that begins its block, 3 for a continuation with ju_dow 1, and 2
                        ' for other continuations; any other jug_hour gives the base code.
                        If ju_hour = 0 Then
                            If jug_hour = 99 Then
                                If JUGYO(gintJyugyo).JYU.intJnum(kjNum) = JUGYO(gintJyugyo).JYU.intKnum(kjNum) Then
                                    JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 11
                                Else
                                    If ju_dow = 1 Then
                                        JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 13 '上
                                    Else
                                        JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 12
                                    End If
                                End If
                            Else
                                JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 10
                            End If
                        Else
                            If jug_hour = 99 Then
                                If JUGYO(gintJyugyo).JYU.intJnum(kjNum) = JUGYO(gintJyugyo).JYU.intKnum(kjNum) Then
                                    JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 21
                                Else
                                    If ju_dow = 1 Then
                                        JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 23
                                    Else
                                        JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 22
                                    End If
                                End If
                            Else
                                JUGYO(gintJyugyo).JYU.intHOPT(kjNum) = 20
                            End If
                        End If

                        DD = JUGYO(gintJyugyo).JYU.intDnum(kjNum)
                        HH = JUGYO(gintJyugyo).JYU.intHnum(kjNum)
                        NO = JUGYO(gintJyugyo).intNum
                        KNO = JUGYO(gintJyugyo).JYU.intKnum(kjNum)
                        wJnum = JUGYO(gintJyugyo).JYU.intJnum(kjNum)
                        wHOPT = JUGYO(gintJyugyo).JYU.intHOPT(kjNum)
                        C = JUGYO(gintJyugyo).CRLT.intC
                        R = JUGYO(gintJyugyo).CRLT.intR
                        L = JUGYO(gintJyugyo).CRLT.intL
                        T = JUGYO(gintJyugyo).CRLT.intT
                        ' The slot code is also written into the unit's own option grid at its day
                        ' and hour.
                        JUGYO(gintJyugyo).iOPT.iNM(DD, HH) = wHOPT

                        ' Element 0 of each grid cell counts the units placed there, and entries
                        ' are stored at 1 to 10. The index is capped at 10, so an eleventh unit in
                        ' the same cell overwrites the tenth.
                        zkNum = InClass(C).DDHH(DD, HH).intNum(0) + 1

                        If zkNum < 11 Then
                            InClass(C).DDHH(DD, HH).intNum(0) = zkNum
                        Else
                            InClass(C).DDHH(DD, HH).intNum(0) = 10
                            zkNum = 10
                        End If

                        InClass(C).DDHH(DD, HH).intNum(zkNum) = NO
                        InClass(C).DDHH(DD, HH).intKnum(zkNum) = KNO
                        InClass2(C).DDHH(DD, HH).intJnum(zkNum) = wJnum
                        InClass2(C).DDHH(DD, HH).intHOPT(zkNum) = wHOPT
                        ' The same placement is registered in the room, lesson and teacher grids,
                        ' so each resource can list what occupies a given day and hour.
                        okNum = InRoom(R).DDHH(DD, HH).intNum(0) + 1
                        If okNum < 11 Then
                            InRoom(R).DDHH(DD, HH).intNum(0) = okNum
                        Else
                            InRoom(R).DDHH(DD, HH).intNum(0) = 0
                            okNum = 10
                        End If
                        InRoom(R).DDHH(DD, HH).intNum(okNum) = NO
                        InRoom(R).DDHH(DD, HH).intKnum(okNum) = KNO
                        InRoom2(R).DDHH(DD, HH).intJnum(okNum) = wJnum
                        InRoom2(R).DDHH(DD, HH).intHOPT(okNum) = wHOPT
                        jkNum = InLesson(L).DDHH(DD, HH).intNum(0) + 1
                        If jkNum < 11 Then
                            InLesson(L).DDHH(DD, HH).intNum(0) = jkNum
                        Else
                            InLesson(L).DDHH(DD, HH).intNum(0) = 0
                            jkNum = 10
                        End If
                        InLesson(L).DDHH(DD, HH).intNum(jkNum) = NO
                        InLesson(L).DDHH(DD, HH).intKnum(jkNum) = KNO
                        InLesson2(L).DDHH(DD, HH).intJnum(jkNum) = wJnum
                        InLesson2(L).DDHH(DD, HH).intHOPT(jkNum) = wHOPT

                        zjNum = InTeach(T).DDHH(DD, HH).intNum(0) + 1
                        If zjNum < 11 Then
                            InTeach(T).DDHH(DD, HH).intNum(0) = zjNum
                        Else
                            InTeach(T).DDHH(DD, HH).intNum(0) = 10
                            zjNum = 10
                        End If
                        InTeach(T).DDHH(DD, HH).intNum(zjNum) = NO
                        InTeach(T).DDHH(DD, HH).intKnum(zjNum) = KNO
                        InTeach2(T).DDHH(DD, HH).intJnum(zjNum) = wJnum
                        InTeach2(T).DDHH(DD, HH).intHOPT(zjNum) = wHOPT

                    Else
                        ' For other types, the hundreds of jug_hour select the selection unit
                        ' (shifted by the selection offset), and the last two digits select its
                        ' block. Block numbers of 0 or above 32 become 1.
                        wKNum = Int(jug_hour / 100) + siOJJ
                        kNum = Int(wJugyoz / 100) + siOJJ
                        wJNum1 = jug_hour Mod 100
                        If wJNum1 > 32 Or wJNum1 = 0 Then
                            wJNum1 = 1
                        End If

                        ' The block number becomes the block's first slot. With siSD = 2 and block
                        ' 5, the first slot is 1 + 4 × 2 = 9.
                        wJNum1 = 1 + (wJNum1 - 1) * siSD(wKNum)
                        ' A repeat of the previous record's jug_hour and ju_dow, past the first
                        ' block, leaves intJnum unchanged.
                        If jug_hour = wJugyoz And ju_dow = sTST And wJNum1 > 1 Then
                        Else
                            If siSD(wKNum) = 1 Then
                                Sentaku(wKNum).JYU.intJnum(wJNum1) = wJNum1
                            Else
                                ' The slot written is wJNum1 + siSD − ju_dow. With siSD = 2 and
                                ' first slot 9, ju_dow 2 writes slot 9 and makes it the block
                                ' start, while ju_dow 1 writes slot 10 and copies intJnum from
                                ' slot 9.
                                If ju_dow Mod siSD(wKNum) = 0 Then
                                    Sentaku(wKNum).JYU.intJnum(wJNum1 + siSD(wKNum) - ju_dow) = wJNum1
                                Else
                                    Sentaku(wKNum).JYU.intJnum(wJNum1 + siSD(wKNum) - ju_dow) = Sentaku(wKNum).JYU.intJnum(wJNum1 + siSD(wKNum) - ju_dow - 1)
                                End If
                            End If
                        End If

                        ' The remembered values are taken from this record, so the class, room,
                        ' lesson and teacher registered below come from the placement record
                        ' itself, not from the unit's member list.
                        kj = wKamokuz
                        kz = wKamokuz
                        jz = wZJNum
                        zj = wOPT
                        wJugyoz = jug_hour
                        sTST = ju_dow

                        ' This uses the same 8-hours-per-day split as the ordinary lessons,
                        ' written to the slot chosen by ju_dow.
                        Sentaku(wKNum).JYU.intDnum(wJNum1 + siSD(wKNum) - ju_dow) = Int((jug_dow - 1) / 8) + 1
                        Sentaku(wKNum).JYU.intHnum(wJNum1 + siSD(wKNum) - ju_dow) = ((jug_dow - 1) Mod 8) + 1

                        Sentaku(wKNum).JYU.intKnum(wJNum1) = wJNum1
                        ' Type 2 gives codes 30 to 33 and other types give 40 to 43. For
                        ' multi-slot blocks, ju_dow equal to the block length gives 31 or 41 at
                        ' the block start, ju_dow 1 gives 33 or 43, and other values give 32 or
                        ' 42; continuation slots also copy intKnum from the slot before.
                        ' Single-slot blocks get 30 or 40.
                        If ju_hour = 2 Then
                            If siSD(wKNum) > 1 Then
                                If siSD(wKNum) = ju_dow Then
                                    Sentaku(wKNum).JYU.intHOPT(wJNum1) = 31
                                Else
                                    If ju_dow = 1 Then
                                        Sentaku(wKNum).JYU.intHOPT(wJNum1 + siSD(wKNum) - ju_dow) = 33
                                        Sentaku(wKNum).JYU.intKnum(wJNum1 + siSD(wKNum) - ju_dow) = Sentaku(wKNum).JYU.intKnum(wJNum1 - 0 + siSD(wKNum) - ju_dow - 1)
                                    Else
                                        Sentaku(wKNum).JYU.intHOPT(wJNum1 + siSD(wKNum) - ju_dow) = 32
                                        Sentaku(wKNum).JYU.intKnum(wJNum1 + siSD(wKNum) - ju_dow) = Sentaku(wKNum).JYU.intKnum(wJNum1 - 0 + siSD(wKNum) - ju_dow - 1)
                                    End If
                                End If
                            Else
                                Sentaku(wKNum).JYU.intHOPT(wJNum1) = 30
                            End If
                        Else
                            If siSD(wKNum) > 1 Then
                                If siSD(wKNum) = ju_dow Then
                                    Sentaku(wKNum).JYU.intHOPT(wJNum1) = 41
                                Else
                                    If ju_dow = 1 Then
                                        Sentaku(wKNum).JYU.intHOPT(wJNum1 + siSD(wKNum) - ju_dow) = 43
                                        Sentaku(wKNum).JYU.intKnum(wJNum1 + siSD(wKNum) - ju_dow) = Sentaku(wKNum).JYU.intKnum(wJNum1 - 0 + siSD(wKNum) - ju_dow - 1)
                                    Else
                                        Sentaku(wKNum).JYU.intHOPT(wJNum1 + siSD(wKNum) - ju_dow) = 42
                                        Sentaku(wKNum).JYU.intKnum(wJNum1 + siSD(wKNum) - ju_dow) = Sentaku(wKNum).JYU.intKnum(wJNum1 - 0 + siSD(wKNum) - ju_dow - 1)
                                    End If
                                End If
                            Else
                                Sentaku(wKNum).JYU.intHOPT(wJNum1) = 40
                            End If
                        End If

                        ' These values are read back from the slot written above, so the grid
                        ' entries match what the unit itself holds.
                        DD = Sentaku(wKNum).JYU.intDnum(wJNum1 + siSD(wKNum) - ju_dow)
                        HH = Sentaku(wKNum).JYU.intHnum(wJNum1 + siSD(wKNum) - ju_dow)
                        NO = Sentaku(wKNum).intNum
                        KNO = Sentaku(wKNum).JYU.intKnum(wJNum1 + siSD(wKNum) - ju_dow)
                        wJnum = Sentaku(wKNum).JYU.intJnum(wJNum1 + siSD(wKNum) - ju_dow)
                        wHOPT = Sentaku(wKNum).JYU.intHOPT(wJNum1 + siSD(wKNum) - ju_dow)

                        Sentaku(wKNum).iOPT.iNM(DD, HH) = wHOPT

                        C = kj + siOPC
                        R = kj + siOPK
                        L = jz + siOPJ
                        T = zj + siONJ

                        ' The four grids get the same registration as ordinary lessons, including
                        ' the cap of 10 entries per cell.
                        zkNum = InClass(C).DDHH(DD, HH).intNum(0) + 1
                        If zkNum < 11 Then
                            InClass(C).DDHH(DD, HH).intNum(0) = zkNum
                        Else
                            InClass(C).DDHH(DD, HH).intNum(0) = 10
                            zkNum = 10
                        End If
                        InClass(C).DDHH(DD, HH).intNum(zkNum) = NO

                        InClass(C).DDHH(DD, HH).intKnum(zkNum) = KNO
                        InClass2(C).DDHH(DD, HH).intJnum(zkNum) = wJnum
                        InClass2(C).DDHH(DD, HH).intHOPT(zkNum) = wHOPT

                        okNum = InRoom(R).DDHH(DD, HH).intNum(0) + 1
                        If okNum < 11 Then
                            InRoom(R).DDHH(DD, HH).intNum(0) = okNum
                        Else
                            InRoom(R).DDHH(DD, HH).intNum(0) = 10
                            okNum = 10
                        End If

                        InRoom(R).DDHH(DD, HH).intNum(okNum) = NO
                        InRoom(R).DDHH(DD, HH).intKnum(okNum) = KNO
                        InRoom2(R).DDHH(DD, HH).intJnum(okNum) = wJnum
                        InRoom2(R).DDHH(DD, HH).intHOPT(okNum) = wHOPT

                        jkNum = InLesson(L).DDHH(DD, HH).intNum(0) + 1
                        If jkNum < 11 Then
                            InLesson(L).DDHH(DD, HH).intNum(0) = jkNum
                        Else
                            InLesson(L).DDHH(DD, HH).intNum(0) = 10
                            jkNum = 10
                        End If
                        InLesson(L).DDHH(DD, HH).intNum(jkNum) = NO
                        InLesson(L).DDHH(DD, HH).intKnum(jkNum) = KNO
                        InLesson2(L).DDHH(DD, HH).intJnum(jkNum) = wJnum
                        InLesson2(L).DDHH(DD, HH).intHOPT(jkNum) = wHOPT

                        zjNum = InTeach(T).DDHH(DD, HH).intNum(0) + 1
                        If zjNum < 11 Then
                            InTeach(T).DDHH(DD, HH).intNum(0) = zjNum
                        Else
                            InTeach(T).DDHH(DD, HH).intNum(0) = 10
                            zjNum = 10
                        End If
                        InTeach(T).DDHH(DD, HH).intNum(zjNum) = NO
                        InTeach(T).DDHH(DD, HH).intKnum(zjNum) = KNO
                        InTeach2(T).DDHH(DD, HH).intJnum(zjNum) = wJnum
                        InTeach2(T).DDHH(DD, HH).intHOPT(zjNum) = wHOPT


                    End If
                Loop
            End If
        End If

        ' Entry 0 of each table is not in the file; it gets the blank grids funGetIdeFile gives it,
        ' which funPutIdeFile writes.
        FixClass(Room) : FixLesson(Lesson) : FixTeach(Teach) : JUGYO(0).Initialize() : Sentaku(0).Initialize()
        FileClose(FileNo)
    End Function

#Region "共通ルーチン"

#End Region

End Module
