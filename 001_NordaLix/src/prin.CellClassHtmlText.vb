' Builds the text for one timetable cell by walking the lessons listed in InNK and joining their
' class names, each optionally wrapped in an HTML font tag coloured from the class's lngColor.
' Elective lessons are expanded from their Sentaku entry into the classes whose jFlg has ○ at the
' period position. Free lessons contribute the single class found through JUGYO. gintprnRYAKU
' selects the name form, and the global flags gintSenflg, gintSenClsflg and gintCColorFlg pick
' among the output paths. strPre and flg2 carry state from one lesson to the next so repeated
' names are dropped.
Option Explicit On

Partial Module prin

    ''' <summary>
    ''' Returns the joined cell text. InNK.intNum(0) holds the lesson count and indices 1 onward
    ''' hold the per-lesson values read from InNK and InNK2. cntT and cntFLG are only read in the
    ''' elective path where gintSenflg is not 1, to keep entries belonging to one class, room,
    ''' teacher or similar key.
    ''' </summary>
    Public Function fstrJSCH(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        Dim strKokugo As String = ""
        Dim strPre As String = ""
        Dim strHead As String = ""
        Dim strBody As String = ""
        Dim i As Integer
        Dim senNo As Integer
        Dim sitjk As Integer
        Dim intKnumk As Integer
        Dim sochi As Integer
        Dim intHoj As Integer
        Dim intJnumk As Integer
        Dim j As Integer
        ' Holds the Sentaku number of the last elective lesson that was expanded. An elective
        ' whose number equals this value is skipped, so consecutive lessons of the same elective
        ' print their classes once.
        Dim kflg As Integer = 0
        ' 0 before any output, 1 after an elective name is appended, and 2 after a free lesson. A
        ' repeated name is suppressed only when both outputs come from the same kind of lesson,
        ' because each kind forces output when flg2 shows the other kind came just before.
        Dim flg2 As Integer = 0

        '科目出力
        For i = 1 To InNK.intNum(0)

            ' Before every lesson after the first, trailing blanks are trimmed and one space is
            ' added. The result is never empty after the first lesson, which the empty check in
            ' the fixed-class path relies on.
            If i > 1 Then strKokugo = Trim(strKokugo) & " "

            ' Used as the Sentaku index in the elective path. The free path reads InNK.intNum(i)
            ' again to index JUGYO.
            senNo = InNK.intNum(i)
            sitjk = InNK2.intHOPT(i)             '選択授業(時間目)
            intJnumk = InNK2.intJnum(i)          '授業Ｎｏ
            ' Used below as a 1-based character position in each jFlg string. For example, 3 tests
            ' the third character of jFlg for ○.
            intKnumk = InNK.intKnum(i)           'コマ

            '＊＊＊＊＊　選択授業　＊＊＊＊＊
            If sitjk > 29 Then                   '選択

                ' Only lessons whose InNK2.intHOPT value is above 29 reach this point. An
                ' unchanged elective number means this elective was expanded by the previous
                ' elective lesson, so nothing more is added.
                If senNo <> kflg Then
                    kflg = senNo
                    ' With gintSenflg = 1, every marked class of the elective is printed whatever
                    ' cntT is. Otherwise only entries whose chosen key equals cntT are printed.
                    If gintSenflg = 1 Then
                        '全空選択科目の出力（講義形式）
                        Select Case gintprnRYAKU
                            ' gintprnRYAKU 0, 1 and 2 print strName, strName1 and strName2
                            ' respectively, and any other value adds nothing for electives.
                            Case 0

                                ' In this path each marked class is appended with a leading space.
                                ' Only a name equal to the one just printed is dropped, so the
                                ' same class can appear twice if another name comes between.
                                If gintSenClsflg = 0 Then
                                    'クラス数固定
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        ' An entry counts only when its jFlg has ○ at this
                                        ' lesson's period position.
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then

                                            ' flg2 = 2 means a free lesson came last, so the name
                                            ' is printed even if it matches strPre.
                                            If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName) Or flg2 = 2 Then
                                                ' With colour on, the trimmed name is placed inside
                                                ' a font tag whose colour comes from fstrRGBbColor
                                                ' of the class's lngColor.
                                                If 定義.gintCColorFlg = 1 Then
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, intLetters, 1)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, intLetters, 1))
                                                End If
                                                ' strPre is stored trimmed because the comparisons
                                                ' above trim the candidate name too.
                                                strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName)
                                                flg2 = 1
                                            End If
                                        End If
                                    Next sochi
                                Else
                                    ' Here names go through fstrSepa and fstrHead instead of being
                                    ' space-joined. Each class is printed once per elective even
                                    ' when it appears in several entries.
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        ' Only a marked entry is taken. While flg2 is 2 its name
                                        ' is not checked, and flg2 drops to 1 once one is taken.
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" And (strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName) Or flg2 = 2) Then
                                            ' strHead is set once per call, from the previously
                                            ' printed name and the first new name after it, and is
                                            ' reused for every later name.
                                            If strHead = "" And strPre <> "" Then strHead = fstrSepa(strPre, Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName)
                                            ' strKokugo is empty only before anything is appended
                                            ' during the first lesson, so only that first name is
                                            ' built with fstrMoji and gintLetters.
                                            If strKokugo = "" Then
                                                strBody = fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, gintLetters, 1)
                                            Else
                                                ' The name is shaped with fstrHead using the shared
                                                ' strHead. It is then cleared if an earlier entry of
                                                ' this elective has the same class and is also
                                                ' marked for this period.
                                                strBody = fstrHead(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, strHead)
                                                For j = 1 To sochi - 1
                                                    ' Example: entries 1 and 3 both have intC = 4 and ○
                                                    ' at the period. Entry 3 finds j = 1, so strBody
                                                    ' becomes empty and class 4 is not printed again.
                                                    If Sentaku(senNo).CRLT(sochi).intC = Sentaku(senNo).CRLT(j).intC And Mid(Sentaku(senNo).CRLT(j).jFlg, intKnumk, 1) = "○" Then
                                                        strBody = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            ' Marks the last output as elective and records the
                                            ' name, even when strBody was cleared, so later
                                            ' entries compare against this class.
                                            flg2 = 1
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName)
                                            If 定義.gintCColorFlg = 1 Then
                                                ' A leading 、 is moved outside the font tag so the
                                                ' separator is not coloured, and a space is added
                                                ' after it.
                                                If Microsoft.VisualBasic.Left(strBody, 1) = "、" Then
                                                    strKokugo = strKokugo & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(Mid(strBody, 2)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(strBody) & "</font>"
                                                End If
                                            Else
                                                ' No space is added here, so any separator must
                                                ' already be inside strBody or come from the space
                                                ' added per lesson.
                                                strKokugo = strKokugo & Trim(strBody)
                                            End If
                                        End If
                                    Next sochi
                                End If

                            ' Same two paths as Case 0, using the class's strName1 for printing
                            ' and for the repeat checks.
                            Case 1
                                '略称
                                If gintSenClsflg = 0 Then
                                    'クラス数固定
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then
                                            If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1) Or flg2 = 2 Then
                                                If 定義.gintCColorFlg = 1 Then
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, intLetters, 1)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, intLetters, 1))
                                                End If
                                                strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1)
                                                flg2 = 1
                                            End If
                                        End If
                                    Next sochi
                                Else
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" And (strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1) Or flg2 = 2) Then
                                            ' strHead is still computed at most once per call,
                                            ' here from strName1 values.
                                            If strHead = "" And strPre <> "" Then strHead = fstrSepa(strPre, Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1)
                                            If strKokugo = "" Then
                                                strBody = fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, gintLetters, 1)
                                            Else
                                                strBody = fstrHead(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, strHead)
                                                For j = 1 To sochi - 1
                                                    If Sentaku(senNo).CRLT(sochi).intC = Sentaku(senNo).CRLT(j).intC And Mid(Sentaku(senNo).CRLT(j).jFlg, intKnumk, 1) = "○" Then
                                                        strBody = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            flg2 = 1
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1)
                                            If 定義.gintCColorFlg = 1 Then
                                                If Microsoft.VisualBasic.Left(strBody, 1) = "、" Then
                                                    strKokugo = strKokugo & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(Mid(strBody, 2)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(strBody) & "</font>"
                                                End If
                                            Else
                                                strKokugo = strKokugo & Trim(strBody)
                                            End If
                                        End If
                                    Next sochi
                                End If

                            ' Same two paths as Case 0, using strName2.
                            Case 2
                                If gintSenClsflg = 0 Then
                                    'クラス数固定
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then
                                            If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2) Or flg2 = 2 Then
                                                If 定義.gintCColorFlg = 1 Then
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, intLetters, 1)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, intLetters, 1))
                                                End If
                                                strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2)
                                                flg2 = 1
                                            End If
                                        End If
                                    Next sochi
                                Else
                                    For sochi = 1 To Sentaku(senNo).intCRLTMAX
                                        If Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" And (strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2) Or flg2 = 2) Then
                                            ' strHead is still computed at most once per call,
                                            ' here from strName2 values.
                                            If strHead = "" And strPre <> "" Then strHead = fstrSepa(strPre, Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2)
                                            If strKokugo = "" Then
                                                strBody = fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, gintLetters, 1)
                                            Else
                                                strBody = fstrHead(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, strHead)
                                                For j = 1 To sochi - 1
                                                    If Sentaku(senNo).CRLT(sochi).intC = Sentaku(senNo).CRLT(j).intC And Mid(Sentaku(senNo).CRLT(j).jFlg, intKnumk, 1) = "○" Then
                                                        strBody = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            flg2 = 1
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2)
                                            If 定義.gintCColorFlg = 1 Then
                                                If Microsoft.VisualBasic.Left(strBody, 1) = "、" Then
                                                    strKokugo = strKokugo & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(Mid(strBody, 2)) & "</font>"
                                                Else
                                                    strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(strBody) & "</font>"
                                                End If
                                            Else
                                                strKokugo = strKokugo & Trim(strBody)
                                            End If
                                        End If
                                    Next sochi
                                End If

                        End Select

                    Else
                        '選択科目の出力
                        For sochi = 1 To Sentaku(senNo).intCRLTMAX
                            ' Reset for every entry so a cntFLG outside 1 to 4 leaves -1, and the
                            ' entry then matches only when cntT is -1.
                            intHoj = -1         'クラスゼロの場合に使用
                            ' cntFLG picks which field of the entry is compared with cntT: 1 intC,
                            ' 2 intR, 3 intL, 4 intT.
                            Select Case cntFLG
                                Case 1
                                    intHoj = Sentaku(senNo).CRLT(sochi).intC
                                Case 2
                                    intHoj = Sentaku(senNo).CRLT(sochi).intR
                                Case 3
                                    intHoj = Sentaku(senNo).CRLT(sochi).intL
                                Case 4
                                    intHoj = Sentaku(senNo).CRLT(sochi).intT
                            End Select

                            '略称、名称
                            Select Case gintprnRYAKU
                                ' Only entries that match cntT and are marked for this period are
                                ' printed, with the same repeat rule as the fixed-class path.
                                Case 0
                                    '<font color=《color》>《文字列》</font> 
                                    If intHoj = cntT And Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then
                                        If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName) Or flg2 = 2 Then
                                            If 定義.gintCColorFlg = 1 Then
                                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName, intLetters, 1))
                                            End If
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName)
                                            flg2 = 1
                                        End If

                                    End If
                                Case 1
                                    ' Same filter and repeat rule as Case 0, using strName1.
                                    If intHoj = cntT And Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then
                                        If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1) Or flg2 = 2 Then
                                            If 定義.gintCColorFlg = 1 Then
                                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1, intLetters, 1))
                                            End If
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName1)
                                            flg2 = 1
                                        End If
                                    End If
                                Case 2
                                    ' Same filter and repeat rule as Case 0, using strName2.
                                    If intHoj = cntT And Mid(Sentaku(senNo).CRLT(sochi).jFlg, intKnumk, 1) = "○" Then
                                        If strPre <> Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2) Or flg2 = 2 Then
                                            If 定義.gintCColorFlg = 1 Then
                                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strKokugo = strKokugo & " " & Trim(fstrMoji(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2, intLetters, 1))
                                            End If
                                            strPre = Trim(Class_Renamed(Sentaku(senNo).CRLT(sochi).intC).strName2)
                                            flg2 = 1
                                        End If
                                    End If
                            End Select
                        Next sochi
                    End If
                End If

                '＊＊＊＊＊　自由選択授業　＊＊＊＊＊
            Else
                '自由選択科目の出力
                '講義形式
                Select Case gintprnRYAKU
                    ' Free lessons name one class through JUGYO(...).CRLT.intC. The chosen name
                    ' form follows gintprnRYAKU in the same way as for electives.
                    Case 0
                        '自由科目
                        '<font color=《color》>《文字列》</font>

                        If Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName) <> strPre Or flg2 = 1 Then
                            If 定義.gintCColorFlg = 1 Then
                                ' Unlike the elective paths, the fstrMoji result is appended
                                ' without Trim, so its own padding stays in the text.
                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName, intLetters, 1) & "</font>"
                            Else
                                strKokugo = strKokugo & " " & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName, intLetters, 1)
                            End If
                            ' strPre is stored trimmed, matching the trimmed comparison above.
                            ' Only a free lesson with the same name directly after another free
                            ' lesson is dropped.
                            strPre = Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName)
                        End If
                    Case 1
                        ' A different name, or flg2 = 1 because an elective was printed last,
                        ' causes strName1 to be appended.
                        If Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName1) <> strPre Or flg2 = 1 Then
                            If 定義.gintCColorFlg = 1 Then
                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName1, intLetters, 1) & "</font>"
                            Else
                                strKokugo = strKokugo & " " & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName1, intLetters, 1)
                            End If
                            strPre = Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName1)
                        End If
                    Case 2
                        ' A different name, or flg2 = 1 because an elective was printed last,
                        ' causes strName2 to be appended.
                        If Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName2) <> strPre Or flg2 = 1 Then
                            If 定義.gintCColorFlg = 1 Then
                                strKokugo = strKokugo & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName2, intLetters, 1) & "</font>"
                            Else
                                strKokugo = strKokugo & " " & fstrMoji(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName2, intLetters, 1)
                            End If
                            strPre = Trim(Class_Renamed(JUGYO(InNK.intNum(i)).CRLT.intC).strName2)
                        End If
                End Select
                ' Set after every free lesson, even when nothing was appended. This lets the next
                ' elective print its names without checking for a repeat.
                flg2 = 2
            End If
        Next i

        ' The text is returned as built, with no final trim, so a leading or inner double space
        ' from the separators may remain.
        fstrJSCH = strKokugo
    End Function

End Module
