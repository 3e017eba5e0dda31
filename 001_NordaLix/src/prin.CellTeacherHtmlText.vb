' Builds the teacher-name text for one printed timetable cell, with each name optionally wrapped
' in an HTML font-colour tag. Both functions walk the module-level Sentaku and JUGYO tables and
' read names and colours from Teach. Global switches decide which rows count and how names look:
' gintSenflg, gintprnRYAKU, gintTColorFlg and intLetters. fstrSTH handles a single Sentaku group.
' fstrJSTH walks every entry listed in an index record and mixes Sentaku groups with single JUGYO
' lessons, carrying state between entries so that repeated names are handled across the boundary
' between the two kinds.
Partial Module prin

    ''' <summary>
    ''' Lists the teachers of the Sentaku group named by the first index entry, in CRLT row order.
    ''' With gintSenflg = 1 every flagged row counts; otherwise only rows whose field picked by
    ''' cntFLG equals cntT count.
    ''' </summary>
    Public Function fstrSTH(ByRef InNK As NordaLix.定義.tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim strT As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' Here j is the Sentaku index and k is the character position inside each row's jFlg
        ' string; fstrJSTH uses these two letters the other way round.
        j = InNK.intNum(1)
        k = InNK.intKnum(1)

        strT = ""
        ' Despite its name this is a String holding the last trimmed name appended. Only a name
        ' equal to the one just before it is dropped, so rows with teachers A, A, B, A give " A B
        ' A".
        Dim intTworkLast As String = ""

        Dim strTemp As String = ""
        Dim strTemp2 As String = ""

        ' Any value other than 1 switches to the filtered loop below, where cntFLG and cntT decide
        ' which rows are listed.
        If gintSenflg = 1 Then
            ' Picks strName, strName1 or strName2 as the name field; any other value matches no
            ' case and the function returns an empty string.
            Select Case gintprnRYAKU
                Case 0 '略称では無い
                    For i = 1 To Sentaku(j).intCRLTMAX
                        ' A row counts only when the character at position k of its jFlg is "○".
                        ' If jFlg is shorter than k, Mid returns an empty string, so the row is
                        ' skipped.
                        If Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            ' The repeat check uses the trimmed raw name, while the text appended
                            ' is what fstrMoji returns for intLetters. Two different names that
                            ' fstrMoji renders alike are therefore both printed.
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName) Then
                                ' When colouring is on, each name gets its own font tag, with the
                                ' colour text built by fstrRGBbColor from the teacher's lngColor.
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName, intLetters, 1))
                                End If
                                ' Updated only when a name is appended, so a skipped duplicate
                                ' leaves the comparison value unchanged.
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName)
                            End If
                        End If
                    Next

                ' Cases 1 and 2 repeat case 0 with strName1 and strName2. Any change to the
                ' matching or output logic has to be made in all three cases, in the filtered
                ' branch, and in fstrJSTH.
                Case 1
                    For i = 1 To Sentaku(j).intCRLTMAX
                        If Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName1) Then
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName1, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName1, intLetters, 1))
                                End If
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName1)
                            End If
                        End If
                    Next

                Case 2
                    For i = 1 To Sentaku(j).intCRLTMAX
                        If Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName2) Then
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName2, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName2, intLetters, 1))
                                End If
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName2)
                            End If
                        End If
                    Next

            End Select
        Else
            ' Filtered mode: a row is listed only if it is flagged at position k and its selected
            ' field equals cntT.
            For i = 1 To Sentaku(j).intCRLTMAX
                Dim intWork As Integer

                ' The -1 default means an unrecognised cntFLG matches only when cntT is also -1,
                ' which normally leaves the result empty.
                intWork = -1

                Select Case cntFLG
                    Case 1 ' 科目
                        intWork = Sentaku(j).CRLT(i).intC
                    Case 2 ' 教室
                        intWork = Sentaku(j).CRLT(i).intR
                    Case 3 ' 学級
                        intWork = Sentaku(j).CRLT(i).intL
                    Case 4 ' 教師
                        intWork = Sentaku(j).CRLT(i).intT
                    Case Else
                End Select

                Select Case gintprnRYAKU
                    Case 0 '略称では無い
                        ' VB's And does not short-circuit, so Mid is evaluated even when intWork
                        ' does not match; only the combined result matters.
                        If intWork = cntT And Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName) Then
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName, intLetters, 1))
                                End If
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName)
                            End If
                        End If
                    Case 1
                        If intWork = cntT And Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName1) Then
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName1, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName1, intLetters, 1))
                                End If
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName1)
                            End If
                        End If
                    Case 2
                        If intWork = cntT And Mid(Sentaku(j).CRLT(i).jFlg, k, 1) = "○" Then
                            If intTworkLast <> Trim$(Teach(Sentaku(j).CRLT(i).intT).strName2) Then
                                If gintTColorFlg = 1 Then
                                    '指定色をfont で指定する
                                    strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(j).CRLT(i).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName2, intLetters, 1)) & "</font>"
                                Else
                                    strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(j).CRLT(i).intT).strName2, intLetters, 1))
                                End If
                                intTworkLast = Trim$(Teach(Sentaku(j).CRLT(i).intT).strName2)
                            End If
                        End If
                End Select
            Next
        End If

        ' A non-empty result always starts with a space because every append adds one in front.
        ' Callers get "" when no row qualified.
        fstrSTH = strT

    End Function
    'Ｐ教１　Ｐ＿          科目 教師maxhead　２．３のｐ教＆科対応
    Public Function fstrJSTH(ByRef InNK As NordaLix.定義.tblINDH, ByRef InNK2 As NordaLix.定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        ' Builds the teacher list for every entry of an index record, from i = 1 to
        ' InNK.intNum(0), and joins the parts with spaces. Entries whose intHOPT is above 29 read
        ' a Sentaku group the same way fstrSTH does. All other entries read the single teacher of
        ' JUGYO(intNum(i)). The variable out links the two paths so that a name can reappear at
        ' the border between them.
        Dim strT As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim p As Integer
        Dim intTworkLast As String = "" '2003/7/29
        ' out is 0 before anything is printed. It becomes 1 after a Sentaku-path append and 2
        ' after any JUGYO entry. Each path checks the other's marker to decide whether to print a
        ' name that equals the previous one.
        Dim out As Integer = 0
        ' Remembers the Sentaku index handled most recently. Because it starts at 0, a first entry
        ' with index 0 would be skipped.
        Dim intNumWork As Integer = 0 '1999/9/28

        strT = ""
        Dim strTemp As String = ""
        Dim strTemp2 As String = ""
        ' If intNum(0) is 0 or less, the loop never runs and the result is "".
        For i = 1 To InNK.intNum(0)
            If i > 1 Then
                ' Trimming removes the leading space left by the first append, and one space is
                ' then added before the next entry. That entry's own appends add another space, so
                ' entries end up separated by two spaces.
                strT = Trim$(strT) & " " ' 20000126 上書き追加
            End If

            ' The roles are swapped compared with fstrSTH: k is the Sentaku or JUGYO index and j
            ' is the jFlg character position. m is read but not used below.
            k = InNK.intNum(i)
            n = InNK2.intHOPT(i)
            m = InNK2.intJnum(i)
            j = InNK.intKnum(i)

            ' intHOPT decides the source. Above 29 the entry is a Sentaku group; 29 or less means
            ' a single JUGYO lesson.
            If n > 29 Then
                ' A Sentaku group equal to the one handled just before is not listed again. For
                ' example, entries with indexes 5, 5, 7 print group 5 once and then group 7.
                If k = intNumWork Then
                    '何もしない
                Else
                    intNumWork = k
                    If gintSenflg = 1 Then
                        Select Case gintprnRYAKU
                            Case 0 '略称では無い
                                For p = 1 To Sentaku(k).intCRLTMAX
                                    If Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then
                                        ' The out = 2 test forces the first name after a JUGYO
                                        ' entry to print even if it matches that lesson's teacher.
                                        ' Setting out = 1 afterwards turns the override off, so
                                        ' later duplicates inside the group are dropped as usual.
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName) Or out = 2 Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName)
                                            out = 1
                                        End If
                                    End If
                                Next
                            Case 1
                                For p = 1 To Sentaku(k).intCRLTMAX
                                    If Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName1) Or out = 2 Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName1, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName1)
                                            out = 1
                                        End If
                                    End If
                                Next
                            Case 2
                                For p = 1 To Sentaku(k).intCRLTMAX
                                    If Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName2) Or out = 2 Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName2, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName2)
                                            out = 1
                                        End If
                                    End If
                                Next

                        End Select
                    Else
                        ' This filtered branch has no out = 2 override, so a name equal to the
                        ' preceding JUGYO teacher is not repeated here.
                        For p = 1 To Sentaku(k).intCRLTMAX
                            Dim intWork As Integer

                            intWork = -1

                            Select Case cntFLG
                                Case 1 ' 科目
                                    intWork = Sentaku(k).CRLT(p).intC
                                Case 2 ' 教室
                                    intWork = Sentaku(k).CRLT(p).intR
                                Case 3 ' 学級
                                    intWork = Sentaku(k).CRLT(p).intL
                                Case 4 ' 教師
                                    intWork = Sentaku(k).CRLT(p).intT
                                Case Else
                            End Select

                            Select Case gintprnRYAKU
                                Case 0 '略称では無い
                                    If intWork = cntT And Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then '1996/4/8
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName) Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName)
                                            out = 1
                                        End If
                                    End If
                                Case 1
                                    If intWork = cntT And Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then '1996/4/8
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName1) Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName1, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName1)
                                            out = 1
                                        End If
                                    End If
                                Case 2
                                    If intWork = cntT And Mid(Sentaku(k).CRLT(p).jFlg, j, 1) = "○" Then '1996/4/8
                                        If intTworkLast <> Trim$(Teach(Sentaku(k).CRLT(p).intT).strName2) Then
                                            If gintTColorFlg = 1 Then
                                                '指定色をfont で指定する
                                                strT = strT & " <font color=" & fstrRGBbColor(Teach(Sentaku(k).CRLT(p).intT).lngColor) & ">" & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strT = strT & " " & Trim(fstrMoji(Teach(Sentaku(k).CRLT(p).intT).strName2, intLetters, 1))
                                            End If
                                            intTworkLast = Trim$(Teach(Sentaku(k).CRLT(p).intT).strName2)
                                            out = 1
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Else
                ' A JUGYO lesson has one CRLT record, so at most one name is appended per entry.
                Select Case gintprnRYAKU
                    Case 0
                        ' The out = 1 test lets a lesson repeat the name printed by a preceding
                        ' Sentaku group. Example: group 5 prints B, then lesson teacher B prints
                        ' again because out = 1, and out becomes 2. A second lesson with B is then
                        ' dropped, because out is 2 and the last name is B.
                        If Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName) <> intTworkLast Or out = 1 Then
                            If gintTColorFlg = 1 Then
                                '指定色をfont で指定する
                                strT = strT & " <font color=" & fstrRGBbColor(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName, intLetters, 1) & "</font>"
                            Else
                                ' Unlike the Sentaku path, the fstrMoji result is not trimmed
                                ' here, so any padding it returns is kept in the output.
                                strT = strT & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName, intLetters, 1)
                            End If
                            intTworkLast = Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName)
                        End If
                    Case 1
                        If Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1) <> intTworkLast Or out = 1 Then
                            If gintTColorFlg = 1 Then
                                '指定色をfont で指定する
                                strT = strT & " <font color=" & fstrRGBbColor(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1, intLetters, 1) & "</font>"
                            Else
                                strT = strT & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1, intLetters, 1)
                            End If
                            intTworkLast = Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName1)
                        End If
                    Case 2
                        If Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2) <> intTworkLast Or out = 1 Then
                            If gintTColorFlg = 1 Then
                                '指定色をfont で指定する
                                strT = strT & " <font color=" & fstrRGBbColor(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).lngColor) & ">" & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2, intLetters, 1) & "</font>"
                            Else
                                strT = strT & " " & fstrMoji(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2, intLetters, 1)
                            End If
                            intTworkLast = Trim$(Teach(JUGYO(InNK.intNum(i)).CRLT.intT).strName2)
                        End If
                End Select
                ' Set even when no name was appended, so the next Sentaku group can still force
                ' its first name.
                out = 2
            End If
        Next
        ' The text is returned as built. Only the separators added for later entries are trimmed,
        ' so the final part may still begin with a space.
        fstrJSTH = strT
    End Function

End Module
