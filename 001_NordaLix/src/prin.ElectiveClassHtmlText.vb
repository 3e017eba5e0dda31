' Builds the text, optionally wrapped in HTML font tags, that lists the names of the classes
' marked for one entry. fstrSCH takes the Sentaku index and the flag column from the passed record
' and walks that element's CRLT rows in order. From each marked row it takes the linked
' Class_Renamed entry's strName, strName1 or strName2, chosen by gintprnRYAKU. Module-level flags
' set beforehand steer it: gintSenflg picks the selection branch or a branch that filters rows by
' a key, gintSenClsflg switches the selection branch to a joined form built with fstrSepa and
' fstrHead, and gintCColorFlg adds colour. The finished string is returned, and no argument or
' shared value is changed.
Partial Module prin

    ''' <summary>
    ''' The three parameters are ByRef but are only read. cntT and cntFLG matter only when
    ''' gintSenflg is not 1. A gintprnRYAKU value other than 0, 1 or 2 makes the function return an
    ''' empty string.
    ''' </summary>
    Public Function fstrSCH(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim i As Integer
        Dim intF As Integer
        Dim intKno As Integer
        Dim strTemp1, strOLD1, strSepaTemp As String
        Dim strTemp2 As String
        Dim intC As Integer

        ' Only the first element of intNum and intKnum is read. intC indexes Sentaku, and intKno
        ' is the character position checked in every row's jFlg string.
        intC = InNK.intNum(1)
        intKno = InNK.intKnum(1)
        strTemp1 = ""
        strOLD1 = ""
        strSepaTemp = ""
        strTemp2 = ""

        ' With gintSenflg = 1 every marked row takes part. With any other value a row must also
        ' match cntT on the field that cntFLG picks.
        If gintSenflg = 1 Then '選択ロジック
            ' The three cases differ only in the name field they read: 0 reads strName, 1 reads
            ' strName1 and 2 reads strName2.
            Select Case gintprnRYAKU
                Case 0 '標準
                    ' In this form each kept name adds a leading space, so the result is empty
                    ' when no row is marked and otherwise starts with a space.
                    If gintSenClsflg = 0 Then   '滲み出しフラグオフ
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            ' A row counts only when the character at position intKno of its jFlg
                            ' is "○". If jFlg is shorter than intKno, Mid returns an empty string
                            ' and the row is skipped.
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                                ' Only back-to-back repeats are dropped. Marked rows named N1, N1,
                                ' N2, N1 give three entries, N1, N2 and N1, each a space plus the
                                ' trimmed fstrMoji result.
                                If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName) Then
                                    If gintCColorFlg = 1 Then   '色
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, intLetters, 1)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, intLetters, 1))
                                    End If
                                    ' strOLD1 keeps the trimmed raw name, not the fstrMoji output,
                                    ' so the next comparison is made on
                                    ' untrimmed-length-independent names.
                                    strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName)
                                End If
                            End If
                        Next
                    Else    '滲み出しフラグオン
                        ' The single space is also a sentinel. While strTemp1 is still " ", the
                        ' next kept row counts as the first and takes the fstrMoji path. The
                        ' result therefore begins with a space even when nothing is marked.
                        strTemp1 = " "
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            ' The marked check and the repeat check share one If here. A repeated
                            ' name therefore moves neither strOLD1 nor the separator.
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" And strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName) Then
                                ' strSepaTemp is computed once, from the first two different
                                ' marked names. For marked rows P, Q, R it is fstrSepa(P, Q), and
                                ' the same value is passed to fstrHead for R and every later row.
                                If strSepaTemp = "" And strOLD1 <> "" Then
                                    strSepaTemp = fstrSepa(strOLD1, Class_Renamed(Sentaku(intC).CRLT(i).intC).strName)
                                End If
                                ' Only the first kept name goes through fstrMoji with gintLetters.
                                ' Every later name goes through fstrHead with the fixed separator.
                                If strTemp1 = " " Then
                                    strTemp2 = fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, gintLetters, 1)
                                Else
                                    strTemp2 = fstrHead(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, strSepaTemp)
                                    ' This scan looks at every earlier chosen row, so a
                                    ' class met before prints nothing even when other names came
                                    ' between. The name check above only skips back-to-back
                                    ' repeats. strOLD1 still moves on to the suppressed name.
                                    For intF = 1 To i - 1
                                        If Sentaku(intC).CRLT(i).intC = Sentaku(intC).CRLT(intF).intC And Mid(Sentaku(intC).CRLT(intF).jFlg, intKno, 1) = "○" Then
                                            strTemp2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' strOLD1 is updated before the text is appended, so the next
                                ' row's repeat check sees this row's name whether or not strTemp2
                                ' was blanked.
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName)
                                If gintCColorFlg = 1 Then   '色
                                    ' A leading "、" in the fstrHead result is moved outside the
                                    ' font tag, so the mark stays uncoloured and only the rest of
                                    ' the text is coloured. When strTemp2 was blanked, a space and
                                    ' an empty font element are still appended.
                                    If Left(strTemp2, 1) = "、" Then
                                        strTemp1 = strTemp1 & "、" & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(Mid(strTemp2, 2)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(strTemp2) & "</font>"
                                    End If
                                Else
                                    ' Without colour, parts are joined with no space between them,
                                    ' so any separator comes only from what fstrHead returns.
                                    strTemp1 = strTemp1 & Trim(strTemp2)
                                End If
                            End If
                        Next
                    End If
                ' This case repeats the case 0 logic step for step, reading strName1 in place of
                ' strName.
                Case 1 '対象物
                    If gintSenClsflg = 0 Then   '滲み出しフラグオフ
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                                If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1) Then
                                    If gintCColorFlg = 1 Then   '色
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, intLetters, 1)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, intLetters, 1))
                                    End If
                                    strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1)
                                End If
                            End If
                        Next
                    Else    '滲み出しフラグオン
                        ' The single space here plays the same sentinel role as in case 0.
                        strTemp1 = " "
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" And strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1) Then
                                If strSepaTemp = "" And strOLD1 <> "" Then
                                    strSepaTemp = fstrSepa(strOLD1, Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1)
                                End If
                                If strTemp1 = " " Then
                                    strTemp2 = fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, gintLetters, 1)
                                Else
                                    strTemp2 = fstrHead(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, strSepaTemp)
                                    For intF = 1 To i - 1
                                        If Sentaku(intC).CRLT(i).intC = Sentaku(intC).CRLT(intF).intC And Mid(Sentaku(intC).CRLT(intF).jFlg, intKno, 1) = "○" Then
                                            strTemp2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1)
                                If gintCColorFlg = 1 Then   '色
                                    If Left(strTemp2, 1) = "、" Then
                                        strTemp1 = strTemp1 & "、" & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(Mid(strTemp2, 2)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(strTemp2) & "</font>"
                                    End If
                                Else
                                    strTemp1 = strTemp1 & Trim(strTemp2)
                                End If
                            End If
                        Next
                    End If
                ' This case repeats the same logic again, reading strName2.
                Case 2 '性状
                    If gintSenClsflg = 0 Then   '滲み出しフラグオフ
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                                If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2) Then
                                    If gintCColorFlg = 1 Then   '色
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, intLetters, 1)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, intLetters, 1))
                                    End If
                                    strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2)
                                End If
                            End If
                        Next
                    Else    '滲み出しフラグオン
                        strTemp1 = " "
                        For i = 1 To Sentaku(intC).intCRLTMAX
                            If Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" And strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2) Then
                                If strSepaTemp = "" And strOLD1 <> "" Then
                                    strSepaTemp = fstrSepa(strOLD1, Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2)
                                End If
                                If strTemp1 = " " Then
                                    strTemp2 = fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, gintLetters, 1)
                                Else
                                    strTemp2 = fstrHead(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, strSepaTemp)
                                    For intF = 1 To i - 1
                                        If Sentaku(intC).CRLT(i).intC = Sentaku(intC).CRLT(intF).intC And Mid(Sentaku(intC).CRLT(intF).jFlg, intKno, 1) = "○" Then
                                            strTemp2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2)
                                If gintCColorFlg = 1 Then   '色
                                    If Left(strTemp2, 1) = "、" Then
                                        strTemp1 = strTemp1 & "、" & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(Mid(strTemp2, 2)) & "</font>"
                                    Else
                                        strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(strTemp2) & "</font>"
                                    End If
                                Else
                                    strTemp1 = strTemp1 & Trim(strTemp2)
                                End If
                            End If
                        Next
                    End If
            End Select
        Else
            '選択ロジックなし
            For i = 1 To Sentaku(intC).intCRLTMAX
                ' intF is reused here as the comparison key, not as a loop index. The value -1
                ' stays when cntFLG is outside 1 to 4, so no row matches unless cntT is also -1.
                intF = -1
                ' cntFLG chooses which CRLT field is compared with cntT: 1 is intC, 2 is intR, 3
                ' is intL and 4 is intT.
                Select Case cntFLG
                    Case 1
                        intF = Sentaku(intC).CRLT(i).intC
                    Case 2
                        intF = Sentaku(intC).CRLT(i).intR
                    Case 3
                        intF = Sentaku(intC).CRLT(i).intL
                    Case 4
                        intF = Sentaku(intC).CRLT(i).intT
                End Select
                ' The key and the marked check are tested before the name case is chosen. The
                ' chosen case then applies the same adjacent-repeat rule as the form without
                ' spill.
                Select Case gintprnRYAKU
                    Case 0
                        ' A row that fails the key test leaves strOLD1 as it was. Matching rows
                        ' with the same name but non-matching rows between them therefore still
                        ' collapse to one entry.
                        If intF = cntT And Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                            If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName) Then
                                If gintCColorFlg = 1 Then
                                    strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, intLetters, 1)) & "</font>"
                                Else

                                    strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName, intLetters, 1))
                                End If
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName)
                            End If
                        End If
                    Case 1
                        If intF = cntT And Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                            If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1) Then
                                If gintCColorFlg = 1 Then
                                    strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, intLetters, 1)) & "</font>"
                                Else
                                    strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1, intLetters, 1))
                                End If
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName1)
                            End If
                        End If
                    Case 2
                        If intF = cntT And Mid(Sentaku(intC).CRLT(i).jFlg, intKno, 1) = "○" Then
                            If strOLD1 <> Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2) Then
                                If gintCColorFlg = 1 Then
                                    strTemp1 = strTemp1 & " " & "<font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intC).CRLT(i).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, intLetters, 1)) & "</font>"
                                Else
                                    strTemp1 = strTemp1 & " " & Trim(fstrMoji(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2, intLetters, 1))
                                End If
                                strOLD1 = Trim(Class_Renamed(Sentaku(intC).CRLT(i).intC).strName2)
                            End If
                        End If
                End Select
            Next
        End If

        ' The HTML is returned as built. Names are not escaped, so any markup characters in a name
        ' pass through into the output.
        fstrSCH = strTemp1
    End Function


End Module
