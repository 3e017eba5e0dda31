Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module prin

    ''' <summary>
    ''' Returns the text of elective group SS for period JNKoma. SFlg picks what is listed: 1
    ''' teachers, 2 lessons, 3 classes, 4 rooms, and only with 2 can the group name come first. When
    ''' gintCSVSenMeiflg is nonzero, iCRLTFlg and iCRLT keep only the entries of one teacher,
    ''' lesson, class or room.
    ''' </summary>
    Public Function fstrSenCSV(ByVal SS As Integer,
                             ByVal SFlg As Integer,
                             ByVal JNKoma As Integer,
                             ByVal iCRLTFlg As Integer,
                             ByVal iCRLT As Integer) As String
        Dim j As Integer
        Dim k As Integer
        ' s holds the id of the last name added, compared with the field SFlg selects; SFlg is
        ' fixed for a call, so only one kind of id (teacher, lesson, class or room) is ever stored
        ' in s.
        Dim s As Integer = 0
        ' strSyutu gathers only the entry names; it is kept apart from st so that the "、" test and
        ' the first-class test below see only names, never the group name or the opening bracket.
        Dim strSyutu As String = ""
        ' strHead holds the text for one class or room in merged mode, so the repeat check can
        ' blank it before it is appended.
        Dim strHead As String = ""
        ' strSepa starts empty and is filled at most once per call by fstrSepa; the strSepa = ""
        ' test below stops it from being recomputed for later classes or rooms.
        Dim strSepa As String = ""
        Dim st As String
        ' st is the result: the group name (only when SFlg is 2 and gintCSVSenflg is 0), then an
        ' optional " (", the joined names and an optional " )".
        st = ""

        '選択名の記載（Sflg＝2の時のみ）
        If SFlg = 2 And gintCSVSenflg = 0 Then
            ' The group name follows gintCSVRYAKU while the entry names below follow gintprnRYAKU,
            ' so the two can use different name variants; a gintCSVRYAKU other than 0 to 2 leaves
            ' st empty here.
            Select Case gintCSVRYAKU
                Case 0
                    ' Trim removes spaces around the stored name, so the " (" added below follows
                    ' it with exactly one space.
                    st = Trim(Sentaku(SS).strName)
                Case 1
                    st = Trim(Sentaku(SS).strName1)
                Case 2
                    st = Trim(Sentaku(SS).strName2)
            End Select
        End If

        'Sflg=2　内外  0:Senku_Name 内   1::外
        If SFlg = 2 And gintCSVSenUchiflg = 1 And gintCSVSenflg = 0 Then
        Else
            ' This Else runs unless SFlg is 2, gintCSVSenflg is 0 and gintCSVSenUchiflg is 1; in
            ' that one case the loop is skipped and the function returns only the trimmed group
            ' name.
            If SFlg = 2 And gintCSVSenUchiflg = 0 And gintCSVSenflg = 0 Then
                ' With gintCSVSenUchiflg 0 the names are placed in brackets after the group name.
                ' Example: group name "A" with lessons "X" and "Y" marked for this period gives "A
                ' (X、Y )".
                st = st & " ("
            End If

            ' Entries are numbered from 1. With intCRLTMAX 0, or no entry in this period, only the
            ' name and brackets, if any, are returned.
            For j = 1 To Sentaku(SS).intCRLTMAX
                If gintCSVSenMeiflg <> 0 Then
                    ' These filter codes differ from SFlg: here 4 is teacher, 3 lesson, 1 class
                    ' and 2 room, while SFlg uses 1 teacher, 2 lesson, 3 class and 4 room. Any
                    ' other iCRLTFlg lets every entry through.
                    Select Case iCRLTFlg
                        Case 4
                            If iCRLT <> Sentaku(SS).CRLT(j).intT Then
                                ' The jump also skips the period check, so a filtered-out entry
                                ' never changes s, strSepa or the output. Example: marked teachers
                                ' 5, 6 and 5 in that order, with teacher 6 filtered out, list 5
                                ' only once, because s still holds 5 when the third entry is
                                ' reached.
                                GoTo block_continue
                            End If
                        Case 3
                            If iCRLT <> Sentaku(SS).CRLT(j).intL Then
                                GoTo block_continue
                            End If
                        Case 1
                            If iCRLT <> Sentaku(SS).CRLT(j).intC Then
                                GoTo block_continue
                            End If
                        Case 2
                            If iCRLT <> Sentaku(SS).CRLT(j).intR Then
                                GoTo block_continue
                            End If
                    End Select
                End If

                ' JNKoma is a 1-based position in the entry's period marks, and only "○" counts. A
                ' JNKoma past the end gives an empty string and skips the entry; a value below 1
                ' makes Mid raise an error.
                If Mid(New String(Sentaku(SS).CRLT(j).jFlg), JNKoma, 1) = "○" Then
                    ' Only one branch runs for each entry. An SFlg outside 1 to 4 matches none of
                    ' them, so strSyutu stays empty and only the heading parts are returned.
                    Select Case SFlg
                        Case 1
                            ' Only a repeat of the last added id is dropped, so the same teacher
                            ' after a different one is listed again. s starts at 0, so a leading
                            ' entry with id 0 is not listed.
                            If s <> Sentaku(SS).CRLT(j).intT Then
                                ' s is updated before the name is looked up, so repeats are judged
                                ' by id and not by the printed text: two different ids with the
                                ' same name are both listed.
                                s = Sentaku(SS).CRLT(j).intT
                                ' The "、" is added only once strSyutu holds text, so the first
                                ' listed name has no separator in front of it.
                                If strSyutu <> "" Then
                                    strSyutu = strSyutu & "、"
                                End If
                                ' gintprnRYAKU picks which stored name of the teacher is used: 0
                                ' strName, 1 strName1, 2 strName2.
                                Select Case gintprnRYAKU
                                    Case 0
                                        ' Below 6, the name is passed through fstrMoji with
                                        ' gintLetters; at 6 or more the whole name is used, only
                                        ' trimmed. Example: gintLetters 4 calls fstrMoji(name, 4,
                                        ' 1), while gintLetters 8 appends Trim(name) at whatever
                                        ' length it has.
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Teach(Sentaku(SS).CRLT(j).intT).strName, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Teach(Sentaku(SS).CRLT(j).intT).strName)
                                        End If
                                    Case 1
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Teach(Sentaku(SS).CRLT(j).intT).strName1, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Teach(Sentaku(SS).CRLT(j).intT).strName1)
                                        End If
                                    Case 2
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Teach(Sentaku(SS).CRLT(j).intT).strName2, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Teach(Sentaku(SS).CRLT(j).intT).strName2)
                                        End If
                                End Select
                            End If
                        Case 2
                            ' Lessons follow the same rules as teachers: a run of entries with the
                            ' same lesson id yields one name, and the gintLetters threshold of 6
                            ' decides between fstrMoji and a plain Trim.
                            If s <> Sentaku(SS).CRLT(j).intL Then
                                s = Sentaku(SS).CRLT(j).intL
                                If strSyutu <> "" Then
                                    strSyutu = strSyutu & "、"
                                End If
                                Select Case gintprnRYAKU
                                    Case 0
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Lesson(Sentaku(SS).CRLT(j).intL).strName, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Lesson(Sentaku(SS).CRLT(j).intL).strName)
                                        End If
                                    Case 1
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Lesson(Sentaku(SS).CRLT(j).intL).strName1, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Lesson(Sentaku(SS).CRLT(j).intL).strName1)
                                        End If
                                    Case 2
                                        If gintLetters < 6 Then
                                            strSyutu = strSyutu & fstrMoji(Lesson(Sentaku(SS).CRLT(j).intL).strName2, gintLetters, 1)
                                        Else
                                            strSyutu = strSyutu & Trim(Lesson(Sentaku(SS).CRLT(j).intL).strName2)
                                        End If
                                End Select
                            End If
                        Case 3
                            ' The s test runs before gintSenClsflg is read, so in both modes an
                            ' entry whose class equals the one just handled adds nothing.
                            If s <> Sentaku(SS).CRLT(j).intC Then
                                ' With gintSenClsflg 0 each class is listed separately with "、";
                                ' otherwise the classes are merged into one heading.
                                If gintSenClsflg = 0 Then
                                    s = Sentaku(SS).CRLT(j).intC
                                    If strSyutu <> "" Then
                                        strSyutu = strSyutu & "、"
                                    End If
                                    ' In separate mode classes are handled like teachers and
                                    ' lessons, with the same "、" joining and the same gintLetters
                                    ' threshold.
                                    Select Case gintprnRYAKU
                                        Case 0
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName)
                                            End If
                                        Case 1
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName1, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName1)
                                            End If
                                        Case 2
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName2, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName2)
                                            End If
                                    End Select
                                Else
                                    ' The separator is taken once, from the first two different
                                    ' classes met (the previous one in s and the current one), and
                                    ' is reused for every later class. s being 0 means no class
                                    ' has been added yet.
                                    If strSepa = "" And s <> 0 Then
                                        ' s still holds the previous class id at this point, so
                                        ' fstrSepa receives the last class handled and the current
                                        ' one, using the name variant chosen by gintprnRYAKU.
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strSepa = fstrSepa(Class_Renamed(s).strName, Class_Renamed(Sentaku(SS).CRLT(j).intC).strName)
                                            Case 1
                                                strSepa = fstrSepa(Class_Renamed(s).strName1, Class_Renamed(Sentaku(SS).CRLT(j).intC).strName1)
                                            Case 2
                                                strSepa = fstrSepa(Class_Renamed(s).strName2, Class_Renamed(Sentaku(SS).CRLT(j).intC).strName2)
                                        End Select
                                    End If
                                    ' The first class of the merged heading always goes through
                                    ' fstrMoji, even when gintLetters is 6 or more, unlike the
                                    ' separate-name branch.
                                    If strSyutu = "" Then
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strHead = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName, gintLetters, 1)
                                            Case 1
                                                strHead = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName1, gintLetters, 1)
                                            Case 2
                                                strHead = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName2, gintLetters, 1)
                                        End Select
                                    Else
                                        ' Later classes get no "、"; the text appended after the
                                        ' first class comes from fstrHead with strSepa.
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strHead = fstrHead(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName, strSepa)
                                            Case 1
                                                strHead = fstrHead(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName1, strSepa)
                                            Case 2
                                                strHead = fstrHead(Class_Renamed(Sentaku(SS).CRLT(j).intC).strName2, strSepa)
                                        End Select

                                        ' Blanks the heading when an earlier entry of the group
                                        ' has the same class and also matches iCRLT under
                                        ' iCRLTFlg, so that class is not named twice in the merged
                                        ' heading. Only earlier entries marked for this period
                                        ' count here, and this check runs even when
                                        ' gintCSVSenMeiflg is 0.
                                        For k = 1 To j - 1
                                            ' AndAlso reads entry k's period mark only when the
                                            ' class ids match, and entries not marked for this
                                            ' period never blank the heading.
                                            If Sentaku(SS).CRLT(j).intC = Sentaku(SS).CRLT(k).intC AndAlso Mid(New String(Sentaku(SS).CRLT(k).jFlg), JNKoma, 1) = "○" Then
                                                ' The codes follow the filter above (4 teacher, 3
                                                ' lesson, 1 class, 2 room). Example: with iCRLTFlg 4
                                                ' and iCRLT 7, an earlier entry marked for this
                                                ' period that has the same class and teacher 7 sets
                                                ' strHead to "". Any other iCRLTFlg leaves strHead
                                                ' unchanged.
                                                Select Case iCRLTFlg
                                                    Case 4
                                                        If iCRLT = Sentaku(SS).CRLT(k).intT Then
                                                            strHead = ""
                                                        End If
                                                    Case 3
                                                        If iCRLT = Sentaku(SS).CRLT(k).intL Then
                                                            strHead = ""
                                                        End If
                                                    Case 1
                                                        If iCRLT = Sentaku(SS).CRLT(k).intC Then
                                                            strHead = ""
                                                        End If
                                                    Case 2
                                                        If iCRLT = Sentaku(SS).CRLT(k).intR Then
                                                            strHead = ""
                                                        End If
                                                End Select
                                            End If
                                        Next
                                    End If
                                    ' s is set even when strHead was blanked, so a following entry
                                    ' of the same class fails the s check and adds nothing.
                                    s = Sentaku(SS).CRLT(j).intC
                                    ' Trim drops spaces around strHead before it is appended; a
                                    ' blanked strHead leaves strSyutu as it was.
                                    strSyutu = strSyutu & Trim(strHead)
                                End If
                            End If
                        Case 4
                            ' Rooms use the same s test as classes, so a room repeated by the next
                            ' marked entry is skipped in either mode.
                            If s <> Sentaku(SS).CRLT(j).intR Then
                                If gintSenClsflg = 0 Then
                                    s = Sentaku(SS).CRLT(j).intR
                                    If strSyutu <> "" Then
                                        strSyutu = strSyutu & "、"
                                    End If
                                    ' In separate mode rooms are joined with "、" and follow the
                                    ' gintLetters threshold, as teachers, lessons and classes do.
                                    Select Case gintprnRYAKU
                                        Case 0
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Room(Sentaku(SS).CRLT(j).intR).strName)
                                            End If
                                        Case 1
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName1, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Room(Sentaku(SS).CRLT(j).intR).strName1)
                                            End If
                                        Case 2
                                            If gintLetters < 6 Then
                                                strSyutu = strSyutu & fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName2, gintLetters, 1)
                                            Else
                                                strSyutu = strSyutu & Trim(Room(Sentaku(SS).CRLT(j).intR).strName2)
                                            End If
                                    End Select
                                Else
                                    ' Same merging as for classes, with rooms in place of classes,
                                    ' including the one-time separator and the blanking of repeats
                                    ' below.
                                    If strSepa = "" And s <> 0 Then
                                        ' Room(s) is the room handled last, so the separator comes
                                        ' from the first two different rooms marked for this
                                        ' period and is then kept for all later rooms.
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strSepa = fstrSepa(Room(s).strName, Room(Sentaku(SS).CRLT(j).intR).strName)
                                            Case 1
                                                strSepa = fstrSepa(Room(s).strName1, Room(Sentaku(SS).CRLT(j).intR).strName1)
                                            Case 2
                                                strSepa = fstrSepa(Room(s).strName2, Room(Sentaku(SS).CRLT(j).intR).strName2)
                                        End Select
                                    End If
                                    ' An empty strSyutu marks the first room, which goes through
                                    ' fstrMoji with gintLetters; each later room is built by
                                    ' fstrHead with strSepa and gets no "、".
                                    If strSyutu = "" Then
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strHead = fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName, gintLetters, 1)
                                            Case 1
                                                strHead = fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName1, gintLetters, 1)
                                            Case 2
                                                strHead = fstrMoji(Room(Sentaku(SS).CRLT(j).intR).strName2, gintLetters, 1)
                                        End Select
                                    Else
                                        Select Case gintprnRYAKU
                                            Case 0
                                                strHead = fstrHead(Room(Sentaku(SS).CRLT(j).intR).strName, strSepa)
                                            Case 1
                                                strHead = fstrHead(Room(Sentaku(SS).CRLT(j).intR).strName1, strSepa)
                                            Case 2
                                                strHead = fstrHead(Room(Sentaku(SS).CRLT(j).intR).strName2, strSepa)
                                        End Select

                                        ' The repeat check for classes, keyed here on the room id:
                                        ' an earlier room entry marked for this period that
                                        ' matches iCRLT under iCRLTFlg blanks this heading.
                                        For k = 1 To j - 1
                                            If Sentaku(SS).CRLT(j).intR = Sentaku(SS).CRLT(k).intR AndAlso Mid(New String(Sentaku(SS).CRLT(k).jFlg), JNKoma, 1) = "○" Then
                                                Select Case iCRLTFlg
                                                    Case 4
                                                        If iCRLT = Sentaku(SS).CRLT(k).intT Then
                                                            strHead = ""
                                                        End If
                                                    Case 3
                                                        If iCRLT = Sentaku(SS).CRLT(k).intL Then
                                                            strHead = ""
                                                        End If
                                                    Case 1
                                                        If iCRLT = Sentaku(SS).CRLT(k).intC Then
                                                            strHead = ""
                                                        End If
                                                    Case 2
                                                        If iCRLT = Sentaku(SS).CRLT(k).intR Then
                                                            strHead = ""
                                                        End If
                                                End Select
                                            End If
                                        Next
                                    End If
                                    ' Recording the room even when strHead was blanked means the
                                    ' next entry of the same room fails the s test and adds
                                    ' nothing.
                                    s = Sentaku(SS).CRLT(j).intR
                                    strSyutu = strSyutu & Trim(strHead)
                                End If
                            End If
                    End Select
                End If
' Entries rejected by the iCRLT filter jump here and the loop goes on with the next j.
block_continue:
            Next

            ' The names are joined to st only after the loop. With no marked entry strSyutu is
            ' empty and st keeps only the heading, for example "A ( )" for group name "A" in
            ' bracket mode.
            st = st & strSyutu

            ' The condition is the same as for the opening bracket, so a " (" is always matched by
            ' a " )".
            If SFlg = 2 And gintCSVSenUchiflg = 0 And gintCSVSenflg = 0 Then
                st = st & " )"
            End If
        End If
        ' Assigning to the function name sets the return value; st starts as "" and is only ever
        ' concatenated, so the result is never Nothing.
        fstrSenCSV = st
    End Function
End Module
