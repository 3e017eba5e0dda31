' Reads and writes comma-separated text lines for classes and subjects into the global record
' arrays. subClassGetPP parses one class line into a new Class_Renamed entry, and when iR is 1 it
' adds a matching Room entry as well. subClassPut writes selected classes in the same seven-field
' order, so its output reloads with the same mapping. subKamGet feeds each line of a subject file
' to subKamGetPP, which adds Lesson entries and looks up a room name among the Room entries. Rooms
' must therefore be loaded before subjects, and afterwards InLesson and InLesson2 are resized to
' the lesson count.
Partial Module fileinout
#Region "クラスファイル"
    ''' <summary>
    ''' Adds one class record from a line. gintClass is never reset here, so new records follow any
    ''' already loaded. A line that is empty after cleaning adds nothing.
    ''' </summary>
    Public Sub subClassGetPP(ByRef strAA As String, ByVal iR As Integer)
        Dim s As Object
        ' Join with no delimiter joins with spaces, so each tab or quote becomes a space before
        ' trimming. Example: "A1","1-1" becomes A1 , 1-1, giving s(0) = "A1 " and s(1) = " 1-1".
        ' Only the fifth field and the fallbacks below get trimmed.
        s = Split(strAA, vbTab) : strAA = Trim(Join(s))
        s = Split(strAA, """") : strAA = Trim(Join(s))
        s = Split(strAA, ChrW(&H201D)) : strAA = Trim(Join(s))
        s = Split(strAA, ChrW(&H201C)) : strAA = Trim(Join(s))
        ' With the limit of 8, any text after a seventh comma stays in s(7), which is never read
        ' for classes.
        s = Split(strAA, ",", 8)
        Dim h As Integer
        h = UBound(s)
        If h >= 0 And strAA <> "" Then
            'クラス点数
            gintClass = gintClass + 1
            ReDim Preserve Class_Renamed(gintClass)
            Class_Renamed(gintClass) = New tblClass(1)
            Class_Renamed(gintClass).intNum = gintClass
            Class_Renamed(gintClass).strName1 = ""
            Class_Renamed(gintClass).strName2 = ""
            Class_Renamed(gintClass).optMASK = 0
            Class_Renamed(gintClass).strZoku1 = ""
            Class_Renamed(gintClass).strZoku2 = ""
            Class_Renamed(gintClass).strZoku3 = ""
            Class_Renamed(gintClass).strZoku4 = ""
            If iR = 1 Then
                '教室点数
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                Room(gintRoom) = New tblClass(1)
                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName1 = ""
                Room(gintRoom).strName2 = ""
                Room(gintRoom).strZoku1 = ""
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""
                Room(gintRoom).strZoku4 = ""
            End If
            ' A single field is the name only. With more fields, field 0 goes to strZoku2 and is
            ' also the name until field 1 replaces it. The later fields fill strName1, strName2,
            ' strZoku1, strZoku3 and lngColor, in that order.
            If h = 0 Then
                Class_Renamed(gintClass).strName = s(0)
                If iR = 1 Then Room(gintRoom).strName = s(0)
            ElseIf h > 0 Then
                Class_Renamed(gintClass).strZoku2 = s(0)
                Class_Renamed(gintClass).strName = s(0)
                If iR = 1 Then
                    Room(gintRoom).strZoku2 = s(0)
                    Room(gintRoom).strName = s(0)
                End If
                If h >= 1 Then
                    Class_Renamed(gintClass).strName = s(1)
                    If iR = 1 Then Room(gintRoom).strName = s(1)
                    If h >= 2 Then
                        Class_Renamed(gintClass).strName1 = s(2)
                        If iR = 1 Then Room(gintRoom).strName1 = s(2)
                        If h >= 3 Then
                            Class_Renamed(gintClass).strName2 = s(3)
                            If iR = 1 Then Room(gintRoom).strName2 = s(3)
                            If h >= 4 Then
                                '数字の半角=>全角
                                Class_Renamed(gintClass).strZoku1 = StrConv(Trim(s(4)), vbWide)
                                If iR = 1 Then Room(gintRoom).strZoku1 = StrConv(Trim(s(4)), vbWide)
                                If h >= 5 Then
                                    Class_Renamed(gintClass).strZoku3 = s(5)
                                    If iR = 1 Then Room(gintRoom).strZoku3 = s(5)
                                    If h >= 6 Then
                                        ' CInt throws on text that is not a number. Nothing
                                        ' handles the error here, so it passes to the caller after
                                        ' the record has already been added.
                                        Class_Renamed(gintClass).lngColor = CInt(s(6))
                                        If iR = 1 Then Room(gintRoom).lngColor = CInt(s(6))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Class_Renamed(gintClass).intLEN = 1
            Class_Renamed(gintClass).intRoom = 0
            Class_Renamed(gintClass).strsCHOOL = gstrGakkoFLG
            ' Clone gives each record its own copy of the default grid, so changing one record's
            ' iNM leaves gintKihon and the other records unchanged.
            Class_Renamed(gintClass).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
            ' A blank strName1 falls back to the trimmed name, and a blank strName2 falls back to
            ' the name in narrow characters.
            If Trim(Class_Renamed(gintClass).strName1) = "" Then Class_Renamed(gintClass).strName1 = Trim(Class_Renamed(gintClass).strName)
            If Trim(Class_Renamed(gintClass).strName2) = "" Then Class_Renamed(gintClass).strName2 = StrConv(Trim(Class_Renamed(gintClass).strName), vbNarrow)
            If iR = 1 Then
                Room(gintRoom).intLEN = 1
                Room(gintRoom).intRoom = 0
                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                Room(gintRoom).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
                If Trim(Room(gintRoom).strName1) = "" Then Room(gintRoom).strName1 = Trim(Room(gintRoom).strName)
                If Trim(Room(gintRoom).strName2) = "" Then Room(gintRoom).strName2 = StrConv(Trim(Room(gintRoom).strName), vbNarrow)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the classes listed in WKintPrnOptClass. Element 0 holds the count, and elements 1 to
    ''' that count hold class indices.
    ''' </summary>
    Public Sub subClassPut(ByVal sFilename As String)
        Dim sFile As String
        ' An empty result from the path lookup means nothing is written. Every exit after this
        ' point restores the directory saved next.
        sFile = fstrGetPathName(-8, sFilename)
        If sFile = "" Then Exit Sub
        Dim i As Integer
        Dim cur As String
        cur = CurDir()
        ' Open failures and write failures get different messages, but both go to the shared
        ' cleanup, which closes the file and restores the directory.
        On Error GoTo ERR_MAIN_PRINTCLASS01
        Dim f As Integer, iClass As Integer
        f = FreeFile()
        FileOpen(f, sFile, OpenMode.Output)
        On Error GoTo ERR_MAIN_PRINTCLASS02
        If WKintPrnOptClass(0).iNum > 0 Then
            Dim wstrLine As String
            Dim s(6) As String
            For i = 1 To WKintPrnOptClass(0).iNum
                iClass = WKintPrnOptClass(i).iNum
                Array.Clear(s, 0, s.Length)
                s(0) = Trim(Class_Renamed(iClass).strZoku2) : s(1) = Trim(Class_Renamed(iClass).strName) : s(2) = Trim(Class_Renamed(iClass).strName1) : s(3) = Trim(Class_Renamed(iClass).strName2)
                s(4) = Trim(Class_Renamed(iClass).strZoku1)
                s(5) = Trim(Class_Renamed(iClass).strZoku3)
                s(6) = Class_Renamed(iClass).lngColor
                wstrLine = Join(s, ",")
                PrintLine(f, wstrLine)
            Next i
        End If
        FileClose(f)
        ChDir(cur)
        If GBolTextFile = True Then MsgBox("クラス名などのデータを書き出しました", MsgBoxStyle.OkOnly, "クラス名出力")
        On Error GoTo 0
        Exit Sub
ERR_MAIN_PRINTCLASS02:
        Err.Clear()
        MsgBox("クラスデータファイルが書き込めません。", MsgBoxStyle.Critical, "クラスデータファイル書き込みエラー")
        Resume ERR_MAIN_PRINTCLASS03
ERR_MAIN_PRINTCLASS01:
        Err.Clear()
        MsgBox(sFile & "ファイルが開けません。", MsgBoxStyle.Critical, "クラスファイルオープンエラー")
        Resume ERR_MAIN_PRINTCLASS03
ERR_MAIN_PRINTCLASS03:
        FileClose(f)
        ChDir(cur)
        On Error GoTo 0
    End Sub
#End Region
#Region "科目ファイル"
    ''' <summary>
    ''' Uses the given path as it is, with no lookup. Empty lines are skipped, and every other line
    ''' adds one Lesson entry after any already loaded.
    ''' </summary>
    Public Sub subKamGet(ByVal sFilename As String)
        Dim i As Integer, f As Integer
        Dim cur As String
        cur = CurDir()
        ' Errors raised in subKamGetPP, such as a bad colour number, also come here. They show the
        ' corrupted-file message and then continue to the resizing below.
        On Error GoTo ERR_MAIN_READLESSON01
        Dim sFile As String
        sFile = sFilename
        f = FreeFile()
        FileOpen(f, sFile, OpenMode.Input)
        On Error GoTo ERR_MAIN_READLESSON02
        Dim wStrLine As String
        Do Until EOF(f)
            wStrLine = LineInput(f)
            If wStrLine <> "" Then subKamGetPP(wStrLine)
        Loop
' This is reached both at end of file and after a read error, so the resizing runs even for a
' partly read file. An open failure skips it.
ERR_MAIN_READLESSON04:
        FileClose(f)
        ChDir(cur)
        ' Both arrays end up with indices 0 to gintLesson+1; for example, 5 lessons give 7
        ' elements. Any element whose DDHH is Nothing, including the new ones, gets a fresh
        ' instance.
        ReDim Preserve InLesson(gintLesson + 1)
        ReDim Preserve InLesson2(gintLesson + 1)
        For i = 0 To UBound(InLesson2)
            If InLesson2(i).DDHH Is Nothing Then InLesson2(i) = New tblIN2(1)
        Next i
        For i = 0 To UBound(InLesson)
            If InLesson(i).DDHH Is Nothing Then InLesson(i) = New tblIN(1)
        Next i
        Exit Sub
ERR_MAIN_READLESSON02:
        Err.Clear()
        MsgBox("科目データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "科目データファイル読み込みエラー")
        Resume ERR_MAIN_READLESSON04
ERR_MAIN_READLESSON01:
        Err.Clear()
        MsgBox(sFile & "ファイルが開けません。", MsgBoxStyle.Critical, "科目ファイルオープンエラー")
        Resume ERR_MAIN_READLESSON03
ERR_MAIN_READLESSON03:
        FileClose(f)
        ChDir(cur)
    End Sub
    ''' <summary>
    ''' Uses the same cleaning as subClassGetPP, but a lesson line has eight fields: field 5 is a
    ''' room name, field 6 is strZoku3 and field 7 is the colour. There is no empty-line check here
    ''' because subKamGet skips empty lines before calling.
    ''' </summary>
    Public Sub subKamGetPP(ByRef strAA As String)
        Dim s As Object
        Dim j As Integer
        s = Split(strAA, vbTab) : strAA = Trim(Join(s))
        s = Split(strAA, """") : strAA = Trim(Join(s))
        s = Split(strAA, ChrW(&H201D)) : strAA = Trim(Join(s))
        s = Split(strAA, ChrW(&H201C)) : strAA = Trim(Join(s))
        ' Text after a seventh comma stays in s(7), so extra trailing fields make the colour
        ' conversion fail.
        s = Split(strAA, ",", 8)
        j = UBound(s)
        If j >= 0 Then
            Dim k As Integer
            gintLesson = gintLesson + 1
            ReDim Preserve Lesson(gintLesson)
            Lesson(gintLesson) = New tblLesson(1)
            Lesson(gintLesson).intNum = gintLesson
            Lesson(gintLesson).strName1 = ""
            Lesson(gintLesson).strName2 = ""
            Lesson(gintLesson).strZoku1 = ""
            Lesson(gintLesson).strZoku2 = ""
            Lesson(gintLesson).strZoku3 = ""
            Lesson(gintLesson).optMASK = 0
            ' intRoom is cleared before parsing, so a match found by the room search below is the
            ' value that stays.
            Lesson(gintLesson).intRoom = 0
            If j >= 0 Then
                Lesson(gintLesson).strZoku2 = s(0)
                Lesson(gintLesson).strName = s(0)
                If j >= 1 Then
                    Lesson(gintLesson).strName = s(1)
                    If j >= 2 Then
                        Lesson(gintLesson).strName1 = s(2)
                        If j >= 3 Then
                            Lesson(gintLesson).strName2 = s(3)
                            If j >= 4 Then
                                '数字の半角=>全角
                                Lesson(gintLesson).strZoku1 = StrConv(Trim(s(4)), vbWide)
                                If j >= 5 Then
                                    ' Rooms must be loaded first. The trimmed field is compared
                                    ' with trimmed room names and the search runs from last to
                                    ' first, so the highest-numbered match wins. With no match,
                                    ' intRoom stays 0.
                                    If Trim(s(5)) <> "" And gintRoom > 0 Then
                                        For k = gintRoom To 1 Step -1
                                            If Trim(s(5)) = Trim(Room(k).strName) Then
                                                Lesson(gintLesson).intRoom = k
                                                Exit For
                                            End If
                                        Next k
                                    End If
                                    If j >= 6 Then Lesson(gintLesson).strZoku3 = s(6)
                                    ' A colour that is not a number raises an error, which
                                    ' subKamGet's read handler catches.
                                    If j >= 7 Then Lesson(gintLesson).lngColor = CInt(s(7))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Lesson(gintLesson).intLEN = 1
            Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
            Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
            If Trim(Lesson(gintLesson).strName1) = "" Then Lesson(gintLesson).strName1 = Trim(Lesson(gintLesson).strName)
            If Trim(Lesson(gintLesson).strName2) = "" Then Lesson(gintLesson).strName2 = StrConv(Trim(Lesson(gintLesson).strName), vbNarrow)
        End If
    End Sub
#End Region
End Module
