' Builds the subject text for one cell from a list of entries, in two forms: fstrJSLH can wrap
' lesson names in font colour tags, and fstrJSL gives plain text and can print a group's name
' alone after sPH. Both walk InNK's entries in order, use InNK2.intHOPT to tell a Sentaku group
' from a single JUGYO lesson, and look names up in Lesson. Globals pick the name field
' (gintprnRYAKU), the group display mode, and intLetters for fstrMoji. Local state carries the
' last printed name and the kind of the last entry across entries, so repeated names collapse.
Partial Module prin

#Region "fstrJSLH"
    ''' <summary>
    ''' Returns the cell text for the entries in InNK, with HTML-style font tags when gintLColorFlg
    ''' = 1. cntT and cntFLG are read only in the branch where gintSenflg is not 1, where cntFLG
    ''' picks which member field (intC, intR, intL or intT) must equal cntT. The parameters are
    ''' ByRef but are never assigned here.
    ''' </summary>
    Public Function fstrJSLH(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim strJSL As String = ""
        Dim intSTNo As Integer
        Dim intDLnum, icnt, iSNo, j, k, cnti As Integer
        Dim strDL As String = ""
        Dim Buidx As String = ""
        ' strDL holds the trimmed name last written. nowState records the kind of the last entry:
        ' 0 before any entry, 1 after a group entry, 2 after a single lesson. preState holds the
        ' last group number seen. Together they suppress a name that repeats the one just printed.
        Dim nowState, preState, adno As Integer '---①
        Dim cntu As Integer
        Dim pt As Integer '20150820 選択数１の時

        '   授業出力
        preState = 0       '/add①
        nowState = 0       '/add①

        ' intNum(0) holds the entry count, and the entries sit at 1 to that count; with a count of
        ' 0 the loop does nothing and the result is an empty string.
        For cnti = 1 To InNK.intNum(0)
            ' Trimming before adding one space keeps separators single. If entry 1 gave "Math" and
            ' entry 2 was suppressed as a repeat, entry 3 still starts after "Math " rather than
            ' "Math  ".
            If cnti > 1 Then strJSL = Trim(strJSL) & " " '/ch /WQ1 /2011/11/18

            '/add 1番目の表示を追加する。Chenge INK(i+1)-->1
            intSTNo = InNK.intNum(cnti)
            ' pt decides how intSTNo is read below: above 29 it is a Sentaku number, otherwise it
            ' is a JUGYO index.
            pt = InNK2.intHOPT(cnti)
            adno = InNK2.intJnum(cnti)

            ' k is the 1-based character position tested in each group member's jFlg string.
            k = InNK.intKnum(cnti)


            If pt > 29 Then
                ' Two consecutive entries of the same group print once. Single lessons never
                ' update preState, so the same group also stays skipped after intervening single
                ' lessons.
                If intSTNo <> preState Then '/add①
                    preState = intSTNo '/add①
                    ' With gintSenflg = 1 the group prints as its name followed, in parentheses,
                    ' by every member flagged at position k. Otherwise only members matching cntT
                    ' are printed, with no group name or parentheses.
                    If gintSenflg = 1 Then
                        ' gintprnRYAKU picks the name field: 0 uses strName, 1 uses strName1, 2
                        ' uses strName2. Any other value prints nothing for this group, not even
                        ' the parentheses.
                        Select Case gintprnRYAKU '/WQ1 06/09/18 [Case gintprnRYAKU = 0:]
                            Case 0
                                strJSL = strJSL & Trim(Sentaku(intSTNo).strName) & "("

                                ' When intCRLTMAX is 0 the loop is skipped and the group prints as
                                ' its name followed by "( )".
                                For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                    ' Mid needs k to be at least 1. When k is past the end of
                                    ' jFlg, Mid returns an empty string, so that member is simply
                                    ' not listed.
                                    If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        ' A member is skipped when its name equals the last
                                        ' printed name. The exception is when the last entry was a
                                        ' single lesson (nowState = 2): then the first member
                                        ' after it always appears, even if it repeats that lesson.
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) Or nowState = 2 Then
                                            '/2011/11/24
                                            If gintLColorFlg = 1 Then
                                                ' The colour comes from fstrRGBbColor of the
                                                ' lesson's lngColor and wraps the name after it
                                                ' passes through fstrMoji with intLetters. Each
                                                ' member is preceded by a space, which is matched by
                                                ' the closing " )".
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1)) & "</font>" 'Change 1*-->1 '/cr
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1)) 'Change 1*-->1
                                            End If
                                            ' strDL keeps the full trimmed name, not the fstrMoji
                                            ' output, so the repeat check compares full names.
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) '/change②
                                            nowState = 1      '---②
                                        End If
                                    End If
                                Next i
                                ' Example: a group named "G" with flagged members Art, Art, Music,
                                ' after a last printed name other than Art, gives "G( Art Music
                                ' )".
                                strJSL = strJSL & " )" 'Change 1*-->1
                            ' Same listing as Case 0, but using strName1 for the group, the
                            ' members and the repeat check.
                            Case 1
                                strJSL = strJSL & Trim(Sentaku(intSTNo).strName1) & "("

                                For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                    If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) Or nowState = 2 Then
                                            '/2011/11/24 DELL english
                                            If gintLColorFlg = 1 Then
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1)) & "</font>" '/ch
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1))
                                            End If
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) '/ch②
                                            nowState = 1      '---②
                                        End If
                                    End If
                                Next i
                                strJSL = strJSL & " )"
                            ' Same listing as Case 0, but using strName2 for the group, the
                            ' members and the repeat check.
                            Case 2
                                strJSL = strJSL & Trim(Sentaku(intSTNo).strName2) & "("

                                For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                    If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) Or nowState = 2 Then
                                            '/2011/11/24 DELL english
                                            If gintLColorFlg = 1 Then
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1)) & "</font>" '/ch
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1))
                                            End If
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) '/ch②
                                            nowState = 1      '---②
                                        End If
                                    End If
                                Next i
                                strJSL = strJSL & " )" 'Change 1*-->1

                        End Select

                    Else
                        ' Each member is tested on its own against cntT, and the members that pass
                        ' are appended space-separated straight onto the text.
                        For i = 1 To Sentaku(intSTNo).intCRLTMAX
                            Dim cnt As Integer '/add ①
                            ' cnt starts at -1, so a cntFLG outside 1 to 4 leaves it at -1; then
                            ' only a cntT of -1 can match.
                            cnt = -1
                            Select Case cntFLG
                                Case 1
                                    cnt = Sentaku(intSTNo).CRLT(i).intC
                                Case 2
                                    cnt = Sentaku(intSTNo).CRLT(i).intR
                                Case 3
                                    cnt = Sentaku(intSTNo).CRLT(i).intL
                                Case 4
                                    cnt = Sentaku(intSTNo).CRLT(i).intT
                            End Select
                            Select Case gintprnRYAKU  '/WQ1 06/09/18[      -----つけたす
                                Case 0
                                    ' A member prints only when its selected field equals cntT and
                                    ' its jFlg character at k is "○". The repeat check then works
                                    ' as in the gintSenflg = 1 branch.
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) Or nowState = 2 Then
                                            If gintLColorFlg = 1 Then
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1))
                                            End If
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) '/ch
                                            nowState = 1      '---②
                                        End If
                                    End If
                                Case 1
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) Or nowState = 2 Then
                                            If gintLColorFlg = 1 Then
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1))
                                            End If
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) '/ch
                                            nowState = 1 '---②
                                        End If
                                    End If
                                Case 2
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) Or nowState = 2 Then
                                            If gintLColorFlg = 1 Then
                                                strJSL = strJSL & " <font color=" & fstrRGBbColor(Lesson(Sentaku(intSTNo).CRLT(i).intL).lngColor) & ">" & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1))
                                            End If
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) '/ch
                                            nowState = 1 '---②
                                        End If
                                    End If
                            End Select
                        Next i
                    End If  'gintSenflg=1?
                End If '/add①
                ' Set whether the group printed or was skipped as a repeat, so the next single
                ' lesson always prints even if it matches strDL.
                nowState = 1 '---②
            Else
                ' Single lesson: intNum(cnti) indexes JUGYO, whose CRLT.intL gives the Lesson
                ' entry. A gintprnRYAKU value outside 0 to 2 adds nothing.
                Select Case gintprnRYAKU  '/WQ1 06/09/18[      <-----つけたす
                    Case 0
                        ' The name is skipped only when it repeats the last printed name and the
                        ' previous entry was not a group. So consecutive single lessons Math,
                        ' Math, English give "Math English".
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName) <> strDL Or nowState = 1 Then
                            If gintLColorFlg = 1 Then
                                ' Unlike group members, no leading space is added here, since the
                                ' separator comes from the top of the loop; the fstrMoji result is
                                ' not trimmed.
                                strJSL = strJSL & "<font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName, intLetters, 1) & "</font>"
                            Else
                                strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName, intLetters, 1)
                            End If
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName) '/ch
                        End If
                    Case 1
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1) <> strDL Or nowState = 1 Then
                            If gintLColorFlg = 1 Then
                                strJSL = strJSL & "<font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1, intLetters, 1) & "</font>"
                            Else
                                strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1, intLetters, 1)
                            End If
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1) '/ch
                        End If
                    Case 2
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2) <> strDL Or nowState = 1 Then
                            If gintLColorFlg = 1 Then
                                strJSL = strJSL & "<font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).lngColor) & ">" & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2, intLetters, 1) & "</font>"
                            Else
                                strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2, intLetters, 1)
                            End If
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2) '/ch
                        End If
                End Select '/WQ1 06/09/18[  <-----つけたす()

                ' Marks the last entry as a single lesson, which lets the next group print its
                ' first member even when that member matches strDL.
                nowState = 2 '---②
            End If
        Next cnti
        ' The text is returned as built, so a trailing space can remain when the last entries were
        ' suppressed as repeats.
        fstrJSLH = strJSL
    End Function
