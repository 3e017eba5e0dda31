' Counts how many day/hour slots stay free in the caller's grid sTenaARI after slots around
' related placed entries have been blocked. When gintOBIFLG is positive, fChkObi picks one of four
' branches from gintNIDOBI and TenaTEIAN.intSJ, and finds the matching placed entries in JUGYO or
' Sentaku. For each entry it stamps the entry's own slot with 62, then walks forward and backward
' through the week grid, stamping 34 on each slot it reaches that still holds 0. The walk wraps an
' hour past gintHour into the next day and a day past gintDay back to day 1, and steps over slots
' whose gintKihon value is 0, 17 or 57. The function then returns the number of slots in sTenaARI
' still holding 0.
Option Strict Off
Option Explicit On

Partial Module AIgogo
    ''' <summary>
    ''' Both arguments are passed ByRef, but only sTenaARI is written, so its marks stay visible to
    ''' the caller after return. TenaTEIAN supplies the item index (intNum), which list that index
    ''' refers to (intSJ = 1 means JUGYO, otherwise Sentaku) and the intJnum used to leave out the
    ''' proposal's own entry. No slot that is non-zero in sTenaARI is ever set back to 0, so a
    ''' second call on the same grid can only add marks.
    ''' </summary>
    Public Function fChkObi(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer
        'On Error Resume Next
        Dim j As Integer
        Dim dd As Integer
        Dim dd_1 As Integer
        Dim y As Integer
        Dim YYY As Integer
        Dim L As Integer
        Dim cntS As Integer
        Dim j_1 As Integer
        Dim hh As Integer
        Dim s1 As Integer
        Dim h1 As Integer

        ' L0 and C0 hold the intL/intC pair that other items must match to be counted. They start
        ' at 0 and are set only in the branches where gintNIDOBI is not positive.
        Dim L0 As Integer = 0
        Dim C0 As Integer = 0
        Dim kkk As Integer
        Dim j_0 As Integer
        Dim hhBack As Integer
        ' kkg has two roles. In the gintNIDOBI branches it is the number of steps trimmed from
        ' each side of the walk; in the Sentaku scans further down it is a 0/1 flag for a matching
        ' intC.
        Dim kkg As Integer = 0
        ' kkk0 is likewise the per-side step count in the gintNIDOBI branches and a 0/1 flag for a
        ' matching intL in the Sentaku scans.
        Dim kkk0 As Integer

        Dim yBack As Integer

        ' With gintOBIFLG zero or negative no slot is marked, and the result is just the number of
        ' slots that were already 0 on entry.
        If gintOBIFLG > 0 Then
            '奇・隔すべて同じ場合（1-15)
            If gintNIDOBI > 0 Then
                '既存調整時の処理
                If TenaTEIAN.intSJ = 1 Then
                    dd = TenaTEIAN.intNum
                    j_1 = TenaTEIAN.intJnum
                    kkk = TenaTEIAN.intKnum
                    YYY = TenaTEIAN.intLEN
                    '==============================================
                    '本時調整済み、あるいは適正に再利用された講座に対して
                    '本人含み隔週の講座の場合連チャンを許さない処理
                    '===============================================
                    If Lesson(JUGYO(dd).CRLT.intL).int2PerDay = 1 Then
                        kkg = CInt((gintOBIFLG + 1) / 2)
                    Else
                        kkg = 0
                    End If
                    ' This scans only the proposal's own JUGYO entry list. It skips the entry
                    ' whose intJnum equals the proposal's intJnum, and any entry whose day or hour
                    ' is 0 or below.
                    For L = 1 To JUGYO(dd).JYU.numMAX
                        If Not JUGYO(dd).JYU.intJnum(L) = j_1 And _
                        JUGYO(dd).JYU.intDnum(L) > 0 And _
                        JUGYO(dd).JYU.intHnum(L) > 0 Then

                            y = JUGYO(dd).JYU.intDnum(L)
                            s1 = y
                            hh = JUGYO(dd).JYU.intHnum(L)
                            h1 = hh
                            ' The placed slot itself is always set to 62, whatever it held before,
                            ' so it is never counted as free.
                            sTenaARI.iNM(y, hh) = 62
                            ' kkk0 is the number of usable slots blocked on each side of the
                            ' entry.
                            kkk0 = gintOBIFLG - kkg
                            ' Each pass moves one slot forward and then past any skipped slots, so
                            ' after pass j the forward cursor sits on the j-th usable slot after
                            ' the entry. The backward cursor (s1, h1) does the same in reverse.
                            ' When kkk0 is 0 the loop body does not run.
                            For j = 1 To kkk0
                                hh = hh + 1
                                ' Wrap example with gintHour = 6 and gintDay = 5: one step forward
                                ' from day 5 hour 6 gives hh = 7, which resets to hour 1 and day
                                ' 6, and day 6 resets to day 1.
                                If hh > gintHour Then
                                    hh = 1
                                    y = y + 1
                                    If y > gintDay Then y = 1
                                End If
                                ' Slots whose gintKihon value is 0, 17 or 57 are passed over
                                ' without using up a step. For example, if gintKihon.iNM(2, 4) =
                                ' 0, one step forward from day 2 hour 3 lands on day 2 hour 5. The
                                ' loop stops only at a slot holding some other value.
                                Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                    hh = hh + 1
                                    If hh > gintHour Then
                                        hh = 1
                                        y = y + 1
                                        If y > gintDay Then y = 1
                                    End If
                                Loop
                                ' 34 is written only onto slots still at 0, so a 62 or any earlier
                                ' mark survives when walks overlap.
                                If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34

                                ' The backward step mirrors the forward one: going below hour 1
                                ' moves to gintHour of the previous day, and going below day 1
                                ' moves to gintDay. In the example above, a step back from day 1
                                ' hour 1 gives day 5 hour 6.
                                h1 = h1 - 1
                                If h1 < 1 Then
                                    h1 = gintHour
                                    s1 = s1 - 1
                                    If s1 < 1 Then s1 = gintDay
                                End If
                                Do While (gintKihon.iNM(s1, h1) = 0 Or gintKihon.iNM(s1, h1) = 17 Or gintKihon.iNM(s1, h1) = 57)
                                    h1 = h1 - 1
                                    If h1 < 1 Then
                                        h1 = gintHour
                                        s1 = s1 - 1
                                        If s1 < 1 Then s1 = gintDay
                                    End If
                                Loop
                                If sTenaARI.iNM(s1, h1) = 0 Then sTenaARI.iNM(s1, h1) = 34
                            Next
                        End If
                    Next
                Else
                    '選択調整時の処理
                    dd = TenaTEIAN.intNum
                    j_1 = TenaTEIAN.intJnum
                    kkk = TenaTEIAN.intKnum
                    YYY = TenaTEIAN.intLEN   '控えのし
                    ' For a Sentaku proposal the trim starts at the same CInt((gintOBIFLG + 1) /
                    ' 2) value. It is cancelled to 0 if any of the item's CRLT entries, counted
                    ' from 1, has a lesson with int2PerDay = 0; this branch tests for 0, whereas
                    ' the JUGYO branch tests for 1.
                    kkg = CInt((gintOBIFLG + 1) / 2)
                    For cntS = 1 To Sentaku(dd).intCRLTMAX
                        If Lesson(Sentaku(dd).CRLT(cntS).intL).int2PerDay = 0 Then
                            kkg = 0
                        End If
                    Next


                    ' This is the same walk as in the JUGYO branch, run over the proposal's own
                    ' Sentaku entry list with its own intJnum left out. Here yBack and hhBack
                    ' serve as the backward cursor.
                    For L = 1 To Sentaku(dd).JYU.numMAX
                        If Not Sentaku(dd).JYU.intJnum(L) = j_1 And _
                        Sentaku(dd).JYU.intDnum(L) > 0 And _
                        Sentaku(dd).JYU.intHnum(L) > 0 Then

                            y = Sentaku(dd).JYU.intDnum(L)
                            yBack = y
                            hh = Sentaku(dd).JYU.intHnum(L)
                            hhBack = hh
                            ' As in the JUGYO branch, the placed slot is set to 62
                            ' unconditionally.
                            sTenaARI.iNM(y, hh) = 62
                            kkk0 = gintOBIFLG - kkg
                            For j = 1 To kkk0
                                hh = hh + 1
                                If hh > gintHour Then
                                    hh = 1
                                    y = y + 1
                                    If y > gintDay Then y = 1
                                End If
                                Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                    hh = hh + 1
                                    If hh > gintHour Then
                                        hh = 1
                                        y = y + 1
                                        If y > gintDay Then y = 1
                                    End If
                                Loop
                                If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34
                                hhBack = hhBack - 1
                                If hhBack < 1 Then
                                    hhBack = gintHour
                                    yBack = yBack - 1
                                    If yBack < 1 Then yBack = gintDay
                                End If
                                Do While (gintKihon.iNM(yBack, hhBack) = 0 Or gintKihon.iNM(yBack, hhBack) = 17 Or gintKihon.iNM(yBack, hhBack) = 57)
                                    hhBack = hhBack - 1
                                    If hhBack < 1 Then
                                        hhBack = gintHour
                                        yBack = yBack - 1
                                        If yBack < 1 Then yBack = gintDay
                                    End If
                                Loop
                                If sTenaARI.iNM(yBack, hhBack) = 0 Then sTenaARI.iNM(yBack, hhBack) = 34
                            Next
                        End If
                    Next
                End If
            Else

                '本時調整外
                '既存調整時の処理
                If TenaTEIAN.intSJ = 1 Then
                    dd = TenaTEIAN.intNum
                    ' Outside the gintNIDOBI mode the match key is the proposal's intL/intC pair.
                    ' The walk always covers the full gintOBIFLG slots on each side, with no trim.
                    L0 = JUGYO(dd).CRLT.intL
                    C0 = JUGYO(dd).CRLT.intC
                    j_1 = TenaTEIAN.intJnum
                    kkk = TenaTEIAN.intKnum
                    YYY = TenaTEIAN.intLEN
                    '------------
                    'JUGYO(dd).JYUからの制約
                    '------------
                    For j_0 = 0 To gintJyugyo
                        ' Every JUGYO from index 0 to gintJyugyo whose CRLT has both the same intL
                        ' and the same intC contributes its placed entries.
                        If JUGYO(j_0).JYU.numMAX >= 1 And _
                           L0 = JUGYO(j_0).CRLT.intL And _
                           C0 = JUGYO(j_0).CRLT.intC Then
                            For L = 1 To JUGYO(j_0).JYU.numMAX
                                If JUGYO(j_0).JYU.intDnum(L) > 0 And _
                                   JUGYO(j_0).JYU.intHnum(L) > 0 Then
                                    ' Entries of other JUGYO items always count. Within the
                                    ' proposal's own JUGYO, only the entry whose intJnum equals
                                    ' the proposal's is left out.
                                    If j_0 <> TenaTEIAN.intNum Or _
                                       (j_0 = TenaTEIAN.intNum And _
                                        JUGYO(j_0).JYU.intJnum(L) <> j_1) Then
                                        y = JUGYO(j_0).JYU.intDnum(L)
                                        yBack = y
                                        hh = JUGYO(j_0).JYU.intHnum(L)
                                        hhBack = hh
                                        sTenaARI.iNM(y, hh) = 62
                                        ' This is the full-width walk: gintOBIFLG usable slots
                                        ' forward and backward from the entry, with the same wrap
                                        ' and skip rules as above.
                                        For j = 1 To gintOBIFLG
                                            hh = hh + 1
                                            If hh > gintHour Then
                                                hh = 1
                                                y = y + 1
                                                If y > gintDay Then y = 1
                                            End If
                                            Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                                hh = hh + 1
                                                If hh > gintHour Then
                                                    hh = 1
                                                    y = y + 1
                                                    If y > gintDay Then y = 1
                                                End If
                                            Loop
                                            If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34
                                            hhBack = hhBack - 1
                                            If hhBack < 1 Then
                                                hhBack = gintHour
                                                yBack = yBack - 1
                                                If yBack < 1 Then yBack = gintDay
                                            End If
                                            Do While (gintKihon.iNM(yBack, hhBack) = 0 Or gintKihon.iNM(yBack, hhBack) = 17 Or gintKihon.iNM(yBack, hhBack) = 57)
                                                hhBack = hhBack - 1
                                                If hhBack < 1 Then
                                                    hhBack = gintHour
                                                    yBack = yBack - 1
                                                    If yBack < 1 Then yBack = gintDay
                                                End If
                                            Loop
                                            If sTenaARI.iNM(yBack, hhBack) = 0 Then sTenaARI.iNM(yBack, hhBack) = 34
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    Next
                    '------------
                    'Sentaku(dd).JYUからの制約
                    '------------
                    For dd = 0 To gintSJyugyo
                        ' From here dd is the loop index, so the proposal index read into dd
                        ' earlier is no longer held. kkg and kkk0 are reset to 0 for each Sentaku
                        ' and act as match flags.
                        kkg = 0
                        kkk0 = 0
                        ' This scan starts at CRLT index 0, while the scans over the proposal's
                        ' own CRLT entries start at 1. The intC match and the intL match may come
                        ' from different CRLT entries of the same Sentaku.
                        For cntS = 0 To Sentaku(dd).intCRLTMAX
                            If Sentaku(dd).CRLT(cntS).intC = C0 Then kkg = 1
                            If Sentaku(dd).CRLT(cntS).intL = L0 Then kkk0 = 1
                        Next
                        ' A Sentaku with any matching intC and any matching intL has all of its
                        ' placed entries walked; this branch leaves out no entry by intJnum.
                        If Sentaku(dd).JYU.numMAX >= 1 And kkg = 1 And kkk0 = 1 Then
                            For L = 1 To Sentaku(dd).JYU.numMAX
                                If Sentaku(dd).JYU.intDnum(L) > 0 And _
                                        Sentaku(dd).JYU.intHnum(L) > 0 Then

                                    y = Sentaku(dd).JYU.intDnum(L)
                                    yBack = y
                                    hh = Sentaku(dd).JYU.intHnum(L)
                                    hhBack = hh
                                    sTenaARI.iNM(y, hh) = 62
                                    For j = 1 To gintOBIFLG
                                        hh = hh + 1
                                        If hh > gintHour Then
                                            hh = 1
                                            y = y + 1
                                            If y > gintDay Then y = 1
                                        End If
                                        Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                            hh = hh + 1
                                            If hh > gintHour Then
                                                hh = 1
                                                y = y + 1
                                                If y > gintDay Then y = 1
                                            End If
                                        Loop
                                        If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34
                                        hhBack = hhBack - 1
                                        If hhBack < 1 Then
                                            hhBack = gintHour
                                            yBack = yBack - 1
                                            If yBack < 1 Then yBack = gintDay
                                        End If
                                        Do While (gintKihon.iNM(yBack, hhBack) = 0 Or gintKihon.iNM(yBack, hhBack) = 17 Or gintKihon.iNM(yBack, hhBack) = 57)
                                            hhBack = hhBack - 1
                                            If hhBack < 1 Then
                                                hhBack = gintHour
                                                yBack = yBack - 1
                                                If yBack < 1 Then yBack = gintDay
                                            End If
                                        Loop
                                        If sTenaARI.iNM(yBack, hhBack) = 0 Then sTenaARI.iNM(yBack, hhBack) = 34
                                    Next
                                End If
                            Next
                        End If
                    Next
                Else
                    '選択調整時の処理
                    dd_1 = TenaTEIAN.intNum
                    j_1 = TenaTEIAN.intJnum
                    kkk = TenaTEIAN.intKnum
                    YYY = TenaTEIAN.intLEN
                    ' For a Sentaku proposal, the whole two-part scan runs once for each of the
                    ' proposal's CRLT entries, using that entry's intL/intC as the key. An entry
                    ' matched by several keys is walked again, which only re-stamps 62 and finds
                    ' its neighbours already non-zero, so the grid ends up the same.
                    For cntS = 1 To Sentaku(dd_1).intCRLTMAX
                        L0 = Sentaku(dd_1).CRLT(cntS).intL
                        C0 = Sentaku(dd_1).CRLT(cntS).intC
                        '------------
                        'JUGYO(dd).JYUからの制約
                        '------------
                        For j_0 = 0 To gintJyugyo
                            ' The JUGYO part leaves out no entry here, since the proposal's index
                            ' refers to Sentaku rather than JUGYO.
                            If JUGYO(j_0).JYU.numMAX >= 1 And _
                               L0 = JUGYO(j_0).CRLT.intL And _
                               C0 = JUGYO(j_0).CRLT.intC Then
                                For L = 1 To JUGYO(j_0).JYU.numMAX
                                    If JUGYO(j_0).JYU.intDnum(L) > 0 And _
                                       JUGYO(j_0).JYU.intHnum(L) > 0 Then

                                        y = JUGYO(j_0).JYU.intDnum(L)
                                        yBack = y
                                        hh = JUGYO(j_0).JYU.intHnum(L)
                                        hhBack = hh
                                        sTenaARI.iNM(y, hh) = 62
                                        For j = 1 To gintOBIFLG
                                            hh = hh + 1
                                            If hh > gintHour Then
                                                hh = 1
                                                y = y + 1
                                                If y > gintDay Then y = 1
                                            End If
                                            Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                                hh = hh + 1
                                                If hh > gintHour Then
                                                    hh = 1
                                                    y = y + 1
                                                    If y > gintDay Then y = 1
                                                End If
                                            Loop
                                            If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34
                                            hhBack = hhBack - 1
                                            If hhBack < 1 Then
                                                hhBack = gintHour
                                                yBack = yBack - 1
                                                If yBack < 1 Then yBack = gintDay
                                            End If
                                            Do While (gintKihon.iNM(yBack, hhBack) = 0 Or gintKihon.iNM(yBack, hhBack) = 17 Or gintKihon.iNM(yBack, hhBack) = 57)
                                                hhBack = hhBack - 1
                                                If hhBack < 1 Then
                                                    hhBack = gintHour
                                                    yBack = yBack - 1
                                                    If yBack < 1 Then yBack = gintDay
                                                End If
                                            Loop
                                            If sTenaARI.iNM(yBack, hhBack) = 0 Then sTenaARI.iNM(yBack, hhBack) = 34
                                        Next
                                    End If
                                Next
                            End If
                        Next
                        '------------
                        'Sentaku(dd).JYUからの制約
                        '------------
                        For dd = 0 To gintSJyugyo
                            ' dd is again the loop index. The proposal index is kept in dd_1 so
                            ' that it stays valid across the outer cntS loop.
                            kkg = 0
                            kkk0 = 0
                            ' L is borrowed as the CRLT index for this match scan, and the For
                            ' below sets it again.
                            For L = 0 To Sentaku(dd).intCRLTMAX
                                If Sentaku(dd).CRLT(L).intC = C0 Then kkg = 1
                                If Sentaku(dd).CRLT(L).intL = L0 Then kkk0 = 1
                            Next
                            If Sentaku(dd).JYU.numMAX >= 1 And kkg = 1 And kkk0 = 1 Then
                                For L = 1 To Sentaku(dd).JYU.numMAX
                                    If Sentaku(dd).JYU.intDnum(L) > 0 And _
                                       Sentaku(dd).JYU.intHnum(L) > 0 Then
                                        ' Within the proposal's own Sentaku, the entry whose
                                        ' intJnum equals the proposal's is left out; entries of
                                        ' every other Sentaku count.
                                        If dd <> TenaTEIAN.intNum Or _
                                             (dd = TenaTEIAN.intNum And _
                                                Sentaku(dd).JYU.intJnum(L) <> j_1) Then

                                            y = Sentaku(dd).JYU.intDnum(L)
                                            yBack = y
                                            hh = Sentaku(dd).JYU.intHnum(L)
                                            hhBack = hh
                                            sTenaARI.iNM(y, hh) = 62
                                            For j = 1 To gintOBIFLG
                                                hh = hh + 1
                                                If hh > gintHour Then
                                                    hh = 1
                                                    y = y + 1
                                                    If y > gintDay Then y = 1
                                                End If
                                                Do While (gintKihon.iNM(y, hh) = 0 Or gintKihon.iNM(y, hh) = 17 Or gintKihon.iNM(y, hh) = 57)
                                                    hh = hh + 1
                                                    If hh > gintHour Then
                                                        hh = 1
                                                        y = y + 1
                                                        If y > gintDay Then y = 1
                                                    End If
                                                Loop
                                                If sTenaARI.iNM(y, hh) = 0 Then sTenaARI.iNM(y, hh) = 34
                                                hhBack = hhBack - 1
                                                If hhBack < 1 Then
                                                    hhBack = gintHour
                                                    yBack = yBack - 1
                                                    If yBack < 1 Then yBack = gintDay
                                                End If
                                                Do While (gintKihon.iNM(yBack, hhBack) = 0 Or gintKihon.iNM(yBack, hhBack) = 17 Or gintKihon.iNM(yBack, hhBack) = 57)
                                                    hhBack = hhBack - 1
                                                    If hhBack < 1 Then
                                                        hhBack = gintHour
                                                        yBack = yBack - 1
                                                        If yBack < 1 Then yBack = gintDay
                                                    End If
                                                Loop
                                                If sTenaARI.iNM(yBack, hhBack) = 0 Then sTenaARI.iNM(yBack, hhBack) = 34
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    Next
                End If
            End If
        End If

        ' cntS is reused as the counter. The count covers days 1 to gintDay and hours 1 to
        ' gintHour, and leaves out slots marked 62 or 34 as well as slots that held any non-zero
        ' value on entry.
        cntS = 0
        For y = 1 To gintDay
            For hh = 1 To gintHour
                If sTenaARI.iNM(y, hh) = 0 Then cntS = cntS + 1
            Next
        Next

        ' Example: a 5-by-6 grid that starts all 0, with one entry stamped 62 and two neighbours
        ' stamped 34, returns 30 - 3 = 27.
        fChkObi = cntS
    End Function

End Module
