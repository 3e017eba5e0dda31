' Builds display names for elective slots, looks up lesson and class codes in regular and elective
' lessons, and saves two groups of settings through the VB registry functions GetSetting and
' SaveSetting under the application name nordaLixT. The name and lookup functions read the shared
' Sentaku, Lesson and JUGYO arrays. They pick elective entries by the mark ○ at the period's
' position in each entry's jFlg string. sJIDLoad and sJIDSave keep the gstrAtoB pairs and their
' count gintAtoBMAX in section OPTJID. subSetOptReg writes the option globals to a profile section
' named OPTION plus gstrOptReg, and subGetOptReg reads that profile back and copies it into the
' plain OPTION section, so gstrOptReg must be set before either is called.
Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic
Partial Module MainAndSub
    '
    ' **************************************************
    '   新選択科目名を返す
    '   ByRef SS As Integer 科目コード
    '   ByRef Jnum As Integer 時限
    '   ByRef TT As Integer 講師コード
    '   ByRef CC As Integer クラスコード
    '   ByRef RR As Integer 教室コード
    '   
    '   Return fstrSSName 科目名
    ' **************************************************
    '
    Function fstrSSName(ByRef SS As Integer, _
                        ByRef Jnum As Integer, _
                        ByRef TT As Integer, _
                        ByRef CC As Integer, _
                        ByRef RR As Integer) As String
        ' The result starts as the trimmed elective name and is replaced only when at least one
        ' matching entry yields a lesson name; the lesson names of all matching entries active in
        ' the period are then joined with 、.
        Dim tempSTR As String     '一時利用
        Dim JMei As String        '授業名
        Dim CRLN As String        '組み合わせ用
        Dim i As Integer
        Dim J As Integer
        '
        fstrSSName = Trim(Sentaku(SS).strName)    '選択科目名で初期化
        ' A non-positive name mode or period, or no positive teacher, class or room code, returns
        ' the plain elective name without scanning any entries.
        If gintSSName <= 0 Or Jnum <= 0 Or (TT <= 0 And CC <= 0 And RR <= 0) Then
            Exit Function
        End If
        ' CRLN collects the joined lesson names; it stays empty when no entry matches, which the
        ' final check uses.
        CRLN = ""
        With Sentaku(SS)
            ' Entries 1 to intCRLTMAX are scanned, and an entry counts for period Jnum only when
            ' the Jnum-th character of its jFlg string is ○, so Jnum = 3 tests the third
            ' character.
            For i = 1 To .intCRLTMAX
                '同時対象となる授業を教師、クラス、教室毎に取得
                If Mid(.CRLT(i).jFlg, Jnum, 1) <> "○" Then Continue For
                ' Only one kind of code filters a call: a teacher code within 1 to gintTeach wins,
                ' else a class code within 1 to gintClass, else a room code within 1 to gintRoom.
                ' So TT = 3 with CC = 5 filters by teacher 3 alone, while an out-of-range TT falls
                ' through to the class test.
                If TT > 0 And TT <= gintTeach Then
                    '教師授業取得
                    If TT = .CRLT(i).intT Then
                        ' J is the entry's lesson index, and gintSSName picks which name of that
                        ' lesson is shown: 1 reads strName, 2 strName1 and 3 strName2.
                        J = .CRLT(i).intL
                        '教科領域・授業種類・その他により授業名決定
                        Select Case gintSSName
                            Case 1   '教科【全て】
                                tempSTR = Trim(Lesson(J).strName)
                            Case 2   '教科【教科領域】
                                tempSTR = Trim(Lesson(J).strName1)
                            Case 3   '教科【授業種類】
                                tempSTR = Trim(Lesson(J).strName2)
                        End Select
                        '選択科目名の文字列追加
                        If CRLN = "" Then
                            CRLN = tempSTR
                        Else
                            ' InStr tests containment, so a name already present anywhere in CRLN,
                            ' even inside a longer name, is not added again; entries giving 国語,
                            ' 数学, 国語 produce 国語、数学.
                            If InStr(1, CRLN, Trim(tempSTR)) <= 0 Then
                                CRLN = CRLN & "、" & tempSTR
                            End If
                        End If
                    End If
                ElseIf CC > 0 And CC <= gintClass Then
                    'クラス授業取得
                    If CC = .CRLT(i).intC Then
                        J = .CRLT(i).intL
                        '教科領域・授業種類・その他により授業名決定
                        Select Case gintSSName
                            Case 1   '教科【全て】
                                tempSTR = Trim(Lesson(J).strName)
                            Case 2   '教科【教科領域】
                                tempSTR = Trim(Lesson(J).strName1)
                            Case 3   '教科【授業種類】
                                tempSTR = Trim(Lesson(J).strName2)
                        End Select
                        '選択科目名の文字列追加
                        If CRLN = "" Then
                            CRLN = tempSTR
                        Else
                            If InStr(1, CRLN, Trim(tempSTR)) <= 0 Then
                                CRLN = CRLN & "、" & tempSTR
                            End If
                        End If
                    End If
                ElseIf RR > 0 And RR <= gintRoom Then
                    '教室授業取得
                    If RR = .CRLT(i).intR Then
                        J = .CRLT(i).intL
                        '教科領域・授業種類・その他により授業名決定
                        Select Case gintSSName
                            Case 1   '教科【全て】
                                tempSTR = Trim(Lesson(J).strName)
                            Case 2   '教科【教科領域】
                                tempSTR = Trim(Lesson(J).strName1)
                            Case 3   '教科【授業種類】
                                tempSTR = Trim(Lesson(J).strName2)
                        End Select
                        '選択科目名の文字列追加
                        If CRLN = "" Then
                            CRLN = tempSTR
                        Else
                            If InStr(1, CRLN, Trim(tempSTR)) <= 0 Then
                                CRLN = CRLN & "、" & tempSTR
                            End If
                        End If
                    End If

                End If
            Next i
        End With
        ' When CRLN is empty because no entry matched, the elective name set at the start remains
        ' the result.
        If CRLN <> "" Then
            fstrSSName = CRLN
            Exit Function
        End If
    End Function  'fstrSSName
    '
    'DBLCheck()
    '入力   intFlg(x)
    '      intFlg(x)に重複がある場合!!
    Sub sDBLCheck(ByRef intFlg)
        ' intFlg is untyped and indexed 0 to 4: slots 1 to 4 hold codes, and slot 0 receives the
        ' count of distinct positive codes left after later duplicates are zeroed.
        Dim i As Integer
        Dim j As Integer
        Dim cnt As Integer
        ' With On Error Resume Next any failing element access or comparison is skipped rather
        ' than raised, and Err.Clear at the end drops whatever error was recorded.
        On Error Resume Next
        cnt = 0
        ' Each positive slot j is counted once and every other slot holding the same code is set
        ' to 0, so the first occurrence survives and later copies are neither kept nor counted;
        ' slots 1 to 4 holding 3, 5, 3, 0 become 3, 5, 0, 0 and slot 0 becomes 2.
        For j = 1 To 4
            If intFlg(j) > 0 Then
                cnt = cnt + 1
                For i = 1 To 4
                    If i <> j Then
                        If intFlg(j) = intFlg(i) Then
                            intFlg(i) = 0
                        End If
                    End If
                Next i
            End If
        Next j
        ' Either way slot 0 ends equal to cnt; the comparison only avoids a write when it already
        ' holds the count.
        If intFlg(0) <> cnt Then
            intFlg(0) = cnt
        End If
        Err.Clear()
    End Sub
    'JysOPTIONに登録する科目、またはクラスのID
    Sub sJIDLoad()
        ' Loads gintAtoBMAX pairs from section OPTJID into rows 1 to gintAtoBMAX of gstrAtoB,
        ' column 1 from key strA<n> and column 2 from key strB<n>; for row 3 the keys are strA3
        ' and strB3.
        Dim i As Integer
        Dim strj As String
        Dim strCN As String
        ' A missing count reads as 0 and loads no rows; a stored count that is not numeric or
        ' exceeds the Short range makes CShort throw.
        gintAtoBMAX = CShort(GetSetting("nordaLixT", "OPTJID", "AtoBMAX", CStr(0)))
        ' The whole array is cleared first so rows beyond the new count keep no earlier pairs;
        ' gstrAtoB must already have at least gintAtoBMAX + 1 rows.
        Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
        For i = 1 To gintAtoBMAX
            strj = Trim(CStr(i))
            ' A missing key yields an empty string, so an absent half of a pair loads as empty
            ' text.
            strCN = GetSetting("nordaLixT", "OPTJID", "strA" + strj, "")
            gstrAtoB(i, 1) = strCN
            strCN = GetSetting("nordaLixT", "OPTJID", "strB" + strj, "")
            gstrAtoB(i, 2) = strCN
        Next i
    End Sub
    ''' <summary>
    ''' Writes gintAtoBMAX and then each pair in the same key layout that sJIDLoad reads.
    ''' </summary>
    Sub sJIDSave()
        Dim strj As String
        Dim i As Integer
        Dim strCN As String
        SaveSetting("nordaLixT", "OPTJID", "AtoBMAX", CStr(gintAtoBMAX))
        For i = 1 To gintAtoBMAX
            strj = Trim(CStr(i))
            strCN = gstrAtoB(i, 1)           '教科名
            ' A Nothing entry is skipped, so its registry key keeps any earlier value; keys
            ' numbered above the new count stay in place, but sJIDLoad never reads past the stored
            ' count.
            If strCN IsNot Nothing Then SaveSetting("nordaLixT", "OPTJID", "strA" + strj, strCN)
            '
            strCN = gstrAtoB(i, 2)           '教科名
            If strCN IsNot Nothing Then SaveSetting("nordaLixT", "OPTJID", "strB" + strj, strCN)
        Next i
    End Sub
    ''' <summary>
    ''' Returns a lesson code (intL), or 0 when nothing matches. With hOPT below 30, JJ indexes
    ''' JUGYO and the entry's single intL is returned. Otherwise JJ indexes Sentaku, and the first
    ''' entry active in period Jnum whose class (CRLflg 1), room (2) or teacher (4) code equals
    ''' iCRLNo supplies the result.
    ''' </summary>
    Function intLLgetin(ByRef JJ As Integer, _
                        ByRef hOPT As Object, _
                        ByRef Jnum As Integer, _
                        ByRef knum As Integer, _
                        ByRef CRLflg As Integer, _
                        ByRef iCRLNo As Integer) As Integer
        Dim i As Integer
        intLLgetin = 0
        ' hOPT is declared as Object, so this comparison is resolved at run time from whatever
        ' value is passed.
        If hOPT < 30 Then
            If JJ <= gintJyugyo And JJ > 0 Then
                '1年〜4年のコードは教科コード
                intLLgetin = JUGYO(JJ).CRLT.intL
            End If
        Else
            ' JJ outside 1 to gintSJyugyo, or a CRLflg other than 1, 2 or 4, leaves the result at
            ' 0.
            If JJ <= gintSJyugyo And JJ > 0 Then
                For i = 1 To Sentaku(JJ).intCRLTMAX
                    If Mid(Sentaku(JJ).CRLT(i).jFlg, Jnum, 1) <> "○" Then Continue For
                    ' Exit For makes the first matching entry in scan order win when several
                    ' entries match the same code.
                    Select Case CRLflg
                        Case 1   'クラス
                            If Sentaku(JJ).CRLT(i).intC = iCRLNo Then
                                intLLgetin = Sentaku(JJ).CRLT(i).intL
                                Exit For
                            End If
                        Case 2   '教室
                            If Sentaku(JJ).CRLT(i).intR = iCRLNo Then
                                intLLgetin = Sentaku(JJ).CRLT(i).intL
                                Exit For
                            End If
                        Case 4   '教師
                            If Sentaku(JJ).CRLT(i).intT = iCRLNo Then
                                intLLgetin = Sentaku(JJ).CRLT(i).intL
                                Exit For
                            End If
                    End Select
                Next i
            End If 'IF JJ <= gintSJyugyo And JJ > 0 Then
        End If
    End Function
    ''' <summary>
    ''' Works like intLLgetin but returns a class code (intC): below hOPT 30 it reads
    ''' JUGYO(JJ).CRLT.intC. For electives it matches iCRLNo against the room (CRLflg 2), lesson (3)
    ''' or teacher (4) code; flag 1 is not handled here and yields 0.
    ''' </summary>
    Function intCCgetin(ByRef JJ As Integer, _
                        ByRef hOPT As Object, _
                        ByRef Jnum As Integer, _
                        ByRef knum As Integer, _
                        ByRef CRLflg As Integer, _
                        ByRef iCRLNo As Integer) As Integer
        Dim i As Integer
        intCCgetin = 0
        If hOPT < 30 Then
            If JJ <= gintJyugyo And JJ > 0 Then
                '1年〜4年のコードは教科コード
                intCCgetin = JUGYO(JJ).CRLT.intC
            End If
        Else
            ' JJ outside 1 to gintSJyugyo leaves the result at 0, as does an entry list where no
            ' active entry matches.
            If JJ <= gintSJyugyo And JJ > 0 Then

                For i = 1 To Sentaku(JJ).intCRLTMAX
                    If Mid(Sentaku(JJ).CRLT(i).jFlg, Jnum, 1) <> "○" Then Continue For
                    Select Case CRLflg
                        Case 2   '教室
                            If Sentaku(JJ).CRLT(i).intR = iCRLNo Then
                                intCCgetin = Sentaku(JJ).CRLT(i).intC
                                Exit For
                            End If
                        Case 3   '授業
                            If Sentaku(JJ).CRLT(i).intL = iCRLNo Then
                                intCCgetin = Sentaku(JJ).CRLT(i).intC
                                Exit For
                            End If
                        Case 4   '教師
                            If Sentaku(JJ).CRLT(i).intT = iCRLNo Then
                                intCCgetin = Sentaku(JJ).CRLT(i).intC
                                Exit For
                            End If
                    End Select
                Next i 'For i = 1 To Sentaku(JJ).intCRLTMAX

            End If  'If JJ <= gintSJyugyo And JJ > 0 Then
        End If
    End Function
    ''' <summary>
    ''' Writes every option global as text into section OPTION plus gstrOptReg, so with gstrOptReg =
    ''' "2" the section is OPTION2; SetteiName, which subGetOptReg reads from the same section, is
    ''' not written here.
    ''' </summary>
    Sub subSetOptReg()
        'DHⅠ
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "SIKO", CStr(gintSIKO))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJI", CStr(gintONAJI))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJIJS", CStr(gintONAJIJS))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJIJSEN", CStr(gintONAJIJSEN))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "ABC", CStr(gintABC))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "NOTNDM", CStr(gintNoTndm))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMAX", CStr(gintOPTMAX))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTREN", CStr(gintOPTREN))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTRENBRK", CStr(gintOPTRENBRK))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPT1JKN", CStr(gintOPT1JKN))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPT1JKI", CStr(gintOPT1JKI))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTGOZEN", CStr(gintOPTGOZEN))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTTCLSREN", CStr(gintTCLSRen))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTYOKO", CStr(gintOPTYOKO))
        gintMASK.Initialize()
        ' The mask array is stored as one string through fstriNMComp, and subGetOptReg turns it
        ' back with fstriNMExpand, so the two must stay paired.
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMASK", (fstriNMComp(gintMASK)))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMASKT", CStr(gintTeachMASK))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "SMASK", CStr(gintSMASK))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OBIFLG", CStr(gintOBIFLG))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "NIDOBI", CStr(gintNIDOBI))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OSIDASI", CStr(gintOSIDASI))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OSIDASIR", CStr(gintOSIDASIRoom))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "TEIAN", CStr(gintTEIAN))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTCHOU", CStr(gintOPTCHO))
        SaveSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTTRYLIMIT", CStr(gintTryLIMIT))
    End Sub
    ''' <summary>
    ''' Each value uses its current global as the default, so a missing key leaves that global
    ''' unchanged; the mask defaults to "0" and the settings name to an empty string. A stored value
    ''' that is not numeric or lies outside the Short range makes CShort throw, and the keys after
    ''' it are not read.
    ''' </summary>
    Sub subGetOptReg()
        'DHⅠ
        gintSIKO = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "SIKO", CStr(gintSIKO)))
        gintONAJI = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJI", CStr(gintONAJI)))
        gintONAJIJS = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJIJS", CStr(gintONAJIJS)))
        gintONAJIJSEN = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "ONAJIJSEN", CStr(gintONAJIJSEN)))
        gintABC = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "ABC", CStr(gintABC)))
        gintNoTndm = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "NOTNDM", CStr(gintNoTndm)))
        gintOPTMAX = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMAX", CStr(gintOPTMAX)))
        gintOPTREN = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTREN", CStr(gintOPTREN)))
        gintOPTRENBRK = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTRENBRK", CStr(gintOPTRENBRK)))
        gintOPT1JKN = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPT1JKN", CStr(gintOPT1JKN)))
        gintOPT1JKI = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPT1JKI", CStr(gintOPT1JKI)))
        gintOPTGOZEN = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTGOZEN", CStr(gintOPTGOZEN)))
        gintTCLSRen = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTTCLSREN", CStr(gintTCLSRen)))
        gintOPTYOKO = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTYOKO", CStr(gintOPTYOKO)))
        gintMASK = fstriNMExpand(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMASK", "0"))
        gintTeachMASK = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTMASKT", CStr(gintTeachMASK)))
        gintSMASK = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "SMASK", CStr(gintSMASK)))
        gintOBIFLG = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OBIFLG", CStr(gintOBIFLG)))
        gintNIDOBI = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "NIDOBI", CStr(gintNIDOBI)))
        gintOSIDASI = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OSIDASI", CStr(gintOSIDASI)))
        gintOSIDASIRoom = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OSIDASIR", CStr(gintOSIDASIRoom)))
        gintTEIAN = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "TEIAN", CStr(gintTEIAN)))
        gintOPTCHO = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTCHOU", CStr(gintOPTCHO)))
        gintTryLIMIT = CShort(GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "OPTTRYLIMIT", CStr(gintTryLIMIT)))
        ' The settings name is only read here; neither save routine in this module writes it.
        gstrOptionSettei = GetSetting("nordaLixT", ("OPTION" + gstrOptReg), "SetteiName", "")

        ' The loaded values are then copied into the plain OPTION section, which afterwards holds
        ' the same values as the profile just read; SetteiName is not copied.
        SaveSetting("nordaLixT", "OPTION", "SIKO", CStr(gintSIKO))
        SaveSetting("nordaLixT", "OPTION", "ONAJI", CStr(gintONAJI))
        SaveSetting("nordaLixT", "OPTION", "ONAJIJS", CStr(gintONAJIJS))
        SaveSetting("nordaLixT", "OPTION", "ONAJIJSEN", CStr(gintONAJIJSEN))
        SaveSetting("nordaLixT", "OPTION", "ABC", CStr(gintABC))
        SaveSetting("nordaLixT", "OPTION", "NOTNDM", CStr(gintNoTndm))
        SaveSetting("nordaLixT", "OPTION", "OPTMAX", CStr(gintOPTMAX))
        SaveSetting("nordaLixT", "OPTION", "OPTREN", CStr(gintOPTREN))
        SaveSetting("nordaLixT", "OPTION", "OPTRENBRK", CStr(gintOPTRENBRK))
        SaveSetting("nordaLixT", "OPTION", "OPT1JKN", CStr(gintOPT1JKN))
        SaveSetting("nordaLixT", "OPTION", "OPT1JKI", CStr(gintOPT1JKI))
        SaveSetting("nordaLixT", "OPTION", "OPTGOZEN", CStr(gintOPTGOZEN))
        SaveSetting("nordaLixT", "OPTION", "OPTTCLSREN", CStr(gintTCLSRen))
        SaveSetting("nordaLixT", "OPTION", "OPTYOKO", CStr(gintOPTYOKO))
        ' The mask is compressed again with fstriNMComp so the plain section stores it in the same
        ' string form as the profile section.
        SaveSetting("nordaLixT", "OPTION", "OPTMASK", (fstriNMComp(gintMASK)))
        SaveSetting("nordaLixT", "OPTION", "OPTMASKT", CStr(gintTeachMASK))
        SaveSetting("nordaLixT", "OPTION", "SMASK", CStr(gintSMASK))
        SaveSetting("nordaLixT", "OPTION", "OBIFLG", CStr(gintOBIFLG))
        SaveSetting("nordaLixT", "OPTION", "NIDOBI", CStr(gintNIDOBI))
        SaveSetting("nordaLixT", "OPTION", "OSIDASI", CStr(gintOSIDASI))
        SaveSetting("nordaLixT", "OPTION", "OSIDASIR", CStr(gintOSIDASIRoom))
        SaveSetting("nordaLixT", "OPTION", "TEIAN", CStr(gintTEIAN))
        SaveSetting("nordaLixT", "OPTION", "OPTCHOU", CStr(gintOPTCHO))
        SaveSetting("nordaLixT", "OPTION", "OPTTRYLIMIT", CStr(gintTryLIMIT))
    End Sub

End Module