#End Region

#Region "fstrJSL"
    ''' <summary>
    ''' Plain-text form of fstrJSLH with no colour tags. The group branch is chosen by gintSenMeiflg
    ''' instead of gintSenflg, and gintCSVSenUchiflg can replace the member list with the group name
    ''' alone.
    ''' </summary>
    Public Function fstrJSL(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim strJSL As String = ""
        Dim intSTNo As Integer
        Dim intDLnum, icnt, iSNo, j, k, cnti As Integer
        Dim strDL As String = ""
        Dim Buidx As String = ""
        Dim nowState, preState, adno As Integer '---①
        Dim cntu As Integer
        Dim pt As Integer '20150820 選択数１の時

        '   授業出力
        preState = 0       '/add①
        nowState = 0       '/add①

        ' Same loop, separator and entry decoding as fstrJSLH: intNum(0) is the count, pt above 29
        ' marks a Sentaku group, and k is the jFlg position.
        For cnti = 1 To InNK.intNum(0)
            If cnti > 1 Then strJSL = Trim(strJSL) & " " '/ch /WQ1 /2011/11/18

            '/add 1番目の表示を追加する。Chenge INK(i+1)-->1
            intSTNo = InNK.intNum(cnti)
            pt = InNK2.intHOPT(cnti)
            adno = InNK2.intJnum(cnti)

            k = InNK.intKnum(cnti)


            If pt > 29 Then
                ' Consecutive entries of the same group print once, and single lessons never reset
                ' preState.
                If intSTNo <> preState Then '/add①
                    preState = intSTNo '/add①
                    If gintSenMeiflg = 1 Then
                        '//////***************ADD 2018/10/27
                        If gintCSVSenUchiflg = 0 Then
                            '//////***************ADD 2018/10/27

                            Select Case gintprnRYAKU '/WQ1 06/09/18 [Case gintprnRYAKU = 0:]
                                Case 0
                                    strJSL = strJSL & Trim(Sentaku(intSTNo).strName) & "("

                                    For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                        If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                            If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) Or nowState = 2 Then
                                                ' Each member gets a leading space, which the
                                                ' closing " )" matches, e.g. "G( Art Music )".
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1)) 'Change 1*-->1 '/cr
                                                strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) '/change②
                                                nowState = 1      '---②
                                            End If
                                        End If
                                    Next i
                                    strJSL = strJSL & " )" 'Change 1*-->1
                                Case 1
                                    strJSL = strJSL & Trim(Sentaku(intSTNo).strName1) & "("

                                    For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                        If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                            If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) Or nowState = 2 Then
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1))
                                                strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) '/ch②
                                                nowState = 1      '---②
                                            End If
                                        End If
                                    Next i
                                    strJSL = strJSL & " )"
                                Case 2
                                    strJSL = strJSL & Trim(Sentaku(intSTNo).strName2) & "("

                                    For i = 1 To Sentaku(intSTNo).intCRLTMAX
                                        If Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                            If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) Or nowState = 2 Then
                                                strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1))
                                                strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) '/ch②
                                                nowState = 1      '---②
                                            End If
                                        End If
                                    Next i
                                    strJSL = strJSL & " )" 'Change 1*-->1

                            End Select

                            '//////***************ADD 2018/10/27
                        Else
                            ' Otherwise only sPH followed by the group name is appended and no
                            ' members are listed. strDL is left unchanged, so the repeat check for
                            ' a later lesson still sees the name printed before this group.
                            Select Case gintprnRYAKU '/WQ1 06/09/18 [Case gintprnRYAKU = 0:]
                                Case 0
                                    strJSL = strJSL & sPH & Trim(Sentaku(intSTNo).strName)
                                Case 1
                                    strJSL = strJSL & sPH & Trim(Sentaku(intSTNo).strName1)
                                Case 2
                                    strJSL = strJSL & sPH & Trim(Sentaku(intSTNo).strName2)
                            End Select

                        End If
                        '//////***************ADD 2018/10/27
                    Else
                        For i = 1 To Sentaku(intSTNo).intCRLTMAX
                            Dim cnt As Integer '/add ①
                            cnt = -1
                            ' cnt stays -1 when cntFLG is outside 1 to 4.
                            Select Case cntFLG
                                Case 1
                                    cnt = Sentaku(intSTNo).CRLT(i).intC
                                Case 2
                                    cnt = Sentaku(intSTNo).CRLT(i).intR
                                Case 3
                                    cnt = Sentaku(intSTNo).CRLT(i).intL
                                Case 4
                                    cnt = Sentaku(intSTNo).CRLT(i).intT
                            End Select
                            Select Case gintprnRYAKU  '/WQ1 06/09/18[      -----つけたす
                                Case 0
                                    ' As in fstrJSLH, a member prints only when its selected field
                                    ' equals cntT and it is flagged at position k, with no group
                                    ' name or parentheses.
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) Or nowState = 2 Then
                                            strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName, intLetters, 1))
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName) '/ch
                                            nowState = 1      '---②
                                        End If
                                    End If
                                Case 1
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) Or nowState = 2 Then
                                            strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1, intLetters, 1))
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName1) '/ch
                                            nowState = 1 '---②
                                        End If
                                    End If
                                Case 2
                                    If cnt = cntT And Mid(Sentaku(intSTNo).CRLT(i).jFlg, k, 1) = "○" Then
                                        If strDL <> Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) Or nowState = 2 Then
                                            strJSL = strJSL & " " & Trim(fstrMoji(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2, intLetters, 1))
                                            strDL = Trim(Lesson(Sentaku(intSTNo).CRLT(i).intL).strName2) '/ch
                                            nowState = 1 '---②
                                        End If
                                    End If
                            End Select
                        Next i
                    End If
                End If '/add①
                ' Set even when the group was skipped, so the next single lesson always prints.
                nowState = 1 '---②
            Else
                Select Case gintprnRYAKU  '/WQ1 06/09/18[      <-----つけたす
                    Case 0
                        ' Printed unless it repeats the last name right after another single
                        ' lesson. No leading space is added, since the separator comes from the
                        ' top of the loop.
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName) <> strDL Or nowState = 1 Then
                            strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName, intLetters, 1)
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName) '/ch
                        End If
                    Case 1
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1) <> strDL Or nowState = 1 Then
                            strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1, intLetters, 1)
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName1) '/ch
                        End If
                    Case 2
                        If Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2) <> strDL Or nowState = 1 Then
                            strJSL = strJSL & fstrMoji(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2, intLetters, 1)
                            strDL = Trim(Lesson(JUGYO(InNK.intNum(cnti)).CRLT.intL).strName2) '/ch
                        End If
                End Select '/WQ1 06/09/18[  <-----つけたす()

                ' Lets the next group show its first member even when that member matches strDL.
                nowState = 2 '---②
            End If
        Next cnti
        ' The result may end with a space when the final entries were suppressed as repeats.
        fstrJSL = strJSL
    End Function
#End Region
End Module
