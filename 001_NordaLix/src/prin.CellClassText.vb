' Turns the entries of a tblINDH/tblINDH2 pair into one line of class names for printing. fstrJSC
' walks the entries in order. Entries whose intHOPT is above 29 are expanded through the rows of
' 定義.Sentaku and filtered by a ○ mark in each row's jFlg. All other entries resolve to a single
' class through 定義.JUGYO. gintprnRYAKU picks which name field is printed (strName, strName1 or
' strName2), and the module flags gintSenflg and gintSenClsflg choose between the filtered,
' space-separated and run-together layouts. fstrSR instead hands the first entry to fstrSenCSV and
' returns an empty string when that call adds nothing after sPH.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module prin
	
	
    '
    '                       Ver.1.9.3L       2005/  /
    '
    '           2005/10
    '       Ver.1.9.3L       2005/  /  完全広域版作成
    '
    Function fstrJSC(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		' gintCS is a local here despite its prefix. It holds the column of a Sentaku row that is
		' compared with cntT.
		Dim cntC, gintCS, cntD As Integer '' Loop ｶｳﾝﾀ
		Dim i1, i2, jcnt, i As Integer
        Dim STR2, str2B, STR3 As String
        Dim Shikaku As Integer
        ' intCLSPrv remembers the last Sentaku index expanded. intCLSCHK records where the last
        ' entry came from: 0 means nothing yet, 1 a Sentaku row was written, 2 the previous entry
        ' was a JUGYO entry.
        Dim intCLSPrv, intCLSCHK As Integer

        fstrJSC = ""
		' STR2 holds the trimmed name last written, and is used to drop a name that repeats the
		' one just before it.
		STR2 = ""
        str2B = ""
        STR3 = ""
		intCLSPrv = 0
		intCLSCHK = 0

        ' intNum(0) holds the entry count and entries start at 1. A count of 0 returns "".
        For i = 1 To InNK.intNum(0)
            ' Before each later entry the text is trimmed and one space is added, which also
            ' strips the leading space left by the first append. A name appended by a
            ' space-prefixed path brings its own space as well, so a JUGYO entry A followed by a
            ' JUGYO entry B gives "A  B".
            If i > 1 Then
                fstrJSC = VB.Trim(fstrJSC) & " "
            End If
            ' i1 indexes Sentaku or JUGYO depending on the branch below, and i2 is a 1-based
            ' character position within each Sentaku row's jFlg.
            i1 = InNK.intNum(i)
            Shikaku = InNK2.intHOPT(i)
            jcnt = InNK2.intJnum(i)
            i2 = InNK.intKnum(i)

            ' Entries with intHOPT above 29 are looked up as groups of rows in Sentaku. Entries at
            ' 29 or below are looked up as a single class in JUGYO.
            If Shikaku > 29 Then
                ' Only the first of consecutive entries sharing one Sentaku index is expanded.
                ' JUGYO entries do not clear intCLSPrv, so the same index appearing again after an
                ' intervening JUGYO entry is skipped too.
                If i1 <> intCLSPrv Then
                    intCLSPrv = i1
                    ' With gintSenflg = 1 every marked row is listed. Any other value lists only
                    ' the marked rows whose column chosen by cntFLG equals cntT.
                    If gintSenflg = 1 Then
                        Select Case gintprnRYAKU
                            Case 0   '標準
                                ' With gintSenClsflg = 0 each name is written separately with a
                                ' leading space. Otherwise the names are joined with no space, and
                                ' later names are shortened by fstrHead against a shared
                                ' separator.
                                If gintSenClsflg = 0 Then   '選択結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        ' A row counts only when the character at position i2 of
                                        ' its jFlg is ○. Mid returns "" past the end of jFlg, so a
                                        ' string shorter than i2 never matches.
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                            ' A name equal to the last one written is skipped
                                            ' unless the previous entry was a JUGYO entry
                                            ' (intCLSCHK = 2). For example, marked rows for A, A,
                                            ' B write " A B".
                                            If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName) Or intCLSCHK = 2 Then
                                                fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName, intLetters, 1))
                                                STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName)
                                                intCLSCHK = 1
                                            End If
                                        End If
                                    Next
                                Else                                        '独立結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" And (STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName) Or intCLSCHK = 2) Then
                                            ' str2B is computed at most once per call, from the
                                            ' first pair of names met in this layout. It is then
                                            ' reused for every later shortening, across all
                                            ' entries.
                                            If str2B = "" And STR2 <> "" Then
                                                str2B = fstrSepa(STR2, 定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName)
                                            End If
                                            ' fstrJSC is empty only before anything is written in
                                            ' the first entry. Each later entry starts with the
                                            ' space added by the loop, so from then on every name
                                            ' goes through fstrHead.
                                            If fstrJSC = "" Then
                                                '頭に表示
                                                STR3 = fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName, gintLetters, 1)
                                            Else
                                                'あたまがダブる場合には区切りの後を表示
                                                STR3 = fstrHead(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName, str2B)
                                                ' A class already marked at i2 in an earlier row of
                                                ' this group adds nothing, even when it passed the
                                                ' STR2 check because a different name came between.
                                                ' For example, marked rows A, B, A write A, then B's
                                                ' shortened form, and drop the second A.
                                                For cntD = 1 To cntC - 1
                                                    If 定義.Sentaku(i1).CRLT(cntC).intC = 定義.Sentaku(i1).CRLT(cntD).intC And VB.Mid(定義.Sentaku(i1).CRLT(cntD).jFlg, i2, 1) = "○" Then
                                                        STR3 = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            intCLSCHK = 1
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName)
                                            ' The text is appended with no separator, so within
                                            ' one group the names run together. Only the space
                                            ' added between entries splits them.
                                            fstrJSC = fstrJSC & VB.Trim(STR3)
                                        End If
                                    Next
                                End If
                            Case 1   '独自略称１
                                ' Same two layouts as case 0, but reading strName1 instead of
                                ' strName.
                                If gintSenClsflg = 0 Then   '選択結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                            If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1) Or intCLSCHK = 2 Then
                                                fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1, intLetters, 1))
                                                STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1)
                                                intCLSCHK = 1
                                            End If
                                        End If
                                    Next
                                Else                                        '独立結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" And (STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1) Or intCLSCHK = 2) Then
                                            If str2B = "" And STR2 <> "" Then
                                                str2B = fstrSepa(STR2, 定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1)
                                            End If
                                            If fstrJSC = "" Then
                                                '頭に表示
                                                STR3 = fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1, gintLetters, 1)
                                            Else
                                                'あたまがダブる場合には区切りの後を表示
                                                STR3 = fstrHead(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1, str2B)
                                                For cntD = 1 To cntC - 1
                                                    If 定義.Sentaku(i1).CRLT(cntC).intC = 定義.Sentaku(i1).CRLT(cntD).intC And VB.Mid(定義.Sentaku(i1).CRLT(cntD).jFlg, i2, 1) = "○" Then
                                                        STR3 = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            intCLSCHK = 1
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1)
                                            fstrJSC = fstrJSC & VB.Trim(STR3)
                                        End If
                                    Next
                                End If
                            Case 2   '独自略称２
                                ' Same two layouts as case 0, but reading strName2 instead of
                                ' strName.
                                If gintSenClsflg = 0 Then   '選択結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                            If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2) Or intCLSCHK = 2 Then
                                                fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2, intLetters, 1))
                                                STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2)
                                                intCLSCHK = 1
                                            End If
                                        End If
                                    Next
                                Else                                        '独立結合型
                                    For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                                        If VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" And (STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2) Or intCLSCHK = 2) Then
                                            If str2B = "" And STR2 <> "" Then
                                                str2B = fstrSepa(STR2, 定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2)
                                            End If
                                            If fstrJSC = "" Then
                                                '頭に表示
                                                STR3 = fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2, gintLetters, 1)
                                            Else
                                                'あたまがダブる場合には区切りの後を表示
                                                STR3 = fstrHead(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2, str2B)
                                                For cntD = 1 To cntC - 1
                                                    If 定義.Sentaku(i1).CRLT(cntC).intC = 定義.Sentaku(i1).CRLT(cntD).intC And VB.Mid(定義.Sentaku(i1).CRLT(cntD).jFlg, i2, 1) = "○" Then
                                                        STR3 = ""
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            intCLSCHK = 1
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2)
                                            fstrJSC = fstrJSC & VB.Trim(STR3)
                                        End If
                                    Next
                                End If
                        End Select
                    Else
                        '選択授業の場合
                        For cntC = 1 To 定義.Sentaku(i1).intCRLTMAX
                            ' gintCS starts at -1, so a cntFLG outside 1 to 4 matches a row only
                            ' when cntT is -1.
                            gintCS = -1
                            ' cntFLG picks which column of the row (intC, intR, intL or intT) must
                            ' equal cntT. The printed name still comes from the row's intC.
                            Select Case cntFLG
                                Case 1
                                    gintCS = 定義.Sentaku(i1).CRLT(cntC).intC
                                Case 2
                                    gintCS = 定義.Sentaku(i1).CRLT(cntC).intR
                                Case 3
                                    gintCS = 定義.Sentaku(i1).CRLT(cntC).intL
                                Case 4
                                    gintCS = 定義.Sentaku(i1).CRLT(cntC).intT

                            End Select
                            Select Case gintprnRYAKU
                                Case 0  '標準
                                    ' A row must pass both the cntT match and the ○ mark. After
                                    ' that, the same repeat rule as above skips a name equal to
                                    ' STR2 unless the previous entry was a JUGYO entry.
                                    If gintCS = cntT And VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                        If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName) Or intCLSCHK = 2 Then
                                            fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName, intLetters, 1))
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName)
                                            intCLSCHK = 1
                                        End If
                                    End If
                                Case 1  '独自略称１
                                    If gintCS = cntT And VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                        If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1) Or intCLSCHK = 2 Then
                                            fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1, intLetters, 1))
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName1)
                                            intCLSCHK = 1
                                        End If
                                    End If
                                Case 2  '独自略称２
                                    If gintCS = cntT And VB.Mid(定義.Sentaku(i1).CRLT(cntC).jFlg, i2, 1) = "○" Then
                                        If STR2 <> VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2) Or intCLSCHK = 2 Then
                                            fstrJSC = fstrJSC & " " & VB.Trim(fstrMoji(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2, intLetters, 1))
                                            STR2 = VB.Trim(定義.Class_Renamed(定義.Sentaku(i1).CRLT(cntC).intC).strName2)
                                            intCLSCHK = 1
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Else
                ' A JUGYO entry takes its one class from JUGYO(i1).CRLT.intC. Unlike the Sentaku
                ' paths, the result of fstrMoji is appended here without trimming.
                Select Case gintprnRYAKU
                    Case 0  '標準
                        ' The name is skipped when it equals the last one written, unless the last
                        ' write came from a Sentaku row (intCLSCHK = 1). So two JUGYO entries of
                        ' the same class in a row print it once.
                        If VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName) <> STR2 Or intCLSCHK = 1 Then
                            fstrJSC = fstrJSC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName, intLetters, 1)
                            STR2 = VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName)
                        End If
                    Case 1  '独自略称１
                        If VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName1) <> STR2 Or intCLSCHK = 1 Then
                            fstrJSC = fstrJSC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName1, intLetters, 1)
                            STR2 = VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName1)
                        End If
                    Case 2  '独自略称２
                        If VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName2) <> STR2 Or intCLSCHK = 1 Then
                            fstrJSC = fstrJSC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName2, intLetters, 1)
                            STR2 = VB.Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(i)).CRLT.intC).strName2)
                        End If
                End Select
                ' This is set whether or not a name was written, so the next Sentaku entry always
                ' writes its first marked name.
                intCLSCHK = 2
            End If
        Next i
	End Function
	

	
	''' <summary>
	''' Reads only the first entry of InNK, so intNum(1) and intKnum(1) must exist.
	''' </summary>
	Public Function fstrSR(ByRef InNK As 定義.tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        ' gintCLS and gintJ are locals despite their prefix. They take the group index and the
        ' jFlg position of the first entry only.
        Dim gintCLS, gintJ As Integer
        '
        gintCLS = InNK.intNum(1)
        gintJ = InNK.intKnum(1)
		'
        fstrSR = sPH
        '２クラス合同の場合ここを通る
		fstrSR = fstrSR & fstrSenCSV(gintCLS, 4, gintJ, cntFLG, cntT)
		' sPH & "" equals sPH, so this catches fstrSenCSV adding nothing and returns "" instead of
		' the bare prefix. cntFLG and cntT are passed to fstrSenCSV in the reverse of this
		' function's own parameter order.
		If fstrSR = sPH Then
			fstrSR = ""
		End If

	End Function

    '
End Module
