' Scores one proposed placement of a 定義.Sentaku entry against the timetable grids held in 定義 and
' returns an Integer code, setting flags in a tblHYOUKA record as it goes. fWatchS first works out
' how many consecutive periods the placement covers. For each CRLT row of the entry marked "○" in
' that span, it checks the row's class, room, lesson and teacher against the day's existing
' entries in InClass, InTeach and InRoom, under option switches read from 定義 and prin. Each rule
' that is breached passes a weight of 7 or 4 through fHyoukaADD into both Hyouka.StatFLG and the
' returned value. A second group of checks after the row loop looks at the entry's JYU list as a
' whole, and a row with a non-positive class, room, lesson or teacher number ends the evaluation
' at once with 99.
Option Strict Off
Option Explicit On
Partial Module AIgogo

    ''' <summary>
    ''' Reads intNum, intJnum, intKnum, intDDD and intDHH from TenaTEIAN and rewrites Hyouka's
    ''' flags. KKZ starts at 99. The availability walk may overwrite it with 10 or 11, and every
    ''' other finding is combined into it through fHyoukaADD, so the result is whatever that chain
    ''' produces. Hyouka is ByRef, so the caller still sees the flags set before an early exit
    ''' through wWatchKKZ.
    ''' </summary>
    Function fWatchS(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer

        Dim i, o, x, z, cc, hh, ltrct, KKZ, TOcolz, TOcolu As Integer

        ' Kam and Kam2 hold, at positions 1 to wWkk, the one or two other lessons that share a
        ' gintOPTKam column with the current lesson. Index 0 is never written, and filling stops
        ' at 100, the upper bound of both arrays.
        Dim Kam(100) As Integer
        Dim Kam2(100) As Integer

        Dim cRenz, tRenz As Integer

        Dim Kam3H As Integer

        ' wWck records which lesson Kam and Kam2 were last built for. It starts at 0, so the first
        ' row checked with gintABC = 1 always builds the list, and later rows with the same lesson
        ' reuse it together with the old wWkk.
        Dim wC, wR, wL, wT, wWkk, wWck, wtnm, wMatch As Integer

        Dim wHJ, wHJj, wHJcnt, wTKcc As Integer
        Dim wHc, wHd As Integer

        Dim cZL As Integer

        Dim wZokC As Integer
        Dim wJnm, wJen As Integer

        ' wJnm is used both as a value matched against JYU.intJnum and as the starting character
        ' position in each row's jFlg string. wJen appears only in the shift wJnm - wJen used by
        ' the adjacent-period checks.
        wtnm = TenaTEIAN.intNum
        wJnm = TenaTEIAN.intJnum
        wJen = TenaTEIAN.intKnum

        KKZ = 99

        ' All nine flags are cleared before fWatchObi is called. Nothing below clears a flag
        ' again; later checks only set flags to 1.
        Hyouka.StatFLG = 0
        Hyouka.i1JIKANFLG = 0
        Hyouka.iABCFLG = 0
        Hyouka.iAKIFLG = 0
        Hyouka.iDMAXFLG = 0
        Hyouka.iOBIFLG = 0
        Hyouka.iOnajiFLG = 0
        Hyouka.iRMAXFLG = 0
        Hyouka.iYOKOFLG = 0

        'obi
        If prin.gintOBIFLG > 0 Then
            Call fWatchObi(TenaTEIAN, Hyouka)
        End If

        Dim RenLcnt As Integer

        RenLcnt = 0

        ' RenLcnt counts the JYU positions whose intJnum equals wJnm, and it serves as the number
        ' of consecutive periods the placement covers from TOcolu. Example: intJnum values 1, 1, 2
        ' with wJnm = 1 give RenLcnt = 2. If nothing matches, RenLcnt is 0, no row passes the ○
        ' test and only the checks after the row loop run.
        For o = 1 To 定義.Sentaku(wtnm).JYU.numMAX
            If wJnm = 定義.Sentaku(wtnm).JYU.intJnum(o) Then
                RenLcnt = RenLcnt + 1
            End If
        Next

        ' A CRLT row takes part only if its jFlg has ○ at some character from wJnm to wJnm +
        ' RenLcnt - 1. Example: wJnm = 3 and RenLcnt = 2 test characters 3 and 4.
        For i = 1 To 定義.Sentaku(wtnm).intCRLTMAX
            wMatch = 0

            For o = 1 To RenLcnt

                If Mid(定義.Sentaku(wtnm).CRLT(i).jFlg, wJnm + o - 1, 1) = "○" Then
                    wMatch = 1
                End If
            Next
            If wMatch = 1 Then


                wC = 定義.Sentaku(wtnm).CRLT(i).intC
                wR = 定義.Sentaku(wtnm).CRLT(i).intR
                wL = 定義.Sentaku(wtnm).CRLT(i).intL
                wT = 定義.Sentaku(wtnm).CRLT(i).intT
                ' A row with any of its four numbers at 0 or below stops the whole evaluation. KKZ
                ' is reset to 99 and control jumps straight to the return, skipping the remaining
                ' rows and the checks after the loop. Flags already set stay set.
                If wC <= 0 OrElse wR <= 0 OrElse wL <= 0 OrElse wT <= 0 Then
                    KKZ = 99
                    GoTo wWatchKKZ
                End If
                '-----------------------------------
                If 定義.gintABC = 1 AndAlso wWck <> wL Then
                    ' The partner list is rebuilt only when the row's lesson differs from the one
                    ' it was last built for. For each gintOPTKam column whose first entry is
                    ' positive and that holds wL in entry 1, 2 or 3, the other positive entries go
                    ' into Kam and Kam2 in entry order. Example: column (5, 8, 0) with wL = 8
                    ' gives Kam = 5 and Kam2 = 0, and with wL = 5 it gives Kam = 8 and Kam2 = 0.
                    ' Columns whose first entry is 0 or below are skipped.
                    wWkk = 0
                    wWck = wL
                    For x = 1 To 定義.gintOPTKamMAX
                        If 定義.gintOPTKam(1, x) > 0 Then
                            If 定義.gintOPTKam(1, x) = wL Then
                                If 定義.gintOPTKam(2, x) > 0 Then
                                    wWkk = wWkk + 1
                                    Kam(wWkk) = 定義.gintOPTKam(2, x)
                                    If 定義.gintOPTKam(3, x) > 0 Then
                                        Kam2(wWkk) = 定義.gintOPTKam(3, x)
                                    Else
                                        Kam2(wWkk) = 0
                                    End If
                                Else
                                    If 定義.gintOPTKam(3, x) > 0 Then
                                        wWkk = wWkk + 1
                                        Kam(wWkk) = 定義.gintOPTKam(3, x)
                                        Kam2(wWkk) = 0
                                    End If
                                End If
                            Else
                                If 定義.gintOPTKam(2, x) = wL Then
                                    If 定義.gintOPTKam(1, x) > 0 Then
                                        wWkk = wWkk + 1
                                        Kam(wWkk) = 定義.gintOPTKam(1, x)
                                        If 定義.gintOPTKam(3, x) > 0 Then
                                            Kam2(wWkk) = 定義.gintOPTKam(3, x)
                                        Else
                                            Kam2(wWkk) = 0
                                        End If
                                    Else
                                        If 定義.gintOPTKam(2, x) > 0 Then
                                            wWkk = wWkk + 1
                                            Kam(wWkk) = 定義.gintOPTKam(2, x)
                                            Kam2(wWkk) = 0
                                        End If
                                    End If
                                Else
                                    If 定義.gintOPTKam(3, x) = wL Then
                                        If 定義.gintOPTKam(1, x) > 0 Then
                                            wWkk = wWkk + 1
                                            Kam(wWkk) = 定義.gintOPTKam(1, x)
                                            If 定義.gintOPTKam(2, x) > 0 Then
                                                Kam2(wWkk) = 定義.gintOPTKam(2, x)
                                            Else
                                                Kam2(wWkk) = 0
                                            End If
                                        Else
                                            If 定義.gintOPTKam(2, x) > 0 Then
                                                wWkk = wWkk + 1
                                                Kam(wWkk) = 定義.gintOPTKam(2, x)
                                                Kam2(wWkk) = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Collection stops at the 100th partner because Kam and Kam2 end at
                            ' index 100; any further matching columns are ignored.
                            If wWkk = 100 Then
                                Exit For
                            End If
                        End If
                    Next x
                End If


                ' TOcolz indexes the first dimension of every DDHH and iNM grid, which gintDay
                ' bounds, and TOcolu indexes the second, which gintHour bounds. The placement
                ' occupies TOcolu to TOcolu + RenLcnt - 1 on day TOcolz.
                TOcolz = TenaTEIAN.intDDD : TOcolu = TenaTEIAN.intDHH

                ' Walks the covered periods that carry ○ for this row. The walk stops without
                ' effect past gintHour, at a slot whose gintKihon value is 0, 17 or 57, or where
                ' the class grid holds 0. A lesson or teacher grid value above 89 assigns 11 or 10
                ' to KKZ and stops the walk. That assignment replaces KKZ's earlier value rather
                ' than combining with it, and later findings then combine onto 10 or 11.
                For cRenz = 1 To RenLcnt
                    If Mid(定義.Sentaku(wtnm).CRLT(i).jFlg, wJnm + cRenz - 1, 1) = "○" Then

                        cc = TOcolu + cRenz - 1
                        If cc > 定義.gintHour Then Exit For

                        If 定義.gintKihon.iNM(TOcolz, cc) = 0 OrElse 定義.gintKihon.iNM(TOcolz, cc) = 17 OrElse 定義.gintKihon.iNM(TOcolz, cc) = 57 Then Exit For
                        If 定義.Class_Renamed(wC).iOPT.iNM(TOcolz, cc) = 0 Then Exit For
                        '学年　専用
                        If 定義.Lesson(wL).iOPT.iNM(TOcolz, cc) > 89 Then
                            KKZ = 11
                            Exit For
                        End If
                        '教師　専用
                        If 定義.Teach(wT).iOPT.iNM(TOcolz, cc) > 89 Then
                            KKZ = 10
                            Exit For
                        End If
                    End If
                Next

                '16,同じ授業を，１日に2コマ以上設定しない？
                '学年単元用
                If 定義.Lesson(wL).int2PerDay = 1 Then
                    ' With int2PerDay = 1, the same-day repeat test is handed to fLLPerDaysS. Only
                    ' its results 30 and 36 add 7; 0, 23 and any other value add nothing.
                    Select Case fLLPerDaysS(wL, wC, TOcolz, TOcolu, wJnm, 1)
                        Case 0
                        Case 23
                        Case 30, 36
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                    End Select
                Else

                    ' Otherwise every period of the day in the class grid is scanned, including
                    ' the placement's own span. Entries with intHOPT below 29 are compared only
                    ' when gintONAJIJS = 0, and they take their lesson from JUGYO. A hit sets
                    ' iOnajiFLG and adds 7 if gintONAJI > 0, or adds 4 if gintONAJI is not
                    ' positive and prin.gintOBIFLG is 0 or below. The hit then ends the scan of
                    ' that period's entries, so each period adds at most once this way.
                    For cc = 1 To 定義.gintHour
                        If 定義.InClass(wC).DDHH(TOcolz, cc).intNum(0) > 0 Then
                            For ltrct = 1 To 定義.InClass(wC).DDHH(TOcolz, cc).intNum(0)
                                If 定義.InClass2(wC).DDHH(TOcolz, cc).intHOPT(ltrct) < 29 Then
                                    If 定義.gintONAJIJS = 0 Then
                                        If 定義.JUGYO(定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct)).CRLT.intL = wL Then

                                            Hyouka.iOnajiFLG = 1
                                            If 定義.gintONAJI > 0 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                KKZ = fHyoukaADD(KKZ, 7)
                                            ElseIf prin.gintOBIFLG <= 0 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                KKZ = fHyoukaADD(KKZ, 4)
                                            End If
                                            Exit For
                                        End If
                                    End If
                                Else
                                    '●単元
                                    For x = 1 To 定義.Sentaku(定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct)).intCRLTMAX
                                        ' For entries with intHOPT 29 or above, a Sentaku row
                                        ' counts when its jFlg has ○ at the entry's intKnum
                                        ' position and its lesson is wL. The entry being evaluated
                                        ' is excluded, meaning one with the same Sentaku number
                                        ' wtnm and the same intJnum wJnm. Exit For leaves only the
                                        ' row loop, so every matching entry in the day can add
                                        ' again.
                                        If Mid(定義.Sentaku(定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct)).CRLT(x).jFlg, 定義.InClass(wC).DDHH(TOcolz, cc).intKnum(ltrct), 1) = "○" Then
                                            If 定義.Sentaku(定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct)).CRLT(x).intL = wL Then
                                                If 定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct) <> wtnm OrElse 定義.InClass2(wC).DDHH(TOcolz, cc).intJnum(ltrct) <> wJnm Then
                                                    Hyouka.iOnajiFLG = 1
                                                    If 定義.gintONAJI > 0 Then
                                                        If 定義.gintONAJIJSEN > 0 Then
                                                            ' With gintONAJIJSEN > 0, a hit adds 7 only if it
                                                            ' belongs to the same Sentaku number or its intHOPT
                                                            ' is exactly 29, since this branch only sees values
                                                            ' of 29 and above.
                                                            If 定義.InClass(wC).DDHH(TOcolz, cc).intNum(ltrct) = wtnm OrElse 定義.InClass2(wC).DDHH(TOcolz, cc).intHOPT(ltrct) <= 29 Then
                                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                KKZ = fHyoukaADD(KKZ, 7)
                                                            End If
                                                        Else
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            KKZ = fHyoukaADD(KKZ, 7)
                                                        End If
                                                    ElseIf prin.gintOBIFLG <= 0 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                        KKZ = fHyoukaADD(KKZ, 4)
                                                    End If
                                                    Exit For
                                                End If

                                            End If
                                        End If

                                    Next x
                                End If
                            Next
                        End If

                    Next
                End If
                '------------------
                '３８ ABC 行事はカウントしない ,合併学級(行事は合併学級と同じ授業ができない)
                '------------------
                If 定義.gintABC = 1 Then
                    ' Partner check: runs when gintABC = 1 and at least one partner lesson was
                    ' collected. It compares the class's entries in every period of the day with
                    ' each partner in Kam and Kam2.
                    If wWkk > 0 Then
                        For cc = 1 To 定義.gintHour
                            For ltrct = 1 To wWkk
                                ' Periods inside the span TOcolu to TOcolu + RenLcnt - 1 are
                                ' skipped, so entries in the placement's own periods are never
                                ' compared with its partners.
                                If 定義.InClass(wC).DDHH(TOcolz, cc).intNum(0) > 0 AndAlso (cc < TOcolu OrElse cc > TOcolu + RenLcnt - 1) Then
                                    For cZL = 1 To 定義.InClass(wC).DDHH(TOcolz, cc).intNum(0)
                                        hh = 定義.InClass(wC).DDHH(TOcolz, cc).intNum(cZL)
                                        ' intHOPT decides how the entry's lesson is found. Codes
                                        ' 10 to 13 and 20 to 23 read it from JUGYO(hh). Codes 30
                                        ' to 33 and 40 to 43 check every row of Sentaku(hh),
                                        ' whatever its class or teacher. Any other code is not
                                        ' compared.
                                        Select Case 定義.InClass2(wC).DDHH(TOcolz, cc).intHOPT(cZL)
                                            Case 10 To 13, 20 To 23
                                                wZokC = 定義.JUGYO(hh).CRLT.intL

                                                If wZokC = Kam(ltrct) OrElse wZokC = Kam2(ltrct) Then
                                                    Hyouka.iABCFLG = 1
                                                    If 定義.gintABC = 1 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        KKZ = fHyoukaADD(KKZ, 7)
                                                    Else
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                        KKZ = fHyoukaADD(KKZ, 4)
                                                    End If
                                                    ' Jumps to wKUROkami at the end of this partner's
                                                    ' pass in this period, so one JUGYO hit adds once
                                                    ' and skips the remaining entries. A Sentaku hit
                                                    ' leaves only its row loop, so later entries in the
                                                    ' same period can add again.
                                                    GoTo wKUROkami
                                                End If
                                            Case 30 To 33, 40 To 43
                                                For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                                    wZokC = 定義.Sentaku(hh).CRLT(tRenz).intL
                                                    If wZokC = Kam(ltrct) OrElse wZokC = Kam2(ltrct) Then
                                                        Hyouka.iABCFLG = 1
                                                        If 定義.gintABC = 1 Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            KKZ = fHyoukaADD(KKZ, 7)
                                                        Else
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                            KKZ = fHyoukaADD(KKZ, 4)
                                                        End If
                                                        Exit For
                                                    End If
                                                Next tRenz
                                        End Select
                                    Next
wKUROkami:
                                End If
                            Next
                        Next
                    End If
                End If
                '一日最大時間数 - Default
                wTKcc = 定義.Teach(wT).optMAX
                ' The daily limit is the teacher's own optMAX, or gintOPTMAX when optMAX is 0 or
                ' below. The check is skipped when the limit is still 0 or below, when the
                ' teacher's strZoku5 is "非常勤", or when the lesson's intNOCount is not 0.
                If wTKcc <= 0 Then wTKcc = 定義.gintOPTMAX
                If 定義.Teach(wT).strZoku5 <> "非常勤" AndAlso wTKcc > 0 Then
                    If 定義.Lesson(wL).intNOCount = 0 Then
                        wHc = 0
                        For cc = 1 To 定義.gintHour
                            If 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(0) > 0 Then
                                ' Counts the teacher's occupied periods that day whose lesson has
                                ' intNOCount = 0, reading only the first entry in each slot. The
                                ' range test keeps periods at or before TOcolu or at or after
                                ' TOcolu + RenLcnt - 1, so with RenLcnt of 1 or 2 every period
                                ' passes.
                                If cc <= TOcolu OrElse cc >= TOcolu + RenLcnt - 1 Then
                                    ' The lesson of an occupied slot comes from JUGYO when intHOPT
                                    ' is below 29. Otherwise it comes from the first Sentaku row
                                    ' taught by this teacher. The consecutive-period and
                                    ' one-per-day checks below repeat the same lookup.
                                    If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) < 29 Then
                                        Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intL
                                    Else
                                        hh = 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)
                                        For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                            If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                                Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                                Exit For
                                            End If
                                        Next tRenz
                                    End If
                                    If 定義.Lesson(Kam3H).intNOCount = 0 Then
                                        ' An entry with intHOPT above 29 that has the same Sentaku
                                        ' number and intJnum as the proposal is not counted,
                                        ' because the placement's own periods are added as RenLcnt
                                        ' in the comparison below.
                                        If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) > 29 AndAlso 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1) = wtnm AndAlso 定義.InTeach2(wT).DDHH(TOcolz, cc).intJnum(1) = wJnm Then
                                            wHc = wHc
                                        Else
                                            wHc = wHc + 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' Example: with a limit of 5 and four counted periods, RenLcnt = 2 gives 4
                        ' + 2 = 6 > 5, so iDMAXFLG is set and 7 is added. With RenLcnt = 1 the
                        ' total of 5 passes.
                        If wHc + RenLcnt > wTKcc Then
                            Hyouka.iDMAXFLG = 1
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    End If
                End If

                '15,担任は，連講座の設定をしない
                If 定義.gintTCLSRen > 0 Then
                    ' Looks at the teacher's period just before the placement, shifted by wJnm -
                    ' wJen. Nothing is checked when TOcolu is 1 or when that period equals
                    ' gintHiruyasumi, so a period across that boundary does not count as adjacent.
                    ' A neighbouring entry of class wC adds 7.
                    If TOcolu > 1 Then
                        If (TOcolu - 1 + wJnm - wJen) <> 定義.gintHiruyasumi Then
                            If 定義.InTeach(wT).DDHH(TOcolz, TOcolu - 1 + wJnm - wJen).intNum(0) > 0 Then
                                ' For codes 30 to 33 and 40 to 43, only Sentaku rows taught by wT
                                ' are considered. The first of them that belongs to class wC adds
                                ' 7 and ends the row loop.
                                Select Case 定義.InTeach2(wT).DDHH(TOcolz, TOcolu - 1 + wJnm - wJen).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        If 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, TOcolu - 1 + wJnm - wJen).intNum(1)).CRLT.intC = wC Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            KKZ = fHyoukaADD(KKZ, 7)
                                        End If
                                    Case 30 To 33, 40 To 43
                                        hh = 定義.InTeach(wT).DDHH(TOcolz, TOcolu - 1 + wJnm - wJen).intNum(1)
                                        For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                            If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                                If 定義.Sentaku(hh).CRLT(tRenz).intC = wC Then

                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    KKZ = fHyoukaADD(KKZ, 7)
                                                    Exit For
                                                End If
                                            End If
                                        Next tRenz
                                End Select

                            End If
                        End If
                    End If

                    ' Same test for the period just after the span, at TOcolu + RenLcnt + wJnm -
                    ' wJen. It is skipped when the span ends at gintHour or when that period is
                    ' gintHiruyasumi + 1. Example: TOcolu = 3, RenLcnt = 2, wJnm = wJen and
                    ' gintHiruyasumi = 4 give period 5, which is skipped.
                    If TOcolu + RenLcnt - 1 < 定義.gintHour Then
                        If TOcolu + RenLcnt + wJnm - wJen <> 定義.gintHiruyasumi + 1 Then
                            If 定義.InTeach(wT).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(0) > 0 Then
                                Select Case 定義.InTeach2(wT).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        If 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(1)).CRLT.intC = wC Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            KKZ = fHyoukaADD(KKZ, 7)
                                        End If
                                    Case 30 To 33, 40 To 43
                                        hh = 定義.InTeach(wT).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(1)
                                        For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                            If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                                If 定義.Sentaku(hh).CRLT(tRenz).intC = wC Then

                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    KKZ = fHyoukaADD(KKZ, 7)
                                                    Exit For
                                                End If
                                            End If
                                        Next tRenz
                                End Select

                            End If
                        End If
                    End If
                End If

                '10，同学年の単元は，同日に設置しない
                If 定義.gintNoTndm > 0 Then
                    ' Applies only to a lesson whose strZoku2 is not blank. It compares the
                    ' class's period before TOcolu (without the wJnm - wJen shift) and the period
                    ' after the span (with the shift). A neighbouring lesson of class wC with an
                    ' identical strZoku2 adds 7, under the same gintHiruyasumi boundary rules as
                    ' the teacher check.
                    If Trim(定義.Lesson(wL).strZoku2) <> "" Then
                        If TOcolu > 1 Then
                            If (TOcolu - 1) <> 定義.gintHiruyasumi Then
                                If 定義.InClass(wC).DDHH(TOcolz, TOcolu - 1).intNum(0) > 0 Then
                                    Select Case 定義.InClass2(wC).DDHH(TOcolz, TOcolu - 1).intHOPT(1)
                                        Case 10 To 13, 20 To 23

                                            If 定義.Lesson(定義.JUGYO(定義.InClass(wC).DDHH(TOcolz, TOcolu - 1).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(wL).strZoku2 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                KKZ = fHyoukaADD(KKZ, 7)
                                            End If
                                        ' For codes 30 to 33 and 40 to 43, every Sentaku row for
                                        ' class wC is compared, and the first one with a matching
                                        ' strZoku2 adds 7.
                                        Case 30 To 33, 40 To 43
                                            hh = 定義.InClass(wC).DDHH(TOcolz, TOcolu - 1).intNum(1)
                                            For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                                If 定義.Sentaku(hh).CRLT(tRenz).intC = wC Then
                                                    If 定義.Lesson(定義.Sentaku(hh).CRLT(tRenz).intL).strZoku2 = 定義.Lesson(wL).strZoku2 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        KKZ = fHyoukaADD(KKZ, 7)
                                                        Exit For
                                                    End If
                                                End If
                                            Next tRenz
                                    End Select

                                End If
                            End If
                        End If

                        If TOcolu + RenLcnt - 1 < 定義.gintHour Then
                            If TOcolu + RenLcnt + wJnm - wJen <> 定義.gintHiruyasumi + 1 Then
                                If 定義.InClass(wC).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(0) > 0 Then
                                    Select Case 定義.InClass2(wC).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intHOPT(1)
                                        Case 10 To 13, 20 To 23

                                            If 定義.Lesson(定義.JUGYO(定義.InClass(wC).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(wL).strZoku2 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                KKZ = fHyoukaADD(KKZ, 7)
                                            End If

                                        Case 30 To 33, 40 To 43
                                            hh = 定義.InClass(wC).DDHH(TOcolz, TOcolu + RenLcnt + wJnm - wJen).intNum(1)
                                            For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                                If 定義.Sentaku(hh).CRLT(tRenz).intC = wC Then
                                                    If 定義.Lesson(定義.Sentaku(hh).CRLT(tRenz).intL).strZoku2 = 定義.Lesson(wL).strZoku2 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        KKZ = fHyoukaADD(KKZ, 7)
                                                        Exit For
                                                    End If
                                                End If
                                            Next tRenz
                                    End Select

                                End If
                            End If
                        End If
                    End If
                End If

                ' Consecutive-period limit, applied when the teacher's optRENZOK is 0 and
                ' gintOPTREN is positive. When prin.gintOBIFLG is 0 or below, the run is counted
                ' within the day; otherwise it is counted across day boundaries.
                If 定義.Teach(wT).optRENZOK = 0 AndAlso 定義.gintOPTREN > 0 Then
                    If prin.gintOBIFLG <= 0 Then
                        '● 初回ＳＴＥＰ Ver. 

                        wHJcnt = 0
                        wHJ = TOcolu
                        wHJj = TOcolu + RenLcnt - 1
                        If TOcolu > 0 Then
                            ' Counts backward from TOcolu itself while the teacher is busy with a
                            ' lesson whose intNOCount is 0. A free slot or any other intNOCount
                            ' ends the run, so TOcolu counts only if the teacher's grid already
                            ' holds an entry there. With gintOPTRENBRK = 0, the walk stops after
                            ' counting period gintHiruyasumi + 1 and so never crosses
                            ' gintHiruyasumi.
                            For cc = TOcolu To 1 Step -1
                                If 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(0) > 0 Then
                                    If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) < 29 Then
                                        Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intL
                                    Else
                                        hh = 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)
                                        For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                            If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                                Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                                Exit For
                                            End If
                                        Next tRenz
                                    End If
                                    If 定義.Lesson(Kam3H).intNOCount = 0 Then
                                        wHJcnt = wHJcnt + 1
                                        If wHJcnt > 定義.gintOPTREN Then
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                                If cc - 1 = 定義.gintHiruyasumi AndAlso 定義.gintOPTRENBRK = 0 Then
                                    Exit For
                                End If
                            Next cc


                            ' Continues forward from TOcolu + 1 into the same counter. Here the
                            ' gintHiruyasumi test comes first, so period gintHiruyasumi + 1 is not
                            ' counted. Example: gintOPTREN = 3, counted lessons in periods 1 to 4,
                            ' TOcolu = 3, gintHiruyasumi = 4 and gintOPTRENBRK = 0. The backward
                            ' walk counts 3, 2 and 1, the forward walk counts 4, and the total of
                            ' 4 > 3 sets iRMAXFLG.
                            For cc = TOcolu + 1 To 定義.gintHour
                                If cc - 1 = 定義.gintHiruyasumi AndAlso 定義.gintOPTRENBRK = 0 Then
                                    Exit For
                                End If
                                If 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(0) > 0 Then
                                    If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) < 29 Then
                                        Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intL
                                    Else
                                        hh = 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)
                                        For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                            If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                                Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                                Exit For
                                            End If
                                        Next tRenz
                                    End If
                                    If 定義.Lesson(Kam3H).intNOCount = 0 Then
                                        wHJcnt = wHJcnt + 1
                                        If wHJcnt > 定義.gintOPTREN Then
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next cc
                        End If

                        If wHJcnt > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                            Hyouka.iRMAXFLG = 1
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    Else
                        '● 初回ＳＴＥＰ Ver. OBI対応

                        wHJcnt = RenLcnt
                        ' Cross-day variant: the run starts at RenLcnt for the placement's own
                        ' periods and extends outward from the span's last period. wHJj holds the
                        ' day and wHJ the period.
                        wHJ = TOcolu + RenLcnt - 1
                        wHJj = TOcolz

                        ' Each direction takes at most gintOPTREN - RenLcnt + 1 steps, one more
                        ' than the room left under the limit, which is enough to show the limit is
                        ' exceeded. Example: gintOPTREN = 4 and RenLcnt = 2 give 3 steps each way.
                        ' gintOPTREN = 1 and RenLcnt = 2 give 0 steps, and the starting count of 2
                        ' already exceeds 1.
                        wHc = 定義.gintOPTREN - RenLcnt + 1
                        For z = 1 To wHc
                            ' Moving past gintHour wraps to period 1 of the next day, and moving
                            ' past gintDay wraps to day 1, so a run can continue over day and week
                            ' boundaries.
                            wHJ = wHJ + 1
                            If wHJ > 定義.gintHour Then
                                wHJ = 1
                                wHJj = wHJj + 1
                                If wHJj > 定義.gintDay Then
                                    wHJj = 1
                                End If
                            End If
                            ' Slots whose gintKihon value is 0, 17 or 57 are stepped over without
                            ' counting and without breaking the run.
                            Do While (定義.gintKihon.iNM(wHJj, wHJ) = 0 OrElse 定義.gintKihon.iNM(wHJj, wHJ) = 17) OrElse 定義.gintKihon.iNM(wHJj, wHJ) = 57
                                wHJ = wHJ + 1
                                If wHJ > 定義.gintHour Then
                                    wHJ = 1
                                    wHJj = wHJj + 1
                                    If wHJj > 定義.gintDay Then
                                        wHJj = 1
                                    End If
                                End If
                            Loop
                            ' A slot counts if the teacher has an entry there or if it is the
                            ' placement's own start slot. A lesson with intNOCount other than 0,
                            ' or a free slot, ends this direction.
                            If 定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(0) > 0 OrElse (wHJ = TOcolu AndAlso wHJj = TOcolz) Then

                                If 定義.InTeach2(wT).DDHH(wHJj, wHJ).intHOPT(1) < 29 Then
                                    Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(1)).CRLT.intL
                                Else
                                    hh = 定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(1)
                                    For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                        If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                            Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                            Exit For
                                        End If
                                    Next tRenz
                                End If
                                If 定義.Lesson(Kam3H).intNOCount = 0 Then
                                    wHJcnt = wHJcnt + 1
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next


                        ' Backward walk from TOcolu on day TOcolz. It wraps from period 1 to
                        ' gintHour of the previous day and from day 1 to gintDay, and uses the
                        ' same step count and skip rules as the forward walk.
                        wHJ = TOcolu
                        wHJj = TOcolz

                        wHc = 定義.gintOPTREN - RenLcnt + 1
                        For z = 1 To wHc
                            wHJ = wHJ - 1
                            If wHJ < 1 Then
                                wHJ = 定義.gintHour
                                wHJj = wHJj - 1
                                If wHJj < 1 Then
                                    wHJj = 定義.gintDay
                                End If
                            End If
                            Do While (定義.gintKihon.iNM(wHJj, wHJ) = 0 OrElse 定義.gintKihon.iNM(wHJj, wHJ) = 17) OrElse 定義.gintKihon.iNM(wHJj, wHJ) = 57
                                wHJ = wHJ - 1
                                If wHJ < 1 Then
                                    wHJ = 定義.gintHour
                                    wHJj = wHJj - 1
                                    If wHJj < 1 Then
                                        wHJj = 定義.gintDay
                                    End If
                                End If
                            Loop
                            If 定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(0) > 0 OrElse (wHJ = TOcolu AndAlso wHJj = TOcolz) Then
                                If 定義.InTeach2(wT).DDHH(wHJj, wHJ).intHOPT(1) < 29 Then
                                    Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(1)).CRLT.intL
                                Else
                                    hh = 定義.InTeach(wT).DDHH(wHJj, wHJ).intNum(1)
                                    For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                        If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                            Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                            Exit For
                                        End If
                                    Next tRenz
                                End If
                                If 定義.Lesson(Kam3H).intNOCount = 0 Then
                                    wHJcnt = wHJcnt + 1
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next
                        If wHJcnt > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                            Hyouka.iRMAXFLG = 1
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    End If
                End If


                '１日１コマルール
                If (定義.gintOPT1JKN > 0 AndAlso 定義.Teach(wT).opt1JKN = 0) OrElse 定義.Teach(wT).optNJKN > 0 Then
                    ' One-per-day rule, applied when the global gintOPT1JKN is set and the
                    ' teacher's opt1JKN is 0, or when the teacher has its own optNJKN. wHJcnt
                    ' counts the day's periods that are free and open in the teacher's iOPT grid,
                    ' plus periods holding a lesson with intNOCount = 1. A free period counts as
                    ' open when its value is below 89, or when it is positive and gintOPT1JKI = 1.
                    ' wHc counts the same periods up to gintHiruyasumi, or up to period 4 when
                    ' gintHiruyasumi is 0 or below.
                    wHJcnt = 0
                    wHc = 0
                    For cc = 1 To 定義.gintHour
                        If 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(0) = 0 AndAlso 定義.Teach(wT).iOPT.iNM(TOcolz, cc) > 0 Then
                            If 定義.Teach(wT).iOPT.iNM(TOcolz, cc) < 89 OrElse 定義.gintOPT1JKI = 1 Then
                                wHJcnt = wHJcnt + 1
                                If cc <= 定義.gintHiruyasumi OrElse (cc <= 4 AndAlso 定義.gintHiruyasumi <= 0) Then
                                    wHc = wHc + 1
                                End If
                            End If
                        Else
                            If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) < 29 Then
                                Kam3H = 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intL
                            Else
                                hh = 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)
                                For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                    If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                        Kam3H = 定義.Sentaku(hh).CRLT(tRenz).intL
                                        Exit For
                                    End If
                                Next tRenz
                            End If
                            If 定義.Lesson(Kam3H).intNOCount = 1 Then
                                wHJcnt = wHJcnt + 1
                                If cc <= 定義.gintHiruyasumi OrElse (cc <= 4 AndAlso 定義.gintHiruyasumi <= 0) Then
                                    wHc = wHc + 1
                                End If
                            End If
                        End If
                    Next
                    ' Fewer than gintOPT1JKN such periods sets i1JIKANFLG. It adds 7 only when the
                    ' teacher has no optNJKN of its own, because that case is weighed by the next
                    ' test. Example: gintOPT1JKN = 1 with no such period gives 0 <= 0, so the rule
                    ' is flagged.
                    If wHJcnt <= 定義.gintOPT1JKN - 1 Then
                        Hyouka.i1JIKANFLG = 1
                        If 定義.gintOPT1JKN > 0 AndAlso 定義.Teach(wT).opt1JKN = 0 AndAlso 定義.Teach(wT).optNJKN <= 0 Then
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    End If
                    ' Teacher-specific form of the rule: fewer than optNJKN periods sets the flag
                    ' and adds 7.
                    If wHJcnt <= 定義.Teach(wT).optNJKN - 1 Then
                        Hyouka.i1JIKANFLG = 1
                        If 定義.Teach(wT).optNJKN > 0 Then
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    End If
                    ' With gintOPTGOZEN > 0 and the global rule in force, having none of these
                    ' periods before the boundary adds 7, even when the day's total is enough.
                    If 定義.gintOPTGOZEN > 0 Then
                        If wHc = 0 AndAlso 定義.gintOPT1JKN > 0 AndAlso 定義.Teach(wT).opt1JKN <= 0 Then
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            KKZ = fHyoukaADD(KKZ, 7)
                        End If
                    End If
                End If

                ' For a teacher with optONAJ = 1 and a lesson whose intNOCount is 0, each other
                ' occupied period that day is compared with the teacher's slot at TOcolu. If it
                ' holds a different entry for class wC whose lesson has intNOCount other than 1, 7
                ' is added.
                If 定義.Teach(wT).optONAJ = 1 AndAlso 定義.Lesson(wL).intNOCount = 0 Then
                    For cc = 1 To 定義.gintHour
                        If cc <> TOcolu AndAlso 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(0) > 0 Then
                            ' Entries differ when intNum(1), intJnum(1) or intHOPT(1) / 10 differ.
                            ' CShort rounds that quotient half to even, so 13 gives 1, 15 gives 2
                            ' and 25 gives 2.
                            If 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1) <> 定義.InTeach(wT).DDHH(TOcolz, TOcolu).intNum(1) OrElse 定義.InTeach2(wT).DDHH(TOcolz, cc).intJnum(1) <> 定義.InTeach2(wT).DDHH(TOcolz, TOcolu).intJnum(1) OrElse CShort(定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) / 10) <> CShort(定義.InTeach2(wT).DDHH(TOcolz, TOcolu).intHOPT(1) / 10) Then

                                If 定義.InTeach2(wT).DDHH(TOcolz, cc).intHOPT(1) < 29 Then
                                    If wC = 定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intC Then
                                        If 定義.Lesson(定義.JUGYO(定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)).CRLT.intL).intNOCount <> 1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            KKZ = fHyoukaADD(KKZ, 7)
                                        End If
                                    End If
                                Else
                                    hh = 定義.InTeach(wT).DDHH(TOcolz, cc).intNum(1)
                                    For tRenz = 1 To 定義.Sentaku(hh).intCRLTMAX
                                        If 定義.Sentaku(hh).CRLT(tRenz).intT = wT Then
                                            If wC = 定義.Sentaku(hh).CRLT(tRenz).intC Then
                                                If 定義.Lesson(定義.Sentaku(hh).CRLT(tRenz).intL).intNOCount <> 1 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    KKZ = fHyoukaADD(KKZ, 7)
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next tRenz
                                End If

                            End If
                        End If
                    Next
                End If

                ' Room check at the start slot only. When the room slot holds more entries than
                ' intLEN, adjacent repeats of the same entry number are merged, and 7 is added if
                ' the merged count still exceeds intLEN. Example: intLEN = 1 with entries 5, 5, 8
                ' gives 2 runs and is flagged, while 5, 5 gives 1 run and passes. Repeats that are
                ' not adjacent count separately.
                If 定義.Room(wR).intLEN < 定義.InRoom(wR).DDHH(TOcolz, TOcolu).intNum(0) Then

                    wHc = 0 : wHd = 0
                    For cc = 1 To 定義.InRoom(wR).DDHH(TOcolz, TOcolu).intNum(0)
                        If 定義.InRoom(wR).DDHH(TOcolz, TOcolu).intNum(cc) <> wHd Then
                            wHc = wHc + 1
                            wHd = 定義.InRoom(wR).DDHH(TOcolz, TOcolu).intNum(cc)
                        End If
                    Next
                    If 定義.Room(wR).intLEN < wHc Then
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        KKZ = fHyoukaADD(KKZ, 7)
                    End If
                End If
            End If
        Next
        ' The checks after the row loop use wL, wC and TOcolz as the last matched row left them;
        ' if no row matched, they are still 0. For a JYU list of exactly two positions, a result
        ' of 37 from fLLDaysRun adds 7, and 0 or any other value adds nothing.
        If 定義.Sentaku(wtnm).JYU.numMAX = 2 Then
            '●１日固定
            Select Case fLLDaysRun(wL, wC, TOcolz, wJnm)
                Case 0
                Case 37
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    KKZ = fHyoukaADD(KKZ, 7)
            End Select
        End If

        ' When the start period lies after gintHiruyasumi, the test is handed to fLL2NoAfterNoon;
        ' only its result 40 adds 7.
        If TOcolu > 定義.gintHiruyasumi Then
            Select Case fLL2NoAfterNoon(wL, wC, TOcolz, wJnm)
                Case 0
                Case 40
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    KKZ = fHyoukaADD(KKZ, 7)
            End Select
        End If
        '----------------------------------
        If 定義.Sentaku(wtnm).JYU.numMAX = 2 Then
            ' Two JYU positions whose intDnum values differ by exactly 1 set iAKIFLG and add 4.
            ' Example: 2 and 3 are flagged, while 2 and 4, or two equal values, are not.
            If Math.Abs(定義.Sentaku(wtnm).JYU.intDnum(1) - 定義.Sentaku(wtnm).JYU.intDnum(2)) = 1 Then
                Hyouka.iAKIFLG = 1
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                KKZ = fHyoukaADD(KKZ, 4)
            End If
        End If

        ' ●横移動
        wHc = 0
        ' Counts the JYU positions whose intHnum equals TOcolu. Two or more that make up more than
        ' half of numMAX set iYOKOFLG and add 4. Example: numMAX = 3 with 2 matches gives 4 > 3
        ' and is flagged; numMAX = 4 with 2 matches gives 4 > 4 and is not.
        For cc = 1 To 定義.Sentaku(wtnm).JYU.numMAX
            If 定義.Sentaku(wtnm).JYU.intHnum(cc) = TOcolu Then
                wHc = wHc + 1
            End If
        Next
        If wHc > 1 Then
            If wHc * 2 > 定義.Sentaku(wtnm).JYU.numMAX Then
                Hyouka.iYOKOFLG = 1
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                KKZ = fHyoukaADD(KKZ, 4)
            End If
        End If

' Common exit: the early jump for a row with an invalid number lands here with KKZ = 99, and the
' normal path arrives with every finding already combined into KKZ.
wWatchKKZ:

        fWatchS = KKZ
    End Function

End Module
