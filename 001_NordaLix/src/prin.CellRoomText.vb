' Builds the plain-text and HTML fragments that list room names or lesson names for one timetable
' cell, using the global tables Sentaku, JUGYO, Room and Lesson. fstrJSR walks every entry of a
' tblINDH/tblINDH2 pair and, for each entry, takes its rooms either from a Sentaku group's CRLT
' rows or from the single room of a JUGYO class. fstrSL and fstrSLH read only the first entry:
' fstrSL hands it to fstrSenCSV, and fstrSLH writes the Sentaku name followed by its lesson names.
' All three rely on module-level settings: gintprnRYAKU chooses between strName, strName1 and
' strName2, and gintSenflg, gintSenClsflg and the colour flags choose the layout. Each call keeps
' its own OldC and flags to decide when a repeated name is left out.
Option Strict Off
Option Explicit On

Partial Module prin


    ''' <summary>
    ''' Returns the room text for all entries in InNK. Entries whose InNK2.intHOPT is above 29 take
    ''' their rooms from Sentaku(intNum(i)). Other entries take one room from JUGYO(intNum(i)). Room
    ''' names are passed through fstrMoji, or through fstrHead in the gintSenClsflg mode. A room
    ''' equal to the last one written is usually skipped, so a run of entries in the same room shows
    ''' that name once.
    ''' </summary>
    Public Function fstrJSR(ByRef InNK As tblINDH, ByRef InNK2 As tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        '//---------------------------------------------------------------------
        '//機能：科目データをＨＴＭＬに書き込む処理　＊＊連続する科目は組み合わせて出力する＊＊
        '//引数：InNK: 渡された科目データ   InNK2: 渡された科目データ    cntT: カウント対象コード　　　cntFLG:種別指定
        '//戻値：ＨＴＭＬデータ文字列
        '//---------------------------------------------------------------------
        Dim RS As String = ""  '戻り用HTMLデータ
        ' Holds the trimmed name of the last room written, or the last one considered in the
        ' gintSenClsflg mode. It is compared with the next candidate to drop immediate repeats. It
        ' starts empty, so the first room is never dropped by this test.
        Dim OldC As String = ""
        Dim j As Integer    '時限
        Dim i As Integer    'ループカウンタ
        Dim k As Integer    'ループカウンタ
        ' Declared outside the entry loop, so it is set by fstrSepa once per call: at the first
        ' accepted room after OldC has become non-empty. That value is then reused for every later
        ' fstrHead call in the same call.
        Dim Sepa As String = ""     '区切り文字
        Dim strCAPP As String = ""
        Dim kCode As Integer
        ' Holds the Sentaku index of the last entry handled in the above-29 branch. Entries of 29
        ' or below never change it, so an entry counts as a repeat when it matches the last
        ' above-29 subject, even if other entries came in between. Because it starts at 0, a first
        ' entry whose index is 0 goes straight to the filtered repeat loop.
        Dim m As Integer    '前回の科目
        ' Remembers which branch ran last. 0 means nothing yet. 1 means the above-29 branch wrote
        ' a room. 2 means the 29-or-below branch ran. Each branch prints a room equal to OldC
        ' anyway when the other branch set S, so a switch between entry kinds always shows its
        ' room.
        Dim S As Integer

        m = 0
        S = 0
        ' intNum(0) holds the entry count and entries are read from index 1. A count of 0 skips
        ' the loop and returns an empty string.
        For i = 1 To InNK.intNum(0)
            ' Before every entry after the first, surrounding spaces are trimmed and one
            ' separating space is added. Appended names carry their own leading space, so double
            ' spaces can still occur inside RS.
            If i > 1 Then RS = Trim(RS) & " "

            Dim curSbjIdx As Integer = InNK.intNum(i)           '一つ目の科目
            Dim curSbjHour As Integer = InNK2.intHOPT(i)        '一つ目の時限数
            Dim curSbjHourItem As Integer = InNK2.intJnum(i)    '一つ目の時限項目数
            ' j is used below as a 1-based character position in each CRLT row's jFlg string. A
            ' row counts only when that character is "○". If jFlg is shorter than j, Mid$ returns
            ' an empty string and the row is skipped.
            j = InNK.intKnum(i)         '一つ目の時限

            '連続科目の有無で処理分け
            '###################################################################
            '## 連続科目あり
            '###################################################################

            If curSbjHour > 29 Then

                ' Only a new subject, meaning one different from m, lists its rooms without the
                ' cntT filter. When gintSenflg is not 1, a new subject only updates m and writes
                ' nothing. Its later repeat entries still go through the filtered loop in the Else
                ' part.
                If curSbjIdx <> m Then
                    m = curSbjIdx

                    '１）まず、選択科目の場合、時間割単位で処理している為、教室がすべて表示されない
                    '　　――＼よって、選択の場合は、授業単位で処理する必要がある
                    '２）個人時間割はフラグが立っていないので、無視

                    If gintSenflg = 1 Then      '選択科目

                        ' Selects the name field: 0 uses strName, 1 uses strName1, 2 uses
                        ' strName2. Any other value adds nothing for this entry, although m has
                        ' already been updated.
                        Select Case gintprnRYAKU

                            Case 0
                                ' When gintSenClsflg is 0, each marked row adds " " plus the
                                ' fstrMoji form of its room name using intLetters. A room equal to
                                ' OldC is skipped unless the previous entry came from the other
                                ' branch (S = 2).
                                If gintSenClsflg = 0 Then
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    For k = 1 To max
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") Then
                                            '2008.11.06 ----　同一科目/同一教室は、最初の１つのみ出力
                                            If (OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName)) Or (S = 2) Then '2008.11.06  リレー動作にする
                                                ' The leading space keeps room names apart. Setting
                                                ' S to 1 afterwards tells a following 29-or-below
                                                ' entry to print its room even if it has the same
                                                ' name.
                                                RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName, intLetters, 1))  'intLetter ----2016.06.27
                                                OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName)   '2008.11.06
                                                S = 1
                                            End If
                                        End If
                                    Next

                                Else

                                    '選択科目理由・講義室表示対応 --- Start 2021/03/27
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    ' In this mode, names are joined with no added space. The
                                    ' first text in RS comes from fstrMoji using gintLetters, and
                                    ' later names come from fstrHead using the shared separator.
                                    For k = 1 To max
                                        ' The entry is taken when it is marked for period j and
                                        ' either differs from OldC or S = 2.
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") And ((OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName)) Or (S = 2)) Then
                                            ' Sepa is computed only once, from the previous room
                                            ' name and the current one. It is not computed while
                                            ' OldC is still empty, so the first room of the call
                                            ' never triggers it.
                                            If (Sepa = "") And (OldC <> "") Then
                                                '取込みした教室は教室セパレータが有るが、教室指定無しは教室セパレータはない
                                                Sepa = fstrSepa(OldC, Room(Sentaku(m).CRLT(k).intR).strName)
                                            End If

                                            ' This test checks the whole RS, not just this entry.
                                            ' From the second entry onward, RS already holds a
                                            ' trailing space, so even the entry's first room goes
                                            ' through fstrHead.
                                            If RS = "" Then   '2008.9.24・6.30ADD
                                                strCAPP = fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName, gintLetters, 1)
                                            Else
                                                strCAPP = fstrHead(Room(Sentaku(m).CRLT(k).intR).strName, Sepa)

                                                ' The output is blanked if the same room index
                                                ' appears in any earlier CRLT row of this group,
                                                ' even one not marked for period j. For example,
                                                ' with rows 1 to 3 in rooms A, B, A, all marked: A
                                                ' is written, B is written through fstrHead, and row
                                                ' 3 adds nothing because it matches row 1.
                                                For p As Integer = 1 To k - 1
                                                    If Sentaku(m).CRLT(k).intR = Sentaku(m).CRLT(p).intR Then
                                                        strCAPP = ""
                                                        Exit For
                                                    End If

                                                Next p

                                            End If

                                            ' OldC and S are updated even when strCAPP was
                                            ' blanked. This means a blanked repeat still counts as
                                            ' the last room for the next comparison.
                                            S = 1
                                            OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName)
                                            ' Nothing is added before the name here, so any
                                            ' separation depends on the text that fstrMoji or
                                            ' fstrHead returns.
                                            RS = RS & Trim(strCAPP)
                                        End If
                                    Next
                                    '選択科目理由・講義室表示対応 --- End 2021/03/27

                                End If


                            ' Same as case 0, but reads strName1 for display, for the OldC
                            ' comparison and for the separator.
                            Case 1

                                ' Same simple mode as in case 0, applied to strName1.
                                If gintSenClsflg = 0 Then
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    For k = 1 To max
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") Then
                                            '2008.11.06 ----　同一科目/同一教室は、最初の１つのみ出力
                                            If (OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName1) Or S = 2) Then    'ADD 2009.02.10
                                                RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName1, intLetters, 1))  'intLetter ----2016.06.27
                                                OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName1)
                                                S = 1
                                            End If
                                        End If
                                    Next

                                Else

                                    '選択科目理由・講義室表示対応 --- Start 2021/03/27
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    For k = 1 To max
                                        ' Same combined test as in case 0: the row is marked for
                                        ' period j, and its room differs from OldC or the previous
                                        ' entry came from the other branch.
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") And ((OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName1)) Or (S = 2)) Then
                                            If (Sepa = "") And (OldC <> "") Then
                                                '取込みした教室は教室セパレータが有るが、教室指定無しは教室セパレータはない
                                                Sepa = fstrSepa(OldC, Room(Sentaku(m).CRLT(k).intR).strName1)
                                            End If

                                            If RS = "" Then   '2008.9.24・6.30ADD
                                                strCAPP = fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName1, gintLetters, 1)
                                            Else

                                                strCAPP = fstrHead(Room(Sentaku(m).CRLT(k).intR).strName1, Sepa)

                                                ' Same duplicate test as in case 0, matching on the
                                                ' room index, not on the strName1 text.
                                                For p As Integer = 1 To k - 1
                                                    If Sentaku(m).CRLT(k).intR = Sentaku(m).CRLT(p).intR Then
                                                        strCAPP = ""
                                                        Exit For
                                                    End If

                                                Next p

                                            End If

                                            S = 1
                                            OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName1)
                                            RS = RS & Trim(strCAPP)
                                        End If
                                    Next
                                    '選択科目理由・講義室表示対応 --- End 2021/03/27

                                End If

                            ' Same as case 0, but reads strName2 throughout.
                            Case 2
                                If gintSenClsflg = 0 Then
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    For k = 1 To max
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") Then
                                            '2008.11.06 ----　同一科目/同一教室は、最初の１つのみ出力
                                            If (OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName2) Or S = 2) Then    'ADD 2009.02.10
                                                RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName2, intLetters, 1))   'intLetter ----2016.06.27
                                                OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName2)
                                                S = 1
                                            End If
                                        End If
                                    Next
                                Else

                                    '選択科目理由・講義室表示対応 --- Start 2021/03/27
                                    Dim max As Integer = Sentaku(m).intCRLTMAX
                                    For k = 1 To max
                                        If (Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○") And ((OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName2)) Or (S = 2)) Then
                                            If (Sepa = "") And (OldC <> "") Then
                                                '取込みした教室は教室セパレータが有るが、教室指定無しは教室セパレータはない
                                                Sepa = fstrSepa(OldC, Room(Sentaku(m).CRLT(k).intR).strName2)
                                            End If

                                            If RS = "" Then   '2008.9.24・6.30ADD
                                                strCAPP = fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName2, gintLetters, 1)
                                            Else
                                                strCAPP = fstrHead(Room(Sentaku(m).CRLT(k).intR).strName2, Sepa)

                                                ' Same duplicate test on the room index as in the
                                                ' other cases.
                                                For p As Integer = 1 To k - 1
                                                    If Sentaku(m).CRLT(k).intR = Sentaku(m).CRLT(p).intR Then
                                                        strCAPP = ""
                                                        Exit For
                                                    End If

                                                Next p

                                            End If

                                            S = 1
                                            OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName2)
                                            RS = RS & Trim(strCAPP)
                                        End If
                                    Next
                                    '選択科目理由・講義室表示対応 --- End 2021/03/27

                                End If
                        End Select

                    End If

                Else

                    ' This loop handles a repeat of subject m. It runs whatever the value of
                    ' gintSenflg, and it writes only rows whose chosen code equals cntT.
                    For k = 1 To Sentaku(m).intCRLTMAX


                        '教室グループコード使用判定
                        kCode = -1
                        ' Picks the code compared with cntT. cntFLG 1 uses intC, 2 uses intR, 3
                        ' uses intL, and 4 uses intT. Any other cntFLG leaves kCode at -1, so only
                        ' a cntT of -1 could match.
                        Select Case cntFLG
                            Case 1
                                kCode = Sentaku(m).CRLT(k).intC
                            Case 2
                                kCode = Sentaku(m).CRLT(k).intR
                            Case 3
                                kCode = Sentaku(m).CRLT(k).intL
                            Case 4
                                kCode = Sentaku(m).CRLT(k).intT
                        End Select

                        Select Case gintprnRYAKU

                            Case 0

                                ' Unlike the new-subject loop, S = 2 does not force output here. A
                                ' room equal to OldC is always skipped.
                                If kCode = cntT And Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○" Then     'ADD 2009.02.10
                                    '同一科目に対し、同一教室が複数
                                    If OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName) Then   'ADD 2009.02.10
                                        RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName, intLetters, 1))  'intLetter ----2016.06.27
                                        OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName)   'ADD 2009.02.10
                                        S = 1
                                    End If
                                End If

                            Case 1
                                If kCode = cntT And Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○" Then     'ADD 2009.02.10

                                    '同一科目に対し、同一教室が複数
                                    If OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName1) Then      'ADD 2009.02.10
                                        RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName1, intLetters, 1))   'intLetter ----2016.06.27
                                        OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName1)   'ADD 2009.02.10
                                        S = 1
                                    End If
                                End If

                            Case 2

                                If kCode = cntT And Mid$(Sentaku(m).CRLT(k).jFlg, j, 1) = "○" Then     'ADD 2009.02.10
                                    '同一科目に対し、同一教室が複数
                                    If OldC <> Trim(Room(Sentaku(m).CRLT(k).intR).strName2) Then  'ADD 2009.02.10
                                        RS = RS & " " & Trim(fstrMoji(Room(Sentaku(m).CRLT(k).intR).strName2, intLetters, 1))   'intLetter ----2016.06.27
                                        OldC = Trim(Room(Sentaku(m).CRLT(k).intR).strName2)   'ADD 2009.02.10
                                        S = 1
                                    End If
                                End If

                        End Select

                    Next
                End If

            Else

                '###################################################################
                '## 連続科目有りの時以外
                '###################################################################

                Select Case gintprnRYAKU
                    Case 0
                        ' This is the single-room path for entries of 29 or below, indexed through
                        ' JUGYO. The name is skipped when it equals OldC, unless the previous room
                        ' came from the above-29 branch (S = 1). The appended text here is not
                        ' trimmed.
                        If Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName) <> OldC Or S = 1 Then
                            RS = RS & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName, intLetters, 1)  'intLetter ----2016.06.27
                            OldC = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName)
                        End If
                    Case 1
                        ' Same test for strName1.
                        If Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1) <> OldC Or S = 1 Then
                            RS = RS & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1, intLetters, 1)   'intLetter ----2016.06.27
                            OldC = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName1)
                        End If


                    Case 2
                        ' Same test for strName2.
                        If Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2) <> OldC Or S = 1 Then
                            RS = RS & " " & fstrMoji(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2, intLetters, 1)   'intLetter ----2016.06.27
                            OldC = Trim(Room(JUGYO(InNK.intNum(i)).CRLT.intR).strName2)
                        End If

                End Select
                ' Set after every entry of 29 or below, whether or not a name was written. The
                ' next above-29 entry will then print its room even if it repeats OldC.
                S = 2

            End If
        Next

        ' RS keeps the trailing space added at the start of the last entry's turn, unless that
        ' entry added text after it.
        fstrJSR = RS
    End Function


    ''' <summary>
    ''' Builds the text for a selective subject by delegating to fstrSenCSV. It uses the first entry
    ''' of InNK only.
    ''' </summary>
    Public Function fstrSL(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        '//---------------------------------------------------------------------
        '//機能：選択科目データをＨＴＭＬに書き込む処理
        '//引数：InNK: 渡された科目データ    cntT:カウント対象コード  cntFLG:種別指定
        '//戻値：ＨＴＭＬデータ文字列
        '//---------------------------------------------------------------------
        Dim RS As String        '戻り用HTMLデータ
        Dim CF As String
        Dim i As Integer
        Dim j As Integer
        Dim S As String
        Dim OldC As String

        ' Only the first entry's Sentaku index and period are used. Any further entries in InNK
        ' are ignored.
        i = InNK.intNum(1)
        j = InNK.intKnum(1)
        ' The result starts with sPH, so the output of fstrSenCSV is appended after that prefix.
        RS = sPH
        CF = ""
        S = ""
        OldC = ""
        ' The literal 2 and the cntFLG/cntT pair are passed on unchanged. Their meaning lies in
        ' fstrSenCSV.
        RS = RS & fstrSenCSV(i, 2, j, cntFLG, cntT)

        ' If fstrSenCSV added nothing, the bare prefix is replaced by an empty string, so callers
        ' get "" rather than sPH alone.
        If RS = sPH Then RS = ""

        fstrSL = RS
    End Function

    '2018/3/30 RELEASE NOTE(20)_452 -------------------------------------------------- START
    Public Function fstrSLH(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        '//---------------------------------------------------------------------
        '//機能：選択科目データをＨＴＭＬに書き込む処理
        '//引数：InNK: 渡された科目データ    cntT:カウント対象コード  cntFLG:種別指定
        '//戻値：ＨＴＭＬデータ文字列
        '//---------------------------------------------------------------------
        Dim RS As String        '戻り用HTMLデータ
        Dim CF As String
        Dim CR As String
        Dim i As Integer
        Dim j As Integer
        Dim OldC As String
        Dim kCode As Integer
        Dim Siz As Integer

        ' Returns lesson names for a Sentaku group, taken from its first entry only. When
        ' gintSenflg is 1, the text is the group name, an opening "(", each lesson marked for
        ' period j, and a closing " )". Otherwise it is just the lessons whose code matches cntT.
        i = InNK.intNum(1)
        j = InNK.intKnum(1)
        RS = ""
        OldC = ""
        CF = ""
        CR = ""

        '2019/05/20 略称　---dot net 11 追加
        If gintSenflg = 1 Then

            ' gintprnRYAKU picks strName, strName1 or strName2 for both the group and its lessons.
            ' Any other value leaves RS empty.
            Select Case gintprnRYAKU

                Case 0

                    ' With gintSColorFlg set to 1, the group name is preceded by a font tag
                    ' coloured through fstrRGBbColor from Sentaku(i).lngColor.
                    If gintSColorFlg = 1 Then
                        RS = " <font color=" & fstrRGBbColor(Sentaku(i).lngColor) & ">" & Trim$(Sentaku(i).strName) & "("
                    Else
                        RS = Trim$(Sentaku(i).strName) & "("
                    End If

                    For Siz = 1 To Sentaku(i).intCRLTMAX

                        If (Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○") Then

                            ' OldC only remembers the last lesson written, so only back-to-back
                            ' repeats are dropped. Lessons A, A, B, A give "A B A".
                            If (OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName)) Then    '授業名の重複チェック

                                ' With gintLColorFlg set to 1, each lesson gets its own font tag
                                ' using that Lesson's lngColor, and the tag is closed after the
                                ' name.
                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName, intLetters, 1))
                                End If

                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName)
                            End If
                        End If

                    Next

                    ' The parenthesis is closed even when no lesson was marked, which gives "name(
                    ' )".
                    RS = RS & " )"

                Case 1

                    If gintSColorFlg = 1 Then
                        RS = " <font color=" & fstrRGBbColor(Sentaku(i).lngColor) & ">" & Trim$(Sentaku(i).strName1) & "("
                    Else
                        RS = Trim$(Sentaku(i).strName1) & "("
                    End If

                    ' Same loop as in case 0, over strName1.
                    For Siz = 1 To Sentaku(i).intCRLTMAX

                        If (Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○") Then

                            If (OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName1)) Then    '授業名の重複チェック

                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName1, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName1, intLetters, 1))
                                End If

                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName1)
                            End If
                        End If

                    Next

                    ' The closing " )" is added whatever the loop produced.
                    RS = RS & " )"

                Case 2

                    If gintSColorFlg = 1 Then
                        RS = " <font color=" & fstrRGBbColor(Sentaku(i).lngColor) & ">" & Trim$(Sentaku(i).strName2) & "("
                    Else
                        RS = Trim$(Sentaku(i).strName2) & "("
                    End If

                    ' Same loop as in case 0, over strName2.
                    For Siz = 1 To Sentaku(i).intCRLTMAX

                        If (Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○") Then

                            If (OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName2)) Then    '授業名の重複チェック

                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName2, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName2, intLetters, 1))
                                End If

                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName2)
                            End If
                        End If

                    Next

                    RS = RS & " )"

            End Select
        Else

            ' When gintSenflg is not 1, no group name or parentheses are written. Only lessons
            ' marked for period j whose selected code equals cntT are listed.
            For Siz = 1 To Sentaku(i).intCRLTMAX

                '教室グループコード使用判定
                kCode = -1
                ' Same code selection as in fstrJSR. A cntFLG outside 1 to 4 leaves kCode at -1.
                Select Case cntFLG
                    Case 1
                        kCode = Sentaku(i).CRLT(Siz).intC
                    Case 2
                        kCode = Sentaku(i).CRLT(Siz).intR
                    Case 3
                        kCode = Sentaku(i).CRLT(Siz).intL
                    Case 4
                        kCode = Sentaku(i).CRLT(Siz).intT
                End Select

                Select Case gintprnRYAKU

                    Case 0
                        ' Both conditions must hold. A lesson equal to the last one written is
                        ' then skipped, just as in the heading branch.
                        If kCode = cntT And Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○" Then
                            If OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName) Then
                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName, intLetters, 1))
                                End If
                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName)
                            End If
                        End If

                    Case 1
                        ' Same filter and repeat rule, applied to strName1.
                        If kCode = cntT And Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○" Then
                            If OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName1) Then
                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName1, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName1, intLetters, 1))
                                End If
                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName1)
                            End If
                        End If

                    Case 2
                        ' Same filter and repeat rule, applied to strName2.
                        If kCode = cntT And Mid$(Sentaku(i).CRLT(Siz).jFlg, j, 1) = "○" Then
                            If OldC <> Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName2) Then
                                If (gintLColorFlg = 1) Then
                                    RS = RS & " <font color=" & fstrRGBbColor(Lesson(Sentaku(i).CRLT(Siz).intL).lngColor) & ">" & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName2, intLetters, 1)) & "</font>"
                                Else
                                    RS = RS & " " & Trim$(fstrMoji(Lesson(Sentaku(i).CRLT(Siz).intL).strName2, intLetters, 1))
                                End If
                                OldC = Trim$(Lesson(Sentaku(i).CRLT(Siz).intL).strName2)
                            End If
                        End If

                End Select

            Next

        End If

        '2019/05/20 略称
        fstrSLH = RS
    End Function
    '2018/3/30 RELEASE NOTE(20)_452 -------------------------------------------------- End

End Module
