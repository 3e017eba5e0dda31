' Builds and reads the work tables used to print lecture titles in a timetable grid, with one
' print row for each entry a room or teacher holds at a day and hour. The count routines scan
' every day and hour. They add up the JUGYO lectures and the Sentaku group rows that fall on one
' room or teacher in that slot, then write into WKPrnTable one row for each level of the busiest
' slot, numbered by iCNT. The lookup routines take one such row plus a day and hour, walk the same
' sources in the same order, and return the iCNT-th entry found there in CRLTS. Count and lookup
' must keep the same scan order so that each ordinal points to the same entry.
Option Strict Off
Option Explicit On
Partial Module prin2

    '講義題名整理・印刷
    '
    'CALL 時限数計算　
    '　　　→　講師・教室　毎の時限数計算　TBLカウント数　確定
    '------------------------------------------------------------------------------------

'********************************************************************************************
'時限数計算
'
'Parameter
'   ByRef wkPTable As tprnTBL()  :  WORK
'********************************************************************************************
    Public Sub sPROMJCount(ByRef wkPTable() As tprnTBL)
        '
        '**************************************
        '時限数計算（講義）
        '**************************************
        '
        Dim j2 As Integer
        Dim i2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim TMS As Integer
        ' Number of entries on the current room at the current day and hour. It is reset after
        ' each hour.
        Dim TMKNSU As Integer
        ' Largest single-slot count for the current room over all days and hours. It decides how
        ' many print rows the room gets.
        Dim TMKSMAX As Integer
        ' Used only as a loop bound, first for a lecture's slot count and then for a group's row
        ' count.
        Dim KKFLG As Integer
        '
        ReDim WKPrnTable(1)
        ' Expands each room id in wkPTable into as many WKPrnTable rows as its busiest day-hour
        ' slot holds, so every entry of that slot can print on its own line. Element 0 holds the
        ' row count and rows start at 1. The table is rebuilt on every call, so earlier contents
        ' are lost.
        WKPrnTable(0).iNum = 0
        ' TMS is the index of the last row written. If wkPTable has no rows, the sub leaves with
        ' WKPrnTable(0).iNum already set to 0.
        TMS = 0
        '
        If wkPTable(0).iNum <= 0 Then Exit Sub
        '
        For i = 1 To wkPTable(0).iNum
            '
            '講義
            j = wkPTable(i).iNum
            '
            TMKNSU = 0 : TMKSMAX = 0
            '
            For j2 = 1 To gintDay
                '
                '時限
                For l = 1 To gintHour
                    '
                    '挟みに配当した分を取得
                    '
                    For i2 = 1 To gintJyugyo
                        ' A lecture counts once for each of its scheduled slots that equals this
                        ' day and hour, so a lecture placed twice in the same slot adds 2.
                        If JUGYO(i2).CRLT.intR = j Then
                            KKFLG = JUGYO(i2).JYU.numMAX
                            For k = 1 To KKFLG
                                If j2 = JUGYO(i2).JYU.intDnum(k) And _
                                   l = JUGYO(i2).JYU.intHnum(k) Then
                                    TMKNSU = TMKNSU + 1
                                End If
                            Next k
                        End If
                    Next i2
                    '
                    Dim hsen As Integer
                    '
                    '選択分を取得
                    '
                    For m = 1 To gintSJyugyo
                        ' hsen is the slot position in the group's JYU arrays that this room uses
                        ' at this day and hour. A value of 0 means the group does not touch the
                        ' room here.
                        hsen = 0
                        ' Looks for the first group row assigned to this room whose jFlg has ○ at
                        ' a matching slot position. Character k of jFlg marks whether the row
                        ' takes part in slot k of the group.
                        For i2 = 1 To Sentaku(m).intCRLTMAX
                            If Sentaku(m).CRLT(i2).intR = j Then
                                KKFLG = Sentaku(m).JYU.numMAX
                                For k = 1 To KKFLG
                                    If j2 = Sentaku(m).JYU.intDnum(k) And _
                                       l = Sentaku(m).JYU.intHnum(k) Then
                                        If Mid(Sentaku(m).CRLT(i2).jFlg, k, 1) = "○" Then
                                            hsen = k
                                            Exit For
                                        End If
                                    End If
                                Next k
                            End If
                            ' Stops at the first matching row; the Exit For above only left the
                            ' slot loop.
                            If hsen > 0 Then
                                Exit For
                            End If
                        Next i2
                        '
                        If hsen > 0 Then
                            ' Every row of the group with ○ at position hsen is counted, including
                            ' rows assigned to other rooms. This matches how the lookup routines
                            ' enumerate the group. Example: if rows 1 and 3 are marked at position
                            ' 2, the count rises by 2.
                            KKFLG = Sentaku(m).intCRLTMAX
                            For i2 = 1 To KKFLG
                                If Mid(Sentaku(m).CRLT(i2).jFlg, hsen, 1) = "○" Then
                                    TMKNSU = TMKNSU + 1
                                End If
                            Next i2
                        End If
                    Next m
                    '
                    If TMKNSU > TMKSMAX Then TMKSMAX = TMKNSU
                    ' Reset every hour so that TMKSMAX reflects one slot and not a daily total.
                    TMKNSU = 0
                Next l
            Next j2
            '
            If TMKSMAX > 0 Then
                'TBL　カウント数分ループ
                For j2 = 1 To TMKSMAX
                    ' Example: a room 5 whose busiest slot holds 3 entries gives the rows (5,1),
                    ' (5,2) and (5,3). iCNT is the ordinal that the lookup routine later asks for.
                    TMS = TMS + 1
                    ' ReDim Preserve keeps the earlier rows and one spare element beyond TMS.
                    ReDim Preserve WKPrnTable(TMS + 1)
                    WKPrnTable(TMS).iNum = j
                    WKPrnTable(TMS).iCNT = j2
                Next j2
            Else
                ' A room with no placements still gets one row with iCNT 1 so it appears on the
                ' printout. Lookups for that row find nothing and return a blank CRLTS.
                TMS = TMS + 1
                ReDim Preserve WKPrnTable(TMS + 1)
                WKPrnTable(TMS).iNum = j
                WKPrnTable(TMS).iCNT = 1
            End If
            TMKSMAX = 0
        Next i
        ' The count is stored only after all rows exist, because the loop tracked it in TMS.
        WKPrnTable(0).iNum = TMS

    End Sub
    '********************************************************************************************
    '時限数計算（講義）
    '講師×TMS(Max）数で　講師・教室　印刷
    '
    'Parameter
    '　ByRef wkPTable As tprnTBL  :  WORK
    '********************************************************************************************
    Public Sub sPTEAJCount(ByRef wkPTable() As tprnTBL)
        '
        '**************************************
        '時限数計算（講義）
        '**************************************
        '
        Dim j2 As Integer
        Dim i2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim TMS As Integer
        Dim TMKNSU As Integer
        Dim TMKSMAX As Integer
        Dim KKFLG As Integer
        '
        ReDim WKPrnTable(1)
        ' Works like sPROMJCount but matches teachers by CRLT.intT. It fills two parallel tables,
        ' WKPrnTable and WKPrnTableT, with identical rows, and element 0 of each carries the
        ' count.
        ReDim WKPrnTableT(1)
        WKPrnTable(0).iNum = 0
        WKPrnTableT(0).iNum = 0
        TMS = 0
        '
        If wkPTable(0).iNum <= 0 Then Exit Sub
        '
        For i = 1 To wkPTable(0).iNum
            '
            j = wkPTable(i).iNum
            '
            TMKNSU = 0 : TMKSMAX = 0
            '
            For j2 = 1 To gintDay
                '
                For l = 1 To gintHour
                    '
                    '挟みに配当した分を取得
                    '
                    For i2 = 1 To gintJyugyo
                        ' Teacher match on intT; the per-slot counting is otherwise the same as in
                        ' the room version.
                        If JUGYO(i2).CRLT.intT = j Then
                            KKFLG = JUGYO(i2).JYU.numMAX
                            For k = 1 To KKFLG
                                If j2 = JUGYO(i2).JYU.intDnum(k) And _
                                   l = JUGYO(i2).JYU.intHnum(k) Then
                                    TMKNSU = TMKNSU + 1
                                End If
                            Next k
                        End If
                    Next i2
                    '
                    Dim hsen As Integer
                    '
                    '選択分を取得
                    '
                    For m = 1 To gintSJyugyo
                        ' hsen is reset for each group so that a position found in one group never
                        ' carries into the next.
                        hsen = 0
                        For i2 = 1 To Sentaku(m).intCRLTMAX
                            ' The first row of the group taught by this teacher and marked ○ at
                            ' this day and hour fixes the slot position.
                            If Sentaku(m).CRLT(i2).intT = j Then
                                KKFLG = Sentaku(m).JYU.numMAX
                                For k = 1 To KKFLG
                                    If j2 = Sentaku(m).JYU.intDnum(k) And _
                                       l = Sentaku(m).JYU.intHnum(k) Then
                                        If Mid(Sentaku(m).CRLT(i2).jFlg, k, 1) = "○" Then
                                            hsen = k
                                            Exit For
                                        End If
                                    End If
                                Next k
                            End If
                            If hsen > 0 Then
                                Exit For
                            End If
                        Next i2
                        '
                        If hsen > 0 Then
                            ' As in the room version, every row of the group marked at hsen
                            ' counts, whichever teacher it names.
                            KKFLG = Sentaku(m).intCRLTMAX
                            For i2 = 1 To KKFLG
                                If Mid(Sentaku(m).CRLT(i2).jFlg, hsen, 1) = "○" Then
                                    TMKNSU = TMKNSU + 1
                                End If
                            Next i2
                        End If
                    Next m
                    '
                    If TMKNSU > TMKSMAX Then TMKSMAX = TMKNSU
                    ' Clears the slot count so the next hour starts from zero.
                    TMKNSU = 0
                Next l
            Next j2
            '
            If TMKSMAX > 0 Then
                ' Both tables grow once, to hold all TMKSMAX new rows plus a spare element, before
                ' the rows are filled.
                ReDim Preserve WKPrnTable(TMS + TMKSMAX + 1)
                ReDim Preserve WKPrnTableT(TMS + TMKSMAX + 1)
                For j2 = 1 To TMKSMAX
                    TMS = TMS + 1
                    WKPrnTable(TMS).iNum = j
                    WKPrnTableT(TMS).iNum = j
                    WKPrnTable(TMS).iCNT = j2
                    ' Both tables receive the same teacher id and ordinal in the same position.
                    WKPrnTableT(TMS).iCNT = j2
                Next j2
            Else
                ' A teacher with no placements still gets a single row with ordinal 1.
                TMS = TMS + 1
                ReDim Preserve WKPrnTable(TMS + 1)
                ReDim Preserve WKPrnTableT(TMS + 1)
                WKPrnTable(TMS).iNum = j
                WKPrnTableT(TMS).iNum = j
                WKPrnTable(TMS).iCNT = 1
                WKPrnTableT(TMS).iCNT = 1
            End If
            TMKSMAX = 0
        Next i
        WKPrnTable(0).iNum = TMS
        ' Both tables end with the same row count in element 0.
        WKPrnTableT(0).iNum = TMS

    End Sub
    ''' <summary>
    ''' Fills CRLTS with the wkPTable.iCNT-th entry that class wkPTable.iNum has at day iD and hour
    ''' iH. It counts JUGYO lectures first and then Sentaku group rows, in the same scan order as
    ''' the count routines. If there are fewer entries, CRLTS stays cleared with zeros and empty
    ''' strings. If wkPTable.iNum is 0 or less, the sub returns before clearing, so CRLTS keeps its
    ''' earlier values.
    ''' </summary>
    Public Sub sPCLSJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        '
        '*************************************
        '講座名出力
        '*************************************
        '
        '
        Dim j As Integer
        Dim i As Integer
        Dim x As Integer
        Dim k As Integer
        Dim m As Integer
        Dim s As Integer
        ' Running ordinal of the entries found at the slot, compared with wkPTable.iCNT.
        Dim CRLTCNT As Integer
        '
        If wkPTable.iNum <= 0 Then Exit Sub
        j = wkPTable.iNum
        '
        CRLTCNT = 0 : CRLTS.intC = 0 : CRLTS.intR = 0 : CRLTS.intL = 0 : CRLTS.intT = 0 : CRLTS.KakuFLG = "" : CRLTS.sName = ""
        '
        For i = 1 To gintJyugyo
            ' Matches on the class key intC.
            If JUGYO(i).CRLT.intC = j Then
                m = JUGYO(i).JYU.numMAX
                For s = 1 To m
                    If iD = JUGYO(i).JYU.intDnum(s) And _
                       iH = JUGYO(i).JYU.intHnum(s) Then
                        ' Each matching slot of a lecture is one ordinal, so the same lecture can
                        ' fill two consecutive ordinals.
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(i).CRLT.intC
                            CRLTS.intR = JUGYO(i).CRLT.intR
                            CRLTS.intL = JUGYO(i).CRLT.intL
                            CRLTS.intT = JUGYO(i).CRLT.intT
                            ' The ☆ mark is set only when star printing is on and a lecture slot's
                            ' option is 20 to 23. Any other value leaves KakuFLG empty.
                            If gintPRNStarFLG = 1 Then
                                Select Case JUGYO(i).JYU.intHOPT(s)
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(i).strName)
                            Exit Sub
                        End If
                    End If
                Next s
            End If
        Next i
        '
        '選択
        For i = 1 To gintSJyugyo
            ' x is the group slot position used by this class at the day and hour; 0 means the
            ' group does not touch it.
            x = 0
            For k = 1 To Sentaku(i).intCRLTMAX
                If Sentaku(i).CRLT(k).intC = j Then
                    m = Sentaku(i).JYU.numMAX
                    For s = 1 To m
                        If iD = Sentaku(i).JYU.intDnum(s) And _
                           iH = Sentaku(i).JYU.intHnum(s) Then
                            If Mid(Sentaku(i).CRLT(k).jFlg, s, 1) = "○" Then
                                x = s
                                Exit For
                            End If
                        End If
                    Next s
                End If
                If x > 0 Then
                    Exit For
                End If
            Next k
            ' Once a group row for this class is found at the slot, every row of the group with ○
            ' at position x is enumerated in row order, whatever its class.
            If x > 0 Then
                m = Sentaku(i).intCRLTMAX
                For k = 1 To m
                    '
                    If Mid(Sentaku(i).CRLT(k).jFlg, x, 1) = "○" Then
                        '
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(i).CRLT(k).intC
                            CRLTS.intR = Sentaku(i).CRLT(k).intR
                            CRLTS.intL = Sentaku(i).CRLT(k).intL
                            CRLTS.intT = Sentaku(i).CRLT(k).intT
                            If gintPRNStarFLG = 1 Then
                                ' s still equals x here, because the slot loop was left by Exit
                                ' For at s = x. Group slots use options 40 to 43 for the star.
                                Select Case Sentaku(i).JYU.intHOPT(s)
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            ' Group rows take their name from JName(k); lectures take theirs from
                            ' strName. Both are trimmed.
                            CRLTS.sName = Trim(Sentaku(i).JName(k))
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Same lookup as sPCLSJCRLT, but the entry is matched on intL in both the lecture and the
    ''' group scans. The result and the edge cases for a non-positive key or a missing ordinal are
    ''' the same.
    ''' </summary>
    Public Sub sPLSNJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        '
        '*************************************
        '講座名出力
        '*************************************
        '
        '
        Dim j As Integer
        Dim i As Integer
        Dim x As Integer
        Dim k As Integer
        Dim m As Integer
        Dim s As Integer
        Dim CRLTCNT As Integer
        '
        If wkPTable.iNum <= 0 Then Exit Sub
        j = wkPTable.iNum
        '
        CRLTCNT = 0 : CRLTS.intC = 0 : CRLTS.intR = 0 : CRLTS.intL = 0 : CRLTS.intT = 0 : CRLTS.KakuFLG = "" : CRLTS.sName = ""
        '
        For i = 1 To gintJyugyo
            ' Lecture match on intL. Each matching slot advances the ordinal by one.
            If JUGYO(i).CRLT.intL = j Then
                m = JUGYO(i).JYU.numMAX
                For s = 1 To m
                    If iD = JUGYO(i).JYU.intDnum(s) And _
                       iH = JUGYO(i).JYU.intHnum(s) Then
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(i).CRLT.intC
                            CRLTS.intR = JUGYO(i).CRLT.intR
                            CRLTS.intL = JUGYO(i).CRLT.intL
                            CRLTS.intT = JUGYO(i).CRLT.intT
                            If gintPRNStarFLG = 1 Then
                                Select Case JUGYO(i).JYU.intHOPT(s)
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(i).strName)
                            Exit Sub
                        End If
                    End If
                Next s
            End If
        Next i
        '
        '選択
        For i = 1 To gintSJyugyo
            ' Cleared for each group so that a slot position found in one group is not reused in
            ' the next.
            x = 0
            For k = 1 To Sentaku(i).intCRLTMAX
                ' Only rows whose intL matches can fix the slot position. The rows counted
                ' afterwards may carry any intL.
                If Sentaku(i).CRLT(k).intL = j Then
                    m = Sentaku(i).JYU.numMAX
                    For s = 1 To m
                        If iD = Sentaku(i).JYU.intDnum(s) And _
                           iH = Sentaku(i).JYU.intHnum(s) Then
                            If Mid(Sentaku(i).CRLT(k).jFlg, s, 1) = "○" Then
                                x = s
                                Exit For
                            End If
                        End If
                    Next s
                End If
                If x > 0 Then
                    Exit For
                End If
            Next k
            ' Enumerates the group's rows marked at position x, continuing the ordinal from the
            ' lecture scan.
            If x > 0 Then
                m = Sentaku(i).intCRLTMAX
                For k = 1 To m
                    '
                    If Mid(Sentaku(i).CRLT(k).jFlg, x, 1) = "○" Then
                        '
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(i).CRLT(k).intC
                            CRLTS.intR = Sentaku(i).CRLT(k).intR
                            CRLTS.intL = Sentaku(i).CRLT(k).intL
                            CRLTS.intT = Sentaku(i).CRLT(k).intT
                            If gintPRNStarFLG = 1 Then
                                ' s equals x here, because the slot loop ended early at that
                                ' position.
                                Select Case Sentaku(i).JYU.intHOPT(s)
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(Sentaku(i).JName(k))
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Reads back the rows built by sPROMJCount, matching on room intR, so the n-th entry found
    ''' here is the n-th one counted there. Example: at one slot room 5 has one lecture, and a group
    ''' marks rows 1 and 3 at position 2, with row 3 in room 5. iCNT 1 returns the lecture, iCNT 2
    ''' returns group row 1 and iCNT 3 returns row 3.
    ''' </summary>
    Public Sub sPROMJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        '
        '*************************************
        '講座名出力
        '*************************************
        '
        '
        Dim j As Integer
        Dim i As Integer
        Dim x As Integer
        Dim k As Integer
        Dim m As Integer
        Dim s As Integer
        Dim CRLTCNT As Integer
        '
        If wkPTable.iNum <= 0 Then Exit Sub
        j = wkPTable.iNum
        '
        CRLTCNT = 0 : CRLTS.intC = 0 : CRLTS.intR = 0 : CRLTS.intL = 0 : CRLTS.intT = 0 : CRLTS.KakuFLG = "" : CRLTS.sName = ""
        '
        For i = 1 To gintJyugyo
            ' Lecture match on intR, the same test sPROMJCount uses.
            If JUGYO(i).CRLT.intR = j Then
                m = JUGYO(i).JYU.numMAX
                For s = 1 To m
                    If iD = JUGYO(i).JYU.intDnum(s) And _
                       iH = JUGYO(i).JYU.intHnum(s) Then
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(i).CRLT.intC
                            CRLTS.intR = JUGYO(i).CRLT.intR
                            CRLTS.intL = JUGYO(i).CRLT.intL
                            CRLTS.intT = JUGYO(i).CRLT.intT
                            If gintPRNStarFLG = 1 Then
                                Select Case JUGYO(i).JYU.intHOPT(s)
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(i).strName)
                            Exit Sub
                        End If
                    End If
                Next s
            End If
        Next i
        '
        '選択
        For i = 1 To gintSJyugyo
            x = 0
            For k = 1 To Sentaku(i).intCRLTMAX
                ' The first group row in this room marked ○ at the day and hour sets x, as hsen
                ' does in the count.
                If Sentaku(i).CRLT(k).intR = j Then
                    m = Sentaku(i).JYU.numMAX
                    For s = 1 To m
                        If iD = Sentaku(i).JYU.intDnum(s) And _
                           iH = Sentaku(i).JYU.intHnum(s) Then
                            If Mid(Sentaku(i).CRLT(k).jFlg, s, 1) = "○" Then
                                x = s
                                Exit For
                            End If
                        End If
                    Next s
                End If
                If x > 0 Then
                    Exit For
                End If
            Next k
            ' Every row of the group with ○ at x is a candidate, even rows for other rooms, which
            ' keeps the ordinals in step with the count.
            If x > 0 Then
                m = Sentaku(i).intCRLTMAX
                For k = 1 To m
                    '
                    If Mid(Sentaku(i).CRLT(k).jFlg, x, 1) = "○" Then
                        '
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(i).CRLT(k).intC
                            CRLTS.intR = Sentaku(i).CRLT(k).intR
                            CRLTS.intL = Sentaku(i).CRLT(k).intL
                            CRLTS.intT = Sentaku(i).CRLT(k).intT
                            If gintPRNStarFLG = 1 Then
                                ' s equals x here; the star is set only for group slot options 40
                                ' to 43.
                                Select Case Sentaku(i).JYU.intHOPT(s)
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(Sentaku(i).JName(k))
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Reads back the rows built by sPTEAJCount, matching on teacher intT. The n-th lecture or
    ''' group row found at the day and hour is returned for iCNT n, or a cleared CRLTS if the slot
    ''' holds fewer entries.
    ''' </summary>
    Public Sub sPTEAJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        '
        '*************************************
        '講座名出力
        '*************************************
        '
        '
        Dim j As Integer
        Dim i As Integer
        Dim x As Integer
        Dim k As Integer
        Dim m As Integer
        Dim s As Integer
        Dim CRLTCNT As Integer
        '
        If wkPTable.iNum <= 0 Then Exit Sub
        j = wkPTable.iNum
        '
        CRLTCNT = 0 : CRLTS.intC = 0 : CRLTS.intR = 0 : CRLTS.intL = 0 : CRLTS.intT = 0 : CRLTS.KakuFLG = "" : CRLTS.sName = ""
        '
        For i = 1 To gintJyugyo
            ' Lecture match on intT, the same key sPTEAJCount counts on.
            If JUGYO(i).CRLT.intT = j Then
                m = JUGYO(i).JYU.numMAX
                For s = 1 To m
                    If iD = JUGYO(i).JYU.intDnum(s) And _
                       iH = JUGYO(i).JYU.intHnum(s) Then
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(i).CRLT.intC
                            CRLTS.intR = JUGYO(i).CRLT.intR
                            CRLTS.intL = JUGYO(i).CRLT.intL
                            CRLTS.intT = JUGYO(i).CRLT.intT
                            If gintPRNStarFLG = 1 Then
                                Select Case JUGYO(i).JYU.intHOPT(s)
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(i).strName)
                            Exit Sub
                        End If
                    End If
                Next s
            End If
        Next i
        '
        '選択
        For i = 1 To gintSJyugyo
            x = 0
            For k = 1 To Sentaku(i).intCRLTMAX
                ' The first group row for this teacher that is marked at the slot fixes the
                ' position x.
                If Sentaku(i).CRLT(k).intT = j Then
                    m = Sentaku(i).JYU.numMAX
                    For s = 1 To m
                        If iD = Sentaku(i).JYU.intDnum(s) And _
                           iH = Sentaku(i).JYU.intHnum(s) Then
                            If Mid(Sentaku(i).CRLT(k).jFlg, s, 1) = "○" Then
                                x = s
                                Exit For
                            End If
                        End If
                    Next s
                End If
                If x > 0 Then
                    Exit For
                End If
            Next k
            ' The remaining ordinals come from all group rows marked at x, in row order.
            If x > 0 Then
                m = Sentaku(i).intCRLTMAX
                For k = 1 To m
                    '
                    If Mid(Sentaku(i).CRLT(k).jFlg, x, 1) = "○" Then
                        '
                        CRLTCNT = CRLTCNT + 1
                        '
                        If CRLTCNT = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(i).CRLT(k).intC
                            CRLTS.intR = Sentaku(i).CRLT(k).intR
                            CRLTS.intL = Sentaku(i).CRLT(k).intL
                            CRLTS.intT = Sentaku(i).CRLT(k).intT
                            If gintPRNStarFLG = 1 Then
                                ' s still holds x because the slot loop exited early; options 40
                                ' to 43 add the ☆ mark.
                                Select Case Sentaku(i).JYU.intHOPT(s)
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            ' The group row's own name is used, trimmed, and the sub ends at the
                            ' first ordinal that matches.
                            CRLTS.sName = Trim(Sentaku(i).JName(k))
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next i
    End Sub

End Module
