' Builds the text for one timetable cell from a group of entries. Each function reads a count from
' InNK.intNum(0) and JUGYO indices from intNum(1) up to that count. It follows each entry's CRLT
' index into the Room, Lesson or Teach table and joins the names, shaped by fstrMoji with
' intLetters. gintprnRYAKU chooses strName, strName1 or strName2, and any other value returns an
' empty string. Names are compared after Trim and are added only when they differ from the last
' name added; fstrJRH and fstrJLH can wrap each name in a colored HTML font tag.
Partial Module prin

    ''' <summary>
    ''' Joins the room names of the grouped entries, with a space before every name, so the result
    ''' starts with a space. For example, intNum = {3, 5, 7, 9} whose rooms are named A, A and B
    ''' gives " A B".
    ''' </summary>
    Function fstrJRH(ByRef InNK As tblINDH) As String
        ' A failing lookup, such as an index outside Room or JUGYO, skips only that one statement,
        ' so the function returns whatever text was built before it instead of raising.
        On Error Resume Next
        Dim i As Integer
        Dim strRet As String
        Dim SSN As String
        Dim SSNF As String

        strRet = ""
        SSN = ""
        ' The three cases differ only in which room name field they read.
        Select Case gintprnRYAKU
            Case 0
                ' When gintRColorFlg is 1, the name goes inside a font tag whose color comes from
                ' fstrRGBbColor applied to the room's lngColor. Any other flag value writes plain
                ' text.
                If gintRColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(1)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName, intLetters, 1)
                End If
                ' SSN keeps the trimmed name of the last room added. The comparison uses trimmed
                ' names, while the text written comes from fstrMoji on the untrimmed field.
                SSN = Trim(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName)
                ' Entry 1 is written without checking the count. The loop adds entries 2 through
                ' the count only when there are at least two.
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        SSNF = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName)
                        ' Only the room just added is compared, so rooms A, B, A give " A B A".
                        ' Repeats that are not next to each other appear again.
                        If SSNF <> SSN Then
                            If gintRColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(i)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName, intLetters, 1)
                            End If
                            ' SSN is updated only when a name is added; skipped duplicates leave
                            ' it unchanged.
                            SSN = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName1 for both the text and the duplicate check.
            Case 1
                If gintRColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(1)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName1, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName1, intLetters, 1)
                End If
                SSN = Trim(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName1)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        SSNF = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1)
                        If SSNF <> SSN Then
                            If gintRColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(i)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1, intLetters, 1)
                            End If
                            SSN = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName2.
            Case 2
                If gintRColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(1)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName2, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName2, intLetters, 1)
                End If
                SSN = Trim(Room(JUGYO(InNK.intNum(1)).CRLT.intR).strName2)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        SSNF = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2)
                        If SSNF <> SSN Then
                            If gintRColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(i)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2, intLetters, 1)
                            End If
                            SSN = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2)
                        End If
                    Next i
                End If
        End Select
        ' Returns an empty string when gintprnRYAKU is not 0, 1 or 2, or when the first lookup
        ' fails.
        fstrJRH = strRet
    End Function

    ''' <summary>
    ''' Joins the lesson names of the grouped entries as plain text. The string starts with sPH
    ''' instead of a space and has no color markup.
    ''' </summary>
    Function fstrJL(ByRef InNK As tblINDH) As String
        On Error Resume Next
        Dim i As Integer
        Dim strRet As String
        Dim strPrev As String

        strRet = ""
        strPrev = ""
        Select Case gintprnRYAKU
            Case 0
                ' The first name follows sPH with no separator. Later names are separated by
                ' single spaces.
                strRet = sPH & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName, intLetters, 1)
                ' strPrev holds the trimmed last lesson name added and is the only name each new
                ' entry is compared with.
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        ' Lessons A, A, B give sPH followed by "A B". Equal names are spotted
                        ' after Trim, even when trailing spaces differ.
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName, intLetters, 1)
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName1.
            Case 1
                strRet = sPH & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName1, intLetters, 1)
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName1)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1, intLetters, 1)
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName2.
            Case 2
                strRet = sPH & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName2, intLetters, 1)
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName2)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2, intLetters, 1)
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2)
                        End If
                    Next i
                End If
        End Select
        ' When nothing was added after the prefix, for example when fstrMoji returned an empty
        ' string for the only entry, the bare sPH is turned into an empty result.
        If strRet = sPH Then strRet = ""
        fstrJL = strRet
    End Function

    ''' <summary>
    ''' Lesson version of fstrJRH: each name gets a leading space and may be wrapped in a font tag.
    ''' Unlike fstrJL, there is no sPH prefix and no emptying step at the end.
    ''' </summary>
    Function fstrJLH(ByRef InNK As tblINDH) As String
        On Error Resume Next
        Dim i As Integer
        Dim strRet As String
        Dim strPrev As String

        strRet = ""
        strPrev = ""
        Select Case gintprnRYAKU
            Case 0
                ' gintLColorFlg controls lesson coloring separately from gintRColorFlg, and the
                ' color comes from the lesson's own lngColor.
                If gintLColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName, intLetters, 1)
                End If
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName)
                ' Later entries are added only when their trimmed name differs from the last
                ' lesson added. Each one keeps the same color rule as the first.
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName) <> strPrev Then
                            If gintLColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName, intLetters, 1)
                            End If
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName1 for the text and the comparison.
            Case 1
                If gintLColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName1, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName1, intLetters, 1)
                End If
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName1)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1) <> strPrev Then
                            If gintLColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1, intLetters, 1)
                            End If
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName1)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName2.
            Case 2
                If gintLColorFlg = 1 Then
                    strRet = " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName2, intLetters, 1) & "</font>"
                Else
                    strRet = " " & fstrMoji(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName2, intLetters, 1)
                End If
                strPrev = Trim(Lesson(JUGYO(InNK.intNum(1)).CRLT.intL).strName2)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2) <> strPrev Then
                            If gintLColorFlg = 1 Then
                                strRet = strRet & " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2, intLetters, 1) & "</font>"
                            Else
                                strRet = strRet & " " & fstrMoji(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2, intLetters, 1)
                            End If
                            strPrev = Trim(Lesson(JUGYO(InNK.intNum(i)).CRLT.intL).strName2)
                        End If
                    Next i
                End If
        End Select
        ' With an unknown gintprnRYAKU, strRet is still the empty string set above.
        fstrJLH = strRet
    End Function

    ''' <summary>
    ''' Teacher version of fstrJL: starts with sPH, uses plain text and drops repeated adjacent
    ''' teacher names through the CRLT.intT index.
    ''' </summary>
    Function fstrJT(ByRef InNK As tblINDH) As String
        On Error Resume Next
        Dim i As Integer
        Dim strRet As String
        Dim strPrev As String

        strRet = ""
        strPrev = ""
        Select Case gintprnRYAKU
            Case 0
                ' The first teacher name follows sPH directly, with no space between them.
                strRet = sPH & fstrMoji(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName, intLetters, 1)
                strPrev = Trim(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        ' Only the teacher just added is compared, so teachers X, Y, X keep all
                        ' three names in order.
                        If Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName, intLetters, 1)
                            strPrev = Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName1.
            Case 1
                strRet = sPH & fstrMoji(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName1, intLetters, 1)
                strPrev = Trim(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName1)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1, intLetters, 1)
                            strPrev = Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1)
                        End If
                    Next i
                End If
            ' Same steps as case 0, using strName2.
            Case 2
                strRet = sPH & fstrMoji(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName2, intLetters, 1)
                strPrev = Trim(Teach(JUGYO(InNK.intNum(1)).CRLT.intT).strName2)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2) <> strPrev Then
                            strRet = strRet & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2, intLetters, 1)
                            strPrev = Trim(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2)
                        End If
                    Next i
                End If
        End Select
        ' A result that is only the sPH prefix becomes an empty string, as in fstrJL.
        If strRet = sPH Then strRet = ""
        fstrJT = strRet
    End Function

End Module
