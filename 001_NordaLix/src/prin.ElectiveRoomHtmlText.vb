' Builds the text for one table cell from the entry list of one Sentaku record. It keeps only the
' entries whose jFlg string has "○" at a given character position. For each kept entry it joins
' the Room name that the entry points to, and it can wrap each name in an HTML font tag coloured
' from that room's lngColor. Global flags choose the path: gintSenflg picks between listing every
' marked entry and listing only entries whose chosen index equals cntT. gintSenClsflg switches the
' listing path to a cross-table form with shortened names, and gintprnRYAKU selects strName,
' strName1 or strName2. Shortening and colour conversion are done by fstrMoji, fstrSepa, fstrHead
' and fstrRGBbColor.
Option Strict Off

Partial Module prin
    '=======================================================================
    '機能:コード番号の順にソートされた科目表から科目名を呼び出し表示(V3)
    '      クロス選定表の場合、名前は同じで選択行のみ名前を表示
    '      複数選択の場合、空白で区切り表示 2016.01.01 add
    '引数:InNK     入力 構造体
    '出力:なし
    '=======================================================================
    Function fstrSRH(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        ' i walks Sentaku(s_pt).CRLT from 1 to intCRLTMAX, so a count of 0 appends nothing; ckoma
        ' holds the entry value that the single-selection path compares with cntT.
        Dim i, ckoma As Integer
        Dim s_pt, c_pt As Integer
        ' stmp holds the trimmed name last handled, so a name equal to the one before it is
        ' skipped; Tmp_tbl1 is the shortening rule, computed once per call in the cross-table
        ' path; Tmp_tbl2 is the text of the current name before it is appended.
        Dim stmp, Tmp_tbl1, Tmp_tbl2 As String
        Dim chkNum As Integer

        ' Only element 1 of InNK.intNum and of InNK.intKnum is read: the first selects the Sentaku
        ' record and the second is the position tested in each jFlg string.
        s_pt = InNK.intNum(1)
        ' c_pt must be at least 1, or Mid raises an error; a position past the end of jFlg gives
        ' an empty string, so that entry counts as unmarked.
        c_pt = InNK.intKnum(1)
        ' The result starts empty, so it stays empty when nothing matches or when gintprnRYAKU is
        ' not 0, 1 or 2.
        fstrSRH = ""
        stmp = ""
        Tmp_tbl1 = "" '2【変更】 2016.04 ===========================

        Tmp_tbl2 = "" '2【変更】 2016.04 ===========================


        '複数(空白区切り)
        ' add 2016.01.01
        If gintSenflg = 1 Then
            '全名、略称、短縮
            ' add 2016.01.01
            Select Case gintprnRYAKU
                ' The three cases repeat the same two branches and differ only in which Room name
                ' field they read, so a change to one case normally has to be copied to the other
                ' two.
                Case 0 '全名
                    If gintSenClsflg = 0 Then
                        '全名・複数
                        ' add 2016.01.01

                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            ' Only entries marked "○" at position c_pt are listed.
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                                ' Duplicates are checked only against the previous appended name:
                                ' names A, A, B give " A B", but A, B, A give " A B A".
                                If stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName) Then
                                    '異なった科目のみ処理 add 2016.01.01
                                    If gintRColorFlg = 1 Then
                                        'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName, intLetters, 1)) & "</font>"
                                    Else
                                        ' Each name is preceded by one space, so a non-empty
                                        ' result starts with a space; this path passes intLetters
                                        ' to fstrMoji, while the cross-table path passes
                                        ' gintLetters.
                                        fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName, intLetters, 1))
                                    End If
                                    ' stmp changes only when a name is appended, so it always
                                    ' holds the last name written.
                                    stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName)
                                End If
                            End If
                        Next i
                    Else
                        '全名・クロス表
                        fstrSRH = " " 'クロス表はコード順でないので頭に空白を入れる
                        ' The result is seeded with one space, and the comparison with that seed
                        ' below is how the loop tells that nothing has been appended yet.
                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            ' The mark test and the previous-name test are joined here, so a
                            ' repeat of the previous name is dropped before any shortening runs.
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" And stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName) Then
                                '異なった科目のみ処理
                                If Tmp_tbl1 = "" And stmp <> "" Then
                                    '前科目名がなくコード順でないときは科目名は省略することを設定する
                                    Tmp_tbl1 = fstrSepa(stmp, Room(Sentaku(s_pt).CRLT(i).intR).strName)
                                End If
                                ' Tmp_tbl1 was set just above, once, by fstrSepa from the first
                                ' and second distinct names, and fstrHead reuses it for every
                                ' later name; while the result is still the seed, the name is
                                ' written whole through fstrMoji; in the plain branch, a first
                                ' name that trims to empty leaves the seed in place, so the next
                                ' name is again treated as the first.
                                If fstrSRH = " " Then '先頭(複数科目は"、"無し)
                                    Tmp_tbl2 = fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName, gintLetters, 1)
                                Else
                                    '科目名の省略
                                    Tmp_tbl2 = fstrHead(Room(Sentaku(s_pt).CRLT(i).intR).strName, Tmp_tbl1)
                                    ' Scans every earlier entry, marked or not, and blanks the
                                    ' text if the same Room index already occurred, so a room
                                    ' appears once even when its entries are not next to each
                                    ' other; with intR values 5, 7, 5, the third entry is blanked.
                                    For chkNum = 1 To i - 1
                                        If Sentaku(s_pt).CRLT(i).intR = Sentaku(s_pt).CRLT(chkNum).intR Then
                                            Tmp_tbl2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName)
                                ' With colour on, a leading "、" returned by fstrHead is placed
                                ' before the font tag with a space after it, so the separator
                                ' stays outside the colour; otherwise a space comes before the
                                ' tag; an empty Tmp_tbl2 still adds an empty font tag.
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    If Left(Tmp_tbl2, 1) = "、" Then
                                        fstrSRH = fstrSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Mid(Tmp_tbl2, 2)) & "</font>"
                                    Else
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Tmp_tbl2) & "</font>"
                                    End If
                                Else
                                    ' No space is added here, so without colour the only
                                    ' separation between names is whatever fstrHead returned.
                                    fstrSRH = fstrSRH & Trim(Tmp_tbl2)
                                End If

                            End If
                        Next i
                    End If

                ' Same steps as case 0, reading strName1 for both the text and the duplicate test.
                Case 1 '略称1
                    If gintSenClsflg = 0 Then
                        '略称1・複数
                        ' add 2016.01.01
                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                                If stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1) Then
                                    '異なった科目のみ処理 add 2016.01.01
                                    If gintRColorFlg = 1 Then
                                        'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName1, intLetters, 1)) & "</font>"
                                    Else
                                        fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName1, intLetters, 1))
                                    End If
                                    stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1)
                                End If
                            End If
                        Next i
                    Else
                        '略称1・クロス表
                        fstrSRH = " " 'クロス表はコード順でないので頭に空白を入れる
                        ' The cross-table path for strName1 matches case 0 step by step, including
                        ' the one-time fstrSepa rule and the rescan by intR.
                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" And stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1) Then
                                '異なった科目のみ処理
                                If Tmp_tbl1 = "" And stmp <> "" Then
                                    '前科目名がなくコード順でないときは科目名は省略することを設定する
                                    Tmp_tbl1 = fstrSepa(stmp, Room(Sentaku(s_pt).CRLT(i).intR).strName1)
                                End If
                                If fstrSRH = " " Then '先頭(複数科目は"、"無し)
                                    Tmp_tbl2 = fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName1, gintLetters, 1)
                                Else
                                    '科目名の省略
                                    Tmp_tbl2 = fstrHead(Room(Sentaku(s_pt).CRLT(i).intR).strName1, Tmp_tbl1)
                                    For chkNum = 1 To i - 1
                                        If Sentaku(s_pt).CRLT(i).intR = Sentaku(s_pt).CRLT(chkNum).intR Then
                                            Tmp_tbl2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1)
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    If Left(Tmp_tbl2, 1) = "、" Then
                                        fstrSRH = fstrSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Mid(Tmp_tbl2, 2)) & "</font>"
                                    Else
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Tmp_tbl2) & "</font>"
                                    End If
                                Else
                                    fstrSRH = fstrSRH & Trim(Tmp_tbl2)
                                End If
                            End If
                        Next i
                    End If
                ' Same steps as case 0, reading strName2.
                Case 2 '略称2
                    If gintSenClsflg = 0 Then
                        '略称2・複数
                        ' add 2016.01.01
                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                                If stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2) Then
                                    '異なった科目のみ処理 add 2016.01.01
                                    If gintRColorFlg = 1 Then
                                        'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName2, intLetters, 1)) & "</font>"
                                    Else
                                        fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName2, intLetters, 1))
                                    End If
                                    stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2)
                                End If
                            End If
                        Next i
                    Else
                        '略称2・クロス表
                        fstrSRH = " " 'クロス表はコード順でないので頭に空白を入れる
                        ' The cross-table path for strName2 matches case 0, so the seed space and
                        ' the separator handling behave the same way.
                        For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                            If Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" And stmp <> Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2) Then
                                '異なった科目のみ処理
                                If Tmp_tbl1 = "" And stmp <> "" Then
                                    '前科目名がなくコード順でないときは科目名は省略することを設定する
                                    Tmp_tbl1 = fstrSepa(stmp, Room(Sentaku(s_pt).CRLT(i).intR).strName2)
                                End If
                                If fstrSRH = " " Then '先頭(複数科目は"、"無し)
                                    Tmp_tbl2 = fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName2, gintLetters, 1)
                                Else
                                    '科目名の省略
                                    Tmp_tbl2 = fstrHead(Room(Sentaku(s_pt).CRLT(i).intR).strName2, Tmp_tbl1)
                                    For chkNum = 1 To i - 1
                                        If Sentaku(s_pt).CRLT(i).intR = Sentaku(s_pt).CRLT(chkNum).intR Then
                                            Tmp_tbl2 = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2)
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    If Left(Tmp_tbl2, 1) = "、" Then
                                        fstrSRH = fstrSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Mid(Tmp_tbl2, 2)) & "</font>"
                                    Else
                                        fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(Tmp_tbl2) & "</font>"
                                    End If
                                Else
                                    fstrSRH = fstrSRH & Trim(Tmp_tbl2)
                                End If
                            End If
                        Next i
                    End If

            End Select

        Else
            '単一選択も可能

            For i = 1 To Sentaku(s_pt).intCRLTMAX 'V4.1 編集
                ' In the single-selection path, cntFLG chooses which entry field is compared with
                ' cntT: 1 intC, 2 intR, 3 intL, 4 intT; for example, cntFLG 2 with cntT 7 lists
                ' only the marked entries whose room index is 7.
                Select Case cntFLG
                    Case 1 'コマ
                        ckoma = Sentaku(s_pt).CRLT(i).intC
                    Case 2 '科目
                        ckoma = Sentaku(s_pt).CRLT(i).intR
                    Case 3 '列
                        ckoma = Sentaku(s_pt).CRLT(i).intL
                    Case 4 '木
                        ckoma = Sentaku(s_pt).CRLT(i).intT
                    Case Else
                        ' Any other cntFLG gives -1, so an entry matches only when the caller
                        ' passes cntT = -1.
                        ckoma = -1
                End Select

                '全名、略称1、略称2
                Select Case gintprnRYAKU
                    ' Each case applies the cntT match and the "○" mark together, then the same
                    ' previous-name check and space-prefixed format as the plain listing; this
                    ' path never uses the cross-table shortening, whatever gintSenClsflg holds.
                    Case 0 '全名
                        If ckoma = cntT And Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                            '個別に処理
                            If stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName) Then
                                'DO NOTHING
                            Else    '異なった科目名のみ処理
                                ' fstrRGBbColor turns the room's lngColor into the value written
                                ' in the font tag's color attribute.
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName, intLetters, 1)) & "</font>"
                                Else
                                    fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName, intLetters, 1))
                                End If

                                ' stmp carries over loop steps that are skipped, so a repeat is
                                ' still dropped when non-matching entries lie between the two
                                ' occurrences.
                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName)
                            End If
                        End If
                    ' Same steps as case 0, reading strName1.
                    Case 1  '略称1
                        If ckoma = cntT And Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                            '個別に処理
                            If stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1) Then
                                'DO NOTHING
                            Else    '異なった科目名のみ処理
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName1, intLetters, 1)) & "</font>"
                                Else
                                    fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName1, intLetters, 1))
                                End If

                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName1)
                            End If
                        End If
                    ' Same steps as case 0, reading strName2.
                    Case 2  '略称2
                        If ckoma = cntT And Mid(Sentaku(s_pt).CRLT(i).jFlg, c_pt, 1) = "○" Then
                            '個別に処理
                            If stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2) Then
                                'DO NOTHING
                            Else    '異なった科目名のみ処理
                                If gintRColorFlg = 1 Then
                                    'change start 20120416 ＲＧＢ色の指定 16進=>10進数に対応
                                    fstrSRH = fstrSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(s_pt).CRLT(i).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName2, intLetters, 1)) & "</font>"
                                Else
                                    fstrSRH = fstrSRH & " " & Trim(fstrMoji(Room(Sentaku(s_pt).CRLT(i).intR).strName2, intLetters, 1))
                                End If

                                stmp = Trim(Room(Sentaku(s_pt).CRLT(i).intR).strName2)
                            End If
                        End If
                End Select
            Next i
        End If

    End Function
End Module
