Option Strict Off
Option Explicit On
Partial Module prin
    ''' <summary>
    ''' Builds the teacher-name text for the lesson entries listed in InNK.intNum, where intNum(0)
    ''' holds the count and the entries start at index 1. The first entry is always written, even
    ''' when the count is 0. A later entry is added only when its trimmed name differs from the last
    ''' one added, so only back-to-back repeats are dropped. gintprnRYAKU chooses strName, strName1
    ''' or strName2, and any other value returns "".
    ''' </summary>
    Function fstrJTH(ByRef InNK As 定義.tblINDH) As String
        ' With Resume Next, a failing lookup skips only that statement. ret can then keep the text
        ' built so far instead of raising an error.
        On Error Resume Next
        Dim ret, str_Renamed As String
        ret = ""
        str_Renamed = ""
        Select Case gintprnRYAKU
            Case 0
                If 定義.gintTColorFlg = 1 Then
                    ret = " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName, intLetters, 1) & "</font>"
                Else
                    ret = " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName, intLetters, 1)
                End If
                str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName)
                Dim i As Integer
                ' For example, with intNum = {3, 5, 7, 9} and teachers A, A, B, the loop sees A
                ' repeat and then B, giving " A B" without colour. With a count of 0 or 1 only
                ' intNum(1) is used.
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName) <> str_Renamed Then
                            If 定義.gintTColorFlg = 1 Then
                                ret = ret & " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName, intLetters, 1) & "</font>"
                            Else
                                ret = ret & " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName, intLetters, 1)
                            End If
                            str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName)
                        End If
                    Next i
                End If
            Case 1
                If 定義.gintTColorFlg = 1 Then
                    ret = " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName1, intLetters, 1) & "</font>"
                Else
                    ret = " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName1, intLetters, 1)
                End If
                str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName1)
                Dim i As Integer
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName1) <> str_Renamed Then
                            If 定義.gintTColorFlg = 1 Then
                                ret = ret & " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName1, intLetters, 1) & "</font>"
                            Else
                                ret = ret & " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName1, intLetters, 1)
                            End If
                            str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName1)
                        End If
                    Next i
                End If
            Case 2
                If 定義.gintTColorFlg = 1 Then
                    ret = " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName2, intLetters, 1) & "</font>"
                Else
                    ret = " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName2, intLetters, 1)
                End If
                str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).strName2)
                Dim i As Integer
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName2) <> str_Renamed Then
                            If 定義.gintTColorFlg = 1 Then
                                ret = ret & " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName2, intLetters, 1) & "</font>"
                            Else
                                ret = ret & " " & fstrMoji(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName2, intLetters, 1)
                            End If
                            str_Renamed = Trim(定義.Teach(定義.JUGYO(InNK.intNum(i)).CRLT.intT).strName2)
                        End If
                    Next i
                End If
        End Select
        fstrJTH = ret
    End Function
    ''' <summary>
    ''' Builds the lesson-name text from JUGYO strName with the sPH prefix and no colour, using the
    ''' same back-to-back repeat rule as fstrJTH. gintprnRYAKU 0, 1 and 2 all use the full name
    ''' here; any other value returns "".
    ''' </summary>
    Function fstrJJ(ByRef InNK As 定義.tblINDH) As String
        On Error Resume Next
        Dim ret, str_Renamed As String
        ret = ""
        str_Renamed = ""
        Dim i As Integer
        Select Case gintprnRYAKU
            Case 0 To 2
                ' Later names are joined with a single space, but the first one is preceded only
                ' by sPH.
                ret = sPH & fstrMoji(定義.JUGYO(InNK.intNum(1)).strName, intLetters, 1)
                str_Renamed = Trim(定義.JUGYO(InNK.intNum(1)).strName)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(定義.JUGYO(InNK.intNum(i)).strName) <> str_Renamed Then
                            ret = ret & " " & fstrMoji(定義.JUGYO(InNK.intNum(i)).strName, intLetters, 1)
                            str_Renamed = Trim(定義.JUGYO(InNK.intNum(i)).strName)
                        End If
                    Next i
                End If
        End Select
        ' ret equals sPH only when fstrMoji gives "" for the first name and nothing follows. That
        ' case returns "" rather than the bare prefix.
        If ret = sPH Then ret = ""
        fstrJJ = ret
    End Function
    ''' <summary>
    ''' Coloured form of fstrJJ: each distinct lesson name gets its own font tag. gintJColorFlg
    ''' chooses the colour source: 0 uses fstrRGBbColor(0), and 1 to 4 use the colour of the
    ''' lesson's class, room, lesson or teacher entry.
    ''' </summary>
    Function fstrJJH(ByRef InNK As 定義.tblINDH) As String
        On Error Resume Next
        Dim ret, str_Renamed, intJ_Color_Renamed, strFontEnd As String
        Dim i As Integer
        ret = ""
        str_Renamed = ""
        strFontEnd = "</font>"
        Select Case gintprnRYAKU
            Case 0 To 2
                ' This block makes the same choice as fstrJColorTag, but for intNum(1). The two
                ' must be changed together or the first name will be coloured differently from the
                ' rest.
                Select Case 定義.gintJColorFlg
                    Case 0
                        intJ_Color_Renamed = " <font color=" & fstrRGBbColor(0) & ">"
                    Case 1
                        intJ_Color_Renamed = " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).lngColor) & ">"
                    Case 2
                        intJ_Color_Renamed = " <font color=" & fstrRGBbColor(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).lngColor) & ">"
                    Case 3
                        intJ_Color_Renamed = " <font color=" & fstrRGBbColor(定義.Lesson(定義.JUGYO(InNK.intNum(1)).CRLT.intL).lngColor) & ">"
                    Case 4
                        intJ_Color_Renamed = " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(InNK.intNum(1)).CRLT.intT).lngColor) & ">"
                End Select
                ' Each piece has the form " <font color=X> Name</font>", with one space before the
                ' tag and another inside it before the name.
                ret = intJ_Color_Renamed & " " & fstrMoji(定義.JUGYO(InNK.intNum(1)).strName, intLetters, 1) & strFontEnd
                str_Renamed = Trim(定義.JUGYO(InNK.intNum(1)).strName)
                If InNK.intNum(0) > 1 Then
                    For i = 2 To InNK.intNum(0)
                        If Trim(定義.JUGYO(InNK.intNum(i)).strName) <> str_Renamed Then
                            ' The colour is looked up again for each entry, so names that sit next
                            ' to each other can differ in colour when their class, room, lesson or
                            ' teacher differ.
                            ret = ret & fstrJColorTag(InNK.intNum(i)) & " " & fstrMoji(定義.JUGYO(InNK.intNum(i)).strName, intLetters, 1) & strFontEnd
                            str_Renamed = Trim(定義.JUGYO(InNK.intNum(i)).strName)
                        End If
                    Next i
                End If
        End Select
        fstrJJH = ret
    End Function
    ''' <summary>
    ''' Returns the opening font tag for lesson intJ under the current gintJColorFlg. Any other flag
    ''' value leaves the "" set first.
    ''' </summary>
    Private Function fstrJColorTag(ByVal intJ As Integer) As String
        ' If a lookup fails, the assignment is skipped and the "" default is returned.
        On Error Resume Next
        fstrJColorTag = ""
        Select Case 定義.gintJColorFlg
            Case 0
                fstrJColorTag = " <font color=" & fstrRGBbColor(0) & ">"
            Case 1
                fstrJColorTag = " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(intJ).CRLT.intC).lngColor) & ">"
            Case 2
                fstrJColorTag = " <font color=" & fstrRGBbColor(定義.Room(定義.JUGYO(intJ).CRLT.intR).lngColor) & ">"
            Case 3
                fstrJColorTag = " <font color=" & fstrRGBbColor(定義.Lesson(定義.JUGYO(intJ).CRLT.intL).lngColor) & ">"
            Case 4
                fstrJColorTag = " <font color=" & fstrRGBbColor(定義.Teach(定義.JUGYO(intJ).CRLT.intT).lngColor) & ">"
        End Select
    End Function
    ''' <summary>
    ''' Builds the selection text from the first entry of InNK: intNum(1) and intKnum(1) are passed
    ''' to fstrSenCSV, and the sPH prefix is added in front of the result.
    ''' </summary>
    Function fstrSC(ByRef InNK As 定義.tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim ret1 As String
        Dim intCLASS, intK_JKNUM As Integer
        intCLASS = InNK.intNum(1)
        intK_JKNUM = InNK.intKnum(1)
        ret1 = sPH

        ' cntFLG is passed before cntT here, the reverse of this function's own parameter order.
        ret1 = ret1 & fstrSenCSV(intCLASS, 3, intK_JKNUM, cntFLG, cntT)

        ' When fstrSenCSV adds nothing, the result is "" rather than the bare sPH prefix, as in
        ' fstrJJ.
        If ret1 = sPH Then ret1 = ""
        fstrSC = ret1
        Exit Function

    End Function

End Module
