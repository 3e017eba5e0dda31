' Reads and writes comma-separated text files of subject, room and teacher data held in
' module-level arrays such as Lesson, Room, Teach and Class_Renamed. The writers take their rows
' through index lists whose entry 0 holds the count and whose entries 1 onward hold array indexes.
' The readers pass each nonempty line to a per-line parser, then grow the matching per-item arrays
' (InRoom/InRoom2, InTeach/InTeach2) to the new count plus one and fill any empty slots.
' RoomValidation merges coloured classes into Room, and subTeachGet links teachers to classes
' after loading.
Option Strict Off
Option Explicit On

Partial Module fileinout
    ' The VB6 colour constant for white, as an OLE colour.
    Private Const vbWhite As Integer = &HFFFFFF
    Sub subKamPut(ByVal sFilename As String)

        Dim sPathName As String
        Dim sCurDir As String
        Dim iBuf As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim iFile As Integer
        Dim msg As String
        Dim NAIGAI As String

        ' An empty path from fstrGetPathName ends the export before any file is opened.
        sPathName = fstrGetPathName(-8, sFilename)
        If sPathName = "" Then Exit Sub

        ' The working directory is saved here and restored after the file is closed.
        sCurDir = CurDir()
        iFile = FreeFile()
        FileOpen(iFile, sPathName, OpenMode.Output)
        ' Declared with upper bound 8, so it has nine slots; slot 8 is never filled here, so each
        ' row ends with an empty ninth field.
        Dim msarray(8) As String
        ' Entry 0 holds the number of selected lessons, and entries 1 to that count hold Lesson
        ' indexes; a count of 0 writes no lesson rows.
        If WKintPrnOptLesson(0).iNum > 0 Then
            For i = 1 To WKintPrnOptLesson(0).iNum
                ii = WKintPrnOptLesson(i).iNum

                Array.Clear(msarray, 0, msarray.Length)
                msarray(0) = Trim(Lesson(ii).strZoku2)
                msarray(1) = Trim(Lesson(ii).strName)
                msarray(2) = Trim(Lesson(ii).strName1)
                msarray(3) = Trim(Lesson(ii).strName2)
                msarray(4) = Trim(Lesson(ii).strZoku1)
                ' A lesson with no room (intRoom 0 or below) gets an empty room-name field instead
                ' of a lookup into Room.
                If Lesson(ii).intRoom > 0 Then
                    msarray(5) = Trim(Room(Lesson(ii).intRoom).strName)
                Else
                    msarray(5) = ""
                End If
                msarray(6) = Trim(Lesson(ii).strZoku3)
                msarray(7) = CStr(Lesson(ii).lngColor)
                msg = Join(msarray, ",")
                PrintLine(iFile, msg)
            Next i
        End If
        ' When the flag is 1, every Sentaku entry from 1 to gintSJyugyo is appended with only its
        ' names and colour; the other fields stay empty.
        If gintPrnOptLesson(0).FLG = 1 Then
            For ii = 1 To gintSJyugyo
                Array.Clear(msarray, 0, msarray.Length)
                msarray(0) = ""
                msarray(1) = Trim(Sentaku(ii).strName)
                msarray(2) = Trim(Sentaku(ii).strName1)
                msarray(3) = Trim(Sentaku(ii).strName2)
                msarray(4) = ""
                msarray(5) = ""
                msarray(6) = ""
                msarray(7) = CStr(Sentaku(ii).lngColor)
                msg = Join(msarray, ",")
                PrintLine(iFile, msg)
            Next ii
        End If
        FileClose(iFile)
        ChDir(sCurDir)
        ' The confirmation box appears only when GBolTextFile is True; the file is written either
        ' way.
        If GBolTextFile = True Then
            MsgBox("科目名などのデータを書き出しました", MsgBoxStyle.OkOnly, "科目名出力")
        End If

        On Error GoTo 0
        Exit Sub

    End Sub

    Sub subRoomGet(ByVal sFilename As String)
        Dim sCurDir As String
        Dim iBuf As Integer
        Dim i As Integer
        Dim msg As String
        Dim iFile As Integer
        Dim strBuf As String
        Dim sPathName As String
        Dim Items As String

        sCurDir = CurDir()

        On Error GoTo ErrorHandler

        Dim sSrcFile As String = sFilename
        sPathName = sSrcFile
        iFile = FreeFile()
        FileOpen(iFile, sPathName, OpenMode.Input)
        Dim strBUFPP As String
        On Error GoTo mHandler2
        Do While Not EOF(iFile)
            strBuf = LineInput(iFile)
            If strBuf <> "" Then
                strBUFPP = strBuf
                subRoomGetPP(strBUFPP)
            End If
        Loop
        FileClose(iFile)
        ChDir(sCurDir)

        ' The per-room arrays are sized to indexes 0 to gintRoom+1 so every room read above, plus
        ' one spare slot, has an entry; slots left empty by the resize are detected through DDHH
        ' Is Nothing and initialized.
        ReDim Preserve InRoom(gintRoom + 1)
        ReDim Preserve InRoom2(gintRoom + 1)
        For i = 0 To UBound(InRoom2)
            If InRoom2(i).DDHH Is Nothing Then
                InRoom2(i) = New tblIN2(True)
            End If
        Next
        For i = 0 To UBound(InRoom)
            If InRoom(i).DDHH Is Nothing Then
                InRoom(i) = New tblIN(True)
            End If
        Next

        GC.Collect()
        On Error GoTo 0
        Exit Sub

