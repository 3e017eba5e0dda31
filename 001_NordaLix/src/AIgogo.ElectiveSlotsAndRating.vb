' fChkS fills the day-by-period grid sTenaARI.iNM with status codes for one proposal and returns
' how many periods stay at 0. It first clears the grid, with 51 for globally masked periods, and
' lets fChkObi mark it when prin.gintOBIFLG is set. It then marks the proposal's own periods with
' 62 and, for each related entry of its elective group, calls AINext.FCSTHR once per day to mark
' that entry. All settings come from module 定義. fHyoukaADD raises a rating within tiers chosen by
' the increment 1, 4 or 7.
Option Strict Off
Option Explicit On
Partial Module AIgogo
Public Function fChkS(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer

        ' Paired partner numbers for the current lesson, filled from index 1; kamN counts them and
        ' is capped at 100 to fit these bounds.
        Dim tKam(100) As Integer
        Dim tKamNo(100) As Integer

        Dim T As Integer, L As Integer, i As Integer, j As Integer
        Dim c As Integer, R As Integer, y As Integer, s As Integer
        Dim dc As Integer, jc As Integer, uc As Integer, lc As Integer
        Dim kam As Integer, kamX As Integer, kamY As Integer, max As Integer, Already As Integer, FLG As Integer
        ' kamL keeps the lesson last scanned across loop passes, so the partner list is rebuilt
        ' only when the lesson changes; it starts at 0.
        Dim kamN As Integer, kamL As Integer

        dc = TenaTEIAN.intNum
        jc = TenaTEIAN.intJnum
        uc = TenaTEIAN.intKnum
        lc = TenaTEIAN.intLEN

        ' Row and column 0 are left alone, because iNM(0,0) of the global mask serves as its
        ' on/off switch.
        For y = 1 To 定義.gintDay
            For s = 1 To 定義.gintHour
                If 定義.gintMASK.iNM(0, 0) > 0 And 定義.gintMASK.iNM(y, s) > 0 And y > 0 And s > 0 Then
                    sTenaARI.iNM(y, s) = 51
                Else
                    sTenaARI.iNM(y, s) = 0
                End If
            Next
        Next

        If prin.gintOBIFLG > 0 Then
            fChkObi(TenaTEIAN, sTenaARI)
        End If

        ' When no length is given, it is the number of JYU.intJnum entries equal to jc; for
        ' example, jc appearing twice among numMAX entries gives lc = 2.
        If lc = 0 Then
            max = 定義.Sentaku(dc).JYU.numMAX
            For j = 1 To max
                If jc = 定義.Sentaku(dc).JYU.intJnum(j) Then
                    lc = lc + 1
                End If
            Next
        End If

        '☆  JIKANWARI
        For j = 1 To lc
            ' Marks lc consecutive periods from intSHH on day intSDD; for example, intSHH = 3 and
            ' lc = 2 marks periods 3 and 4.
            If TenaTEIAN.intSDD >= 0 And TenaTEIAN.intSHH >= 0 Then
                sTenaARI.iNM(TenaTEIAN.intSDD, TenaTEIAN.intSHH - 1 + j) = 62
            End If
        Next

        For i = 1 To 定義.Sentaku(dc).intCRLTMAX
            Already = 0
            For j = 1 To lc
                ' Mid is 1-based, so uc = 5 and lc = 2 tests characters 5 and 6 of jFlg; a "○" in
                ' any of them selects this entry.
                If Mid(New String(定義.Sentaku(dc).CRLT(i).jFlg), uc + j - 1, 1) = "○" Then
                    Already = 1
                End If
            Next
            If Already = 1 Then
                c = 定義.Sentaku(dc).CRLT(i).intC
                R = 定義.Sentaku(dc).CRLT(i).intR
                y = 定義.Sentaku(dc).CRLT(i).intL
                s = 定義.Sentaku(dc).CRLT(i).intT
                ' Bad class, lesson or teacher numbers return 99 at once, and the grid stays
                ' partly filled.
                If c <= 0 Or R < 0 Or y <= 0 Or s < 0 Then
                    fChkS = 99
                    GoTo Seigen9
                End If

                ' Each enabled mask that hits this entry fills the whole grid with its own code
                ' (52 teacher, 53 class, 54 lesson) and returns 0, so no period counts as free.
                If 定義.gintTeachMASK > 0 Then
                    ' 先生マスク
                    If 定義.Teach(s).optMASK > 0 Then
                        fChkS = 0
                        For T = 1 To 定義.gintDay
                            For L = 1 To 定義.gintHour
                                sTenaARI.iNM(T, L) = 52
                            Next
                        Next
                        GoTo Seigen9
                    End If
                End If

                If 定義.gintClassMASK > 0 Then
                    ' クラスマスク
                    If 定義.Class_Renamed(c).optMASK > 0 Then
                        fChkS = 0
                        For T = 1 To 定義.gintDay
                            For L = 1 To 定義.gintHour
                                sTenaARI.iNM(T, L) = 53
                            Next
                        Next
                        GoTo Seigen9
                    End If
                End If

                If 定義.gintLessonMASK > 0 Then
                    ' 授業マスク
                    If 定義.Lesson(y).optMASK > 0 Then
                        fChkS = 0
                        For T = 1 To 定義.gintDay
                            For L = 1 To 定義.gintHour
                                sTenaARI.iNM(T, L) = 54
                            Next
                        Next
                        GoTo Seigen9
                    End If
                End If

                ' kamX counts the entries sharing this R. An entry adds nothing if any earlier
                ' entry in the whole list, whatever its R, has the same class or teacher.
                kamX = 0
                For kam = 1 To 定義.Sentaku(dc).intCRLTMAX
                    If R = 定義.Sentaku(dc).CRLT(kam).intR Then
                        FLG = 1
                        If kam > 1 Then
                            For kamY = 1 To kam - 1
                                If 定義.Sentaku(dc).CRLT(kam).intC = 定義.Sentaku(dc).CRLT(kamY).intC _
                                Or 定義.Sentaku(dc).CRLT(kam).intT = 定義.Sentaku(dc).CRLT(kamY).intT Then
                                    FLG = 0
                                    Exit For
                                End If
                            Next
                        End If
                        kamX = kamX + FLG
                    End If
                Next
                '頻度回数が 0 はダミーにつき
                If kamX = 0 Then kamX = 1


                ' 入力依存
                If 定義.gintABC = 1 Then
                    If kamL <> y Then
                        kamN = 0 : kamL = y
                        For j = 1 To 定義.gintOPTKamMAX
                            If 定義.gintOPTKam(1, j) > 0 Then
                                If 定義.gintOPTKam(1, j) = y Then
                                    If 定義.gintOPTKam(2, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(2, j)
                                        If 定義.gintOPTKam(3, j) > 0 Then
                                            tKam(kamN) = 定義.gintOPTKam(3, j)
                                        Else
                                            tKam(kamN) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(3, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(3, j) : tKam(kamN) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(2, j) = y Then
                                    If 定義.gintOPTKam(1, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(1, j)
                                        If 定義.gintOPTKam(3, j) > 0 Then
                                            tKam(kamN) = 定義.gintOPTKam(3, j)
                                        Else
                                            tKam(kamN) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(2, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(2, j) : tKam(kamN) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(3, j) = y Then
                                    If 定義.gintOPTKam(1, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(1, j)
                                        If 定義.gintOPTKam(2, j) > 0 Then
                                            tKam(kamN) = 定義.gintOPTKam(2, j)
                                        Else
                                            tKam(kamN) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(2, j) > 0 Then
                                        kamN = kamN + 1 : tKamNo(kamN) = 定義.gintOPTKam(2, j) : tKam(kamN) = 0
                                    End If
                                End If
                                If kamN = 100 Then Exit For
                            End If
                        Next
                    End If
                End If

                For T = 1 To 定義.gintDay
                    ' FCSTHR receives this entry's group, class, lesson, teacher, period count and
                    ' partner list, and marks one day of the grid at a time.
                    AINext.FCSTHR(TenaTEIAN, T, lc, sTenaARI.iNM, dc, i, kamX, c, R, y, s, jc, uc, kamN, tKamNo, tKam)
                Next
            End If
        Next

        ' The return value is the count of periods still 0 after all marking; the mask check here
        ' uses = 1, where the first pass used > 0.
        fChkS = 0
        For y = 1 To 定義.gintDay
            For s = 1 To 定義.gintHour
                If 定義.gintMASK.iNM(0, 0) = 1 Then
                    If 定義.gintMASK.iNM(y, s) = 1 Then
                        sTenaARI.iNM(y, s) = 51
                        ' Continue For skips only this period, so a period with mask value 1 is
                        ' set to 51 and not counted as free, while later periods of that day are
                        ' still counted.
                        Continue For
                    End If
                End If
                If sTenaARI.iNM(y, s) = 0 Then fChkS = fChkS + 1
            Next
        Next
Seigen9:
    End Function
    Public Function fHyoukaADD(ByVal iHyouka As Integer, ByVal iADD As Integer) As Integer
        Dim iVal As Integer

        iVal = iHyouka

        ' iADD = 1 raises 0–2 by one. iADD = 4 lifts 0–2 to 4 and raises 3–5 by one. iADD = 7
        ' lifts 0–5 to 7 and raises 6–8 by one. For example, (1, 4) gives 4, (5, 4) gives 6, (8,
        ' 7) gives 9, and (3, 1) stays 3. Any other iADD returns iHyouka unchanged.
        Select Case iADD
            Case 1
                Select Case iHyouka
                    Case 0 To 2
                        iVal = iHyouka + 1
                End Select
            Case 4
                Select Case iHyouka
                    Case 0 To 2
                        iVal = 4
                    Case 3 To 5
                        iVal = iHyouka + 1
                End Select
            Case 7
                Select Case iHyouka
                    Case 0 To 5
                        iVal = 7
                    Case 6 To 8
                        iVal = iHyouka + 1
                End Select
        End Select

        fHyoukaADD = iVal

    End Function
End Module