mHandler2:
        Err.Clear()
        Call MsgBox("教室データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "教室データファイル読み込みエラー")
        Resume ExitHandler
ErrorHandler:
        Err.Clear()
        Call MsgBox(sSrcFile & "ファイルが開けません。", MsgBoxStyle.Critical, "教室ファイルオープンエラー")
        Resume ExitHandler

ExitHandler:
        FileClose(iFile)
        ChDir(sCurDir)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Parses one room line in the layout written by subRoomPut and appends it to Room as a new
    ''' entry unless a room with the same trimmed name already exists.
    ''' </summary>
    Sub subRoomGetPP(ByRef strAA As String)
        Dim bb As New banChar()
        bb.bReplaceTopComma = ""
        Dim ichop As Integer = 1

        ' Tabs, ASCII double quotes and the curly quotes U+201D and U+201C are each turned into
        ' spaces by Join's default delimiter, then only the ends are trimmed. For example, "A","B"
        ' becomes A , B, and its fields keep their inner spaces.
        bb.aaarray = Split(strAA, vbTab)
        strAA = Trim(Join(bb.aaarray))
        bb.aaarray = Split(strAA, """")
        strAA = Trim(Join(bb.aaarray))

        bb.aaarray = Split(strAA, ChrW(&H201D))
        strAA = Trim(Join(bb.aaarray))
        bb.aaarray = Split(strAA, ChrW(&H201C))
        strAA = Trim(Join(bb.aaarray))
        ' The limit of 9 keeps any extra commas inside field 8, so a line with ten or more fields
        ' leaves the colour unparsed.
        bb.aaarray = Split(strAA, ",", 9)
        bb.UBound = UBound(bb.aaarray)

        Try
            With bb
                ' The lookup name is field 0 when there are at most two fields, otherwise field 1.
                ' If field 1 is empty, it stays empty, so findRoom then matches a room whose
                ' trimmed name is empty.
                If .aaarray(0) <> "" AndAlso .UBound <= 1 Then
                    .bReplaceTopComma = .aaarray(0)
                ElseIf .UBound > 1 AndAlso .aaarray(1) <> "" Then
                    .bReplaceTopComma = .aaarray(1)
                End If
            End With
        Catch ex As Exception
            Exit Sub
        End Try

        With bb
            ' At least two fields are required; a single-field line such as Hall adds nothing.
            If (.UBound >= 0) AndAlso (Not .aaarray Is Nothing) _
             AndAlso (.UBound > 0) Then
                If Array.FindIndex(Room, New Predicate(Of tblClass)(AddressOf bb.findRoom)) = -1 Then
                    gintRoom = gintRoom + 1
                    ReDim Preserve Room(gintRoom)

                    ' A fresh entry gets blank strings, intLEN 1 and intRoom 0 before the fields
                    ' overwrite whichever of them the line supplies.
                    Room(gintRoom) = New tblClass(True)
                    Room(gintRoom).intNum = gintRoom

                    Room(gintRoom).strName1 = ""
                    Room(gintRoom).strName2 = ""
                    Room(gintRoom).strZoku1 = ""
                    Room(gintRoom).strZoku2 = ""
                    Room(gintRoom).strZoku3 = ""
                    Room(gintRoom).strZoku4 = ""
                    Room(gintRoom).intLEN = 1
                    Room(gintRoom).intRoom = 0
                    With bb
                        If .UBound >= 0 Then

                            ' Field 0 sets both strZoku2 and strName; strName is then replaced by
                            ' field 1, which the UBound > 0 check guarantees.
                            Room(gintRoom).strZoku2 = .aaarray(0)
                            Room(gintRoom).strName = .aaarray(0)
                            If .UBound >= 1 Then
                                Room(gintRoom).strName = .aaarray(1)
                                If .UBound >= 2 Then

                                    Room(gintRoom).strName1 = .aaarray(2)
                                    If .UBound >= 3 Then
                                        Room(gintRoom).strName2 = .aaarray(3)
                                        If .UBound >= 4 Then
                                            ' Only field 4 is trimmed and converted to full-width;
                                            ' the other fields are stored as split.
                                            Room(gintRoom).strZoku1 = StrConv(Trim(.aaarray(4)), vbWide)
                                            If .UBound >= 5 Then
                                                ' intLEN and lngColor are assigned only when their
                                                ' field parses as an Integer, so a bad value leaves
                                                ' intLEN at 1 and lngColor at its default.
                                                If Integer.TryParse(.aaarray(5), ichop) Then
                                                    Room(gintRoom).intLEN = .aaarray(5)
                                                End If
                                                If .UBound >= 6 Then
                                                    Room(gintRoom).strZoku4 = .aaarray(6)
                                                    If .UBound >= 7 Then
                                                        Room(gintRoom).strZoku3 = .aaarray(7)
                                                        If .UBound >= 8 Then
                                                            '色------------------------------------------------
                                                            If Integer.TryParse(.aaarray(8), ichop) Then
                                                                Room(gintRoom).lngColor = .aaarray(8)
                                                            End If

                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End With
                    Room(gintRoom).strsCHOOL = gstrGakkoFLG '//学校種別チエック追加
                    Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone

                    ' Empty short names fall back to the full name, with strName2 converted to
                    ' narrow (half-width) characters.
                    If (Trim(Room(gintRoom).strName1) = "") Then
                        Room(gintRoom).strName1 = Trim(Room(gintRoom).strName)
                    End If '二行目

                    If (Trim(Room(gintRoom).strName2) = "") Then
                        Room(gintRoom).strName2 = StrConv(Trim(Room(gintRoom).strName), vbNarrow)
                    End If '略称一行目
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sets Replace to True only when the user agrees to add the missing classes as rooms;
    ''' otherwise Replace is left as passed in.
    ''' </summary>
    Function RoomValidation(ByRef Replace As Boolean) As Boolean
        Dim NotIn_Rooms As New ArrayList(New tblClass() {})
        Dim NotIn_ClasssINRooms As New ArrayList(Room)
        Array.ForEach(Class_Renamed, New Action(Of tblClass)(
            Sub(t As tblClass)
                ' Classes with no name or with a white colour are skipped. A named class matching
                ' a room copies its lngColor and strZoku3 onto that room item, and any other class
                ' is collected as missing.
                If t.strName = "" OrElse t.lngColor = vbWhite Then
                    Exit Sub
                End If
                For Each item In Room
                    If t.strName = item.strName Then
                        If t.strZoku3 <> item.strZoku3 OrElse t.lngColor <> item.lngColor Then
                            item.lngColor = t.lngColor
                            item.strZoku3 = t.strZoku3
                        End If
                        Exit Sub
                    End If
                Next
                NotIn_Rooms.Add(t)
            End Sub))
        Dim sWkjcnt = ""
        If Not NotIn_Rooms Is Nothing AndAlso NotIn_Rooms.Count > 0 Then
            ' The prompt lists at most four names joined by 、; for six missing classes, it shows
            ' the first four followed by ...ほか. Remove drops the trailing separator.
            If NotIn_Rooms.Count > 4 Then
                Array.ForEach(CType(NotIn_Rooms.GetRange(0, 4).ToArray(GetType(tblClass)), tblClass()), New Action(Of tblClass)(Sub(t As tblClass) sWkjcnt &= t.strName & "、"))
                sWkjcnt = sWkjcnt.Remove(sWkjcnt.Length - 1)
                sWkjcnt &= "...ほか"
            Else
                Array.ForEach(CType(NotIn_Rooms.ToArray(GetType(tblClass)), tblClass()), New Action(Of tblClass)(Sub(t As tblClass) sWkjcnt &= t.strName & "、"))
                sWkjcnt = sWkjcnt.Remove(sWkjcnt.Length - 1)
            End If
            If MsgBox("教室に登録されていない以下のクラスを検出しました。教室に追加しますか？" & vbCrLf & "対象：" & sWkjcnt, MsgBoxStyle.YesNo, "追加の確認") = vbYes Then
                Replace = True
                ' The missing classes are inserted right after index gintRoom, and then a blank
                ' entry is appended. With Room holding indexes 0 to 10 and three missing classes,
                ' they take indexes 11 to 13, gintRoom becomes 13 and the blank sits at 14.
                NotIn_ClasssINRooms.InsertRange(gintRoom + 1, NotIn_Rooms)
                gintRoom += NotIn_Rooms.Count
                NotIn_ClasssINRooms.Add(New tblClass(True))
            End If
        End If
        ' Room is rebuilt from the list even when nothing was added.
        Room = CType(NotIn_ClasssINRooms.ToArray(GetType(tblClass)), tblClass())
        ' As in subRoomGet, InRoom and InRoom2 are grown to gintRoom+1 so any newly added rooms
        ' get initialized entries.
        ReDim Preserve InRoom(gintRoom + 1)
        ReDim Preserve InRoom2(gintRoom + 1)
        For i As Integer = 0 To UBound(InRoom2)
            If InRoom2(i).DDHH Is Nothing Then
                InRoom2(i) = New tblIN2(True)
            End If
            If InRoom(i).DDHH Is Nothing Then
                InRoom(i) = New tblIN(True)
            End If
        Next
        GC.Collect()
    End Function
    Sub subRoomPut(ByVal sFilename As String)

        Dim sPathName As String
        Dim sCurDir As String
        Dim iBuf As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim iFile As Integer
        Dim msg As String
        Dim NAIGAI As String

        sPathName = fstrGetPathName(-8, sFilename)
        If sPathName = "" Then Exit Sub

        sCurDir = CurDir()

        On Error GoTo ErrorHandler
        iFile = FreeFile()
        FileOpen(iFile, sPathName, OpenMode.Output)
        On Error GoTo mHandler2
        ' The nine fields follow the order subRoomGetPP reads: strZoku2, strName, strName1,
        ' strName2, strZoku1, intLEN, strZoku4, strZoku3, lngColor.
        Dim msarray(8) As String
        ' Entry 0 of WKintPrnOptRoom is the count of selected rooms, and entries 1 onward hold
        ' Room indexes.
        If WKintPrnOptRoom(0).iNum > 0 Then
            For i = 1 To WKintPrnOptRoom(0).iNum
                ii = WKintPrnOptRoom(i).iNum

                Array.Clear(msarray, 0, msarray.Length)
                msarray(0) = Trim(Room(ii).strZoku2)
                msarray(1) = Trim(Room(ii).strName)
                msarray(2) = Trim(Room(ii).strName1)
                msarray(3) = Trim(Room(ii).strName2)
                msarray(4) = Trim(Room(ii).strZoku1)
                msarray(5) = Trim(CStr(Room(ii).intLEN))
                msarray(6) = Trim(Room(ii).strZoku4)
                msarray(7) = Trim(Room(ii).strZoku3)
                msarray(8) = CStr(Room(ii).lngColor)

                msg = Join(msarray, ",")
                PrintLine(iFile, msg)
            Next i
        End If
        FileClose(iFile)
        ChDir(sCurDir)
        If GBolTextFile = True Then
            MsgBox("教室名などのデータを書き出しました", MsgBoxStyle.OkOnly, "教室名出力")
        End If
        On Error GoTo 0
        Exit Sub

mHandler2:
        Err.Clear()
        Call MsgBox("教室データファイルが書き込めません。", MsgBoxStyle.Critical, "教室データファイル書き込みエラー")
        Resume ExitHandler
ErrorHandler:
        Err.Clear()
        Call MsgBox(sPathName & "ファイルが開けません。", MsgBoxStyle.Critical, "教室ファイルオープンエラー")
        Resume ExitHandler
ExitHandler:
        FileClose(iFile)
        ChDir(sCurDir)
        On Error GoTo 0
        Exit Sub

    End Sub
    Sub subTeachGet(ByVal sFilename As String)

        Dim sCurDir As String
        Dim iBuf As Integer
        Dim i As Integer
        Dim msg As String
        Dim j As Integer
        Dim k As Integer
        Dim strBuf As String
        Dim strBUFPP As String
        Dim sPathName As String
        Dim Items() As String

        sCurDir = CurDir()
        On Error GoTo ErrorHandler

        Dim sSrcFile As String = sFilename
        sPathName = sSrcFile
        Dim iFile As Integer
        iFile = FreeFile()
        FileOpen(iFile, sPathName, OpenMode.Input)
        On Error GoTo mHandler2
        Do While Not EOF(iFile)
            strBuf = LineInput(iFile)
            If strBuf <> "" Then
                strBUFPP = strBuf
                subTeachGetPP(strBUFPP)
            End If
        Loop
        FileClose(iFile)
        ChDir(sCurDir)

        ' Grows InTeach and InTeach2 to gintTeach+1 and initializes empty slots, the same way
        ' subRoomGet handles rooms.
        ReDim Preserve InTeach(gintTeach + 1)
        ReDim Preserve InTeach2(gintTeach + 1)
        For j = 0 To UBound(InTeach2)
            If InTeach2(j).DDHH Is Nothing Then
                InTeach2(j) = New tblIN2(True)
            End If
        Next
        For j = 0 To UBound(InTeach)
            If InTeach(j).DDHH Is Nothing Then
                InTeach(j) = New tblIN(True)
            End If
        Next
        GC.Collect()

        If gintClass > 0 Then
            For i = 1 To gintTeach
                For j = 1 To gintClass
                    ' Comparison is on trimmed, half-width text, so a teacher whose strZoku3 is
                    ' full-width １Ａ matches class 1A. The first matching class gets the link, and
                    ' a later teacher matching the same class overwrites that class's strZoku3.
                    If (StrConv(Trim(Teach(i).strZoku3), vbNarrow)) = (StrConv(Trim(Class_Renamed(j).strName), vbNarrow)) Then
                        Teach(i).intRoom = j
                        Class_Renamed(j).strZoku3 = Trim(Teach(i).strName)
                        Exit For
                    End If
                Next j
            Next i
        End If

        On Error GoTo 0
        Exit Sub
mHandler2:
        Err.Clear()
        Call MsgBox("先生データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "データファイル読み込みエラー")
        Resume ExitHandler
ErrorHandler:
        Err.Clear()
        Call MsgBox(sSrcFile & "ファイルが開けません。", MsgBoxStyle.Critical, "ファイルオープンエラー")
        Resume ExitHandler

ExitHandler:
        FileClose(iFile)
        ChDir(sCurDir)

    End Sub

    ''' <summary>
    ''' One line of a room file being split by subRoomGetPP: aaarray holds its fields, UBound the
    ''' last field index, and bReplaceTopComma the name the room is registered under.
    ''' </summary>
    Class banChar
        Public aaarray() As String
        Public UBound As Integer
        Public bReplaceTopComma As String

        ''' <summary>True for a room already registered under this line's name.</summary>
        Public Function findRoom(ByVal t As tblClass) As Boolean
            ' Both sides are trimmed, so a stored name of " Lab " matches a line name of "Lab".
            Return Trim(t.strName) = Trim(bReplaceTopComma)
        End Function
    End Class

End Module
