' Holds shared scheduling state and the routines that unplace or toggle lessons (JUGYO) and
' elective groups (Sentaku) held in room, teacher and class time slots. They also count how many
' lessons a class, lecture room or room must hold, set against the slots whose availability code
' is 1, 9 or 57. Placement lives in each entry's JYU arrays: a code in the 20s (JUGYO) or 40s
' (Sentaku) means placed at intDnum/intHnum, and subtracting 10 gives the unplaced 10s or 30s. The
' removal routines read entry numbers from InRoom/InTeach/InClass and codes and JYU identifiers
' from the parallel "2" tables, then call sJSSETALL(True) once after their edits. The check
' functions demote out-of-range placements before counting, so they change state as well as report
' it.
Option Strict On

Partial Module AIgogo
    Public gintAkCCnt As Integer
    Public gintGOGOflg As Integer
    Public gintSEIGEN As Integer
    Public gintLIMIT As Integer
    Public errJUGYO As Integer
    Public errSJUGYO As Integer
    Public gintCheckCHK As Integer
    Public gintKamokuLL As Integer
    Public gintTYOI As Integer
    Public gintTYOICNT As Integer
    Public TenaFLG As Integer
    Public NOKORI() As tblNOKORI
    ''' <summary>
    ''' Declared with upper bound 3, so it has four elements, indices 0 to 3.
    ''' </summary>
    Public gintKamokuLLres(3) As Integer

    Public Function tblNOKORIClones(target As tblNOKORI) As tblNOKORI
        Return target.Clones()
    End Function

    ''' <summary>
    ''' Scratch grid shared by fCJcheck and fLJcheck: each ReDims it to 15 by 17 zeroed cells on
    ''' entry and Erases it on exit, so it holds nothing between calls; cell (0,0) doubles as the
    ''' slot total.
    ''' </summary>
    Private Ccnt(,) As Integer
    ''' <summary>
    ''' fRJcheck declares a local Rcnt of the same shape, which hides this field inside that
    ''' function.
    ''' </summary>
    Private Rcnt(,) As Integer
    Private LCNT(,) As Integer
    Private tCNT(,) As Integer

    Public iOSIDASI As Integer
    Public gTimeUp As Integer
    Public setTeach(,) As Integer
    Public setJugyo(,) As Integer
    Public setSentaku(,) As Integer
    Public intNarabiH() As Integer
    Public intNarabiD() As Integer
    Public Narabi As Integer
    Public gHyouka As tblHYOUKA
    Public TeiNow As TENAOSI.tblTEIAN

    '--- 講義室のMASKビットを調べる関数部
    Public Function fintMSKLsn(ByRef iNum As Integer, ByRef iOPT As Byte, ByRef jnum As Integer) As Integer
        ' Returns 1 when the lecture room tied to entry iNum is masked, else 0.
        Dim tt As Integer = 0
        Dim j As Integer
        ' Returns 0 without looking at any lesson when lesson masking is off or there is at most
        ' one user.
        If gintLessonMASK = 0 Or gintUsers <= 1 Then Return 0
        ' Codes below 30 name a JUGYO, whose single CRLT gives the lecture room directly. Codes 30
        ' and up name a Sentaku, which is flagged if any CRLT member has a masked room and "○" at
        ' character jnum of its jFlg, the same position the check functions use for a JYU entry
        ' index.
        If iOPT < 30 Then
            ' An index past gintJyugyo (or gintSJyugyo below) falls through and returns 0 rather
            ' than failing.
            If iNum <= gintJyugyo Then
                If Lesson(JUGYO(iNum).CRLT.intL).optMASK = 1 Then tt = 1
            End If
        Else
            If iNum <= gintSJyugyo Then
                With Sentaku(iNum)
                    For j = 1 To .intCRLTMAX
                        If Lesson(.CRLT(j).intL).optMASK = 1 And Mid(CStr(.CRLT(j).jFlg), jnum, 1) = "○" Then
                            tt = 1 : Exit For
                        End If
                    Next
                End With
            End If
        End If
        Return tt
    End Function

    '--- 組のMASKビットを調べる関数部
    Public Function fintMSKCls(ByRef iNum As Integer, ByRef iOPT As Byte, ByRef jnum As Integer) As Integer
        ' Same test as fintMSKLsn but on each entry's class (intC) instead of its lecture room,
        ' gated by gintClassMASK instead of gintLessonMASK.
        Dim tt As Integer = 0
        Dim j As Integer
        If gintClassMASK = 0 Or gintUsers <= 1 Then Return 0
        If iOPT < 30 Then
            If iNum <= gintJyugyo Then
                If Class_Renamed(JUGYO(iNum).CRLT.intC).optMASK = 1 Then tt = 1
            End If
        Else
            If iNum <= gintSJyugyo Then
                With Sentaku(iNum)
                    For j = 1 To .intCRLTMAX
                        If Class_Renamed(.CRLT(j).intC).optMASK = 1 And Mid(CStr(.CRLT(j).jFlg), jnum, 1) = "○" Then
                            tt = 1 : Exit For
                        End If
                    Next
                End With
            End If
        End If
        Return tt
    End Function


    '--- 台の授業の消去処理
    '--- Iflgが1:手数を数える
    Public Sub RsjOut(ByVal RR As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim i As Integer
        Dim Num_J As Integer
        Dim Num_S As Integer
        Dim ii As Integer
        Dim ij As Integer

        ' RR picks the room and (iD, iH) the day and hour. intNum(0) holds the entry count and
        ' intNum(1..n) the JUGYO or Sentaku numbers, while InRoom2 at the same indices holds each
        ' entry's code and JYU identifier.
        With InRoom(RR).DDHH(iD, iH)
            If .intNum(0) = 0 Then Exit Sub
            ' Only Iflg = 1 adds to the move counters. Any positive Iflg still records each entry
            ' through sItteJ or sItteS, so Iflg = 2 records without counting and 0 does neither.
            If Iflg = 1 Then
                TesuCNT += 1
                ItteCount += 1              '投げ １回分
            End If

            For ii = 1 To .intNum(0)
                Select Case InRoom2(RR).DDHH(iD, iH).intHOPT(ii)
                    ' Unplaced (10s) and placed (20s) codes both take the JUGYO path, so an entry
                    ' is reset whatever its current state.
                    Case 10, 11, 12, 13, 20, 21, 22, 23    '--- Num_JはJUGYO
                        Num_J = InRoom(RR).DDHH(iD, iH).intNum(ii)
                        If Iflg > 0 Then sItteJ(Num_J)
                        ' Searches every JYU entry of the lesson for the identifier stored in the
                        ' slot. Each match is unplaced by zeroing its day and hour and, when its
                        ' code is in the 20s, lowering it by 10, e.g. 22 becomes 12.
                        For i = 1 To JUGYO(Num_J).JYU.numMAX
                            If InRoom2(RR).DDHH(iD, iH).intJnum(ii) = JUGYO(Num_J).JYU.intJnum(i) Then
                                JUGYO(Num_J).JYU.intDnum(i) = 0
                                JUGYO(Num_J).JYU.intHnum(i) = 0
                                If JUGYO(Num_J).JYU.intHOPT(i) > 19 Then JUGYO(Num_J).JYU.intHOPT(i) = CShort(JUGYO(Num_J).JYU.intHOPT(i) - 10)
                            End If
                        Next
                    Case 30, 31, 32, 33, 40, 41, 42, 43    '--- Num_SはSentaku
                        Num_S = InRoom(RR).DDHH(iD, iH).intNum(ii)
                        If Iflg > 0 Then sItteS(Num_S)
                        For ij = 1 To Sentaku(Num_S).JYU.numMAX
                            If InRoom2(RR).DDHH(iD, iH).intJnum(ii) = Sentaku(Num_S).JYU.intJnum(ij) Then
                                Sentaku(Num_S).JYU.intDnum(ij) = 0
                                Sentaku(Num_S).JYU.intHnum(ij) = 0
                                ' Sentaku codes in the 40s drop to the 30s the same way, e.g. 41
                                ' becomes 31.
                                If Sentaku(Num_S).JYU.intHOPT(ij) > 39 Then Sentaku(Num_S).JYU.intHOPT(ij) = CShort(Sentaku(Num_S).JYU.intHOPT(ij) - 10)
                            End If
                        Next
                End Select
            Next
            ' Runs once after every entry of the slot is reset; the slot tables themselves are not
            ' changed in this routine, only the JYU arrays.
            sJSSETALL(True)
        End With
    End Sub

    '--- 教授の授業の消去処理
    Public Sub TsjOut(ByVal TT As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim i As Integer
        Dim Num_J As Integer
        Dim Num_S As Integer
        Dim ii As Integer
        Dim ij As Integer

        ' Same steps as RsjOut, but for teacher TT, reading InTeach for entry numbers and InTeach2
        ' for codes and identifiers.
        With InTeach(TT).DDHH(iD, iH)
            If .intNum(0) = 0 Then Exit Sub
            If Iflg = 1 Then
                TesuCNT += 1
                ItteCount += 1              '投げ １回分
            End If

            For ii = 1 To .intNum(0)
                Select Case InTeach2(TT).DDHH(iD, iH).intHOPT(ii)
                    Case 10, 11, 12, 13, 20, 21, 22, 23    '--- Num_JはJUGYO
                        Num_J = InTeach(TT).DDHH(iD, iH).intNum(ii)
                        If Iflg > 0 Then sItteJ(Num_J)
                        For i = 1 To JUGYO(Num_J).JYU.numMAX
                            If InTeach2(TT).DDHH(iD, iH).intJnum(ii) = JUGYO(Num_J).JYU.intJnum(i) Then
                                JUGYO(Num_J).JYU.intDnum(i) = 0
                                JUGYO(Num_J).JYU.intHnum(i) = 0
                                If JUGYO(Num_J).JYU.intHOPT(i) > 19 Then JUGYO(Num_J).JYU.intHOPT(i) = CShort(JUGYO(Num_J).JYU.intHOPT(i) - 10)
                            End If
                        Next
                    Case 30, 31, 32, 33, 40, 41, 42, 43    '--- Num_SはSentaku
                        Num_S = InTeach(TT).DDHH(iD, iH).intNum(ii)
                        If Iflg > 0 Then sItteS(Num_S)
                        For ij = 1 To Sentaku(Num_S).JYU.numMAX
                            If InTeach2(TT).DDHH(iD, iH).intJnum(ii) = Sentaku(Num_S).JYU.intJnum(ij) Then
                                Sentaku(Num_S).JYU.intDnum(ij) = 0
                                Sentaku(Num_S).JYU.intHnum(ij) = 0
                                If Sentaku(Num_S).JYU.intHOPT(ij) > 39 Then Sentaku(Num_S).JYU.intHOPT(ij) = CShort(Sentaku(Num_S).JYU.intHOPT(ij) - 10)
                            End If
                        Next
                End Select
            Next
            sJSSETALL(True)
        End With
    End Sub

    '--- 組の授業の消去処理
    Public Sub CsjOut(ByVal CC As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim i As Integer
        Dim Num_J As Integer
        Dim Num_S As Integer
        Dim ii As Integer
        Dim ij As Integer

        ' Same steps as RsjOut for class CC; entry numbers come from InClass through this With
        ' block, codes and identifiers from InClass2.
        With InClass(CC).DDHH(iD, iH)
            If .intNum(0) = 0 Then Exit Sub
            If Iflg = 1 Then
                TesuCNT += 1
                ItteCount += 1              '投げ １回分
            End If

            For ii = 1 To .intNum(0)
                Select Case InClass2(CC).DDHH(iD, iH).intHOPT(ii)
                    Case 10, 11, 12, 13, 20, 21, 22, 23    '--- Num_JはJUGYO
                        Num_J = .intNum(ii)
                        If Iflg > 0 Then sItteJ(Num_J)
                        For i = 1 To JUGYO(Num_J).JYU.numMAX
                            If InClass2(CC).DDHH(iD, iH).intJnum(ii) = JUGYO(Num_J).JYU.intJnum(i) Then
                                JUGYO(Num_J).JYU.intDnum(i) = 0
                                JUGYO(Num_J).JYU.intHnum(i) = 0
                                If JUGYO(Num_J).JYU.intHOPT(i) > 19 Then JUGYO(Num_J).JYU.intHOPT(i) = CShort(JUGYO(Num_J).JYU.intHOPT(i) - 10)
                            End If
                        Next
                    Case 30, 31, 32, 33, 40, 41, 42, 43    '--- Num_SはSentaku
                        Num_S = .intNum(ii)
                        If Iflg > 0 Then sItteS(Num_S)
                        For ij = 1 To Sentaku(Num_S).JYU.numMAX
                            If InClass2(CC).DDHH(iD, iH).intJnum(ii) = Sentaku(Num_S).JYU.intJnum(ij) Then
                                Sentaku(Num_S).JYU.intDnum(ij) = 0
                                Sentaku(Num_S).JYU.intHnum(ij) = 0
                                If Sentaku(Num_S).JYU.intHOPT(ij) > 39 Then Sentaku(Num_S).JYU.intHOPT(ij) = CShort(Sentaku(Num_S).JYU.intHOPT(ij) - 10)
                            End If
                        Next
                End Select
            Next
            sJSSETALL(True)
        End With
    End Sub

    '--- 教授の追加交換時
    Public Sub TsjTuKaku(ByVal TT As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim i As Integer
        Dim Num_J As Integer
        Dim Num_S As Integer
        Dim ij As Integer

        ' Unlike TsjOut, this keeps day and hour and flips the code between placed and unplaced,
        ' for the teacher slot's first entry only.
        With InTeach(TT).DDHH(iD, iH)
            If .intNum(0) = 0 Then Exit Sub
            If Iflg = 1 Then
                TesuCNT += 1
                ItteCount += 1              '投げ １回分
            End If

            ' Runs exactly once, for entry 1; any further entries in the slot are ignored.
            For i = 1 To 1
                Select Case InTeach2(TT).DDHH(iD, iH).intHOPT(i)
                    Case 10, 11, 12, 13, 20, 21, 22, 23    '--- Num_JはJUGYO
                        Num_J = InTeach(TT).DDHH(iD, iH).intNum(i)
                        If Iflg > 0 Then sItteJ(Num_J)
                        For ij = 1 To JUGYO(Num_J).JYU.numMAX
                            If InTeach2(TT).DDHH(iD, iH).intJnum(i) = JUGYO(Num_J).JYU.intJnum(ij) Then
                                ' Codes above 19 drop by 10 and the rest rise by 10, e.g. 21
                                ' becomes 11 and 11 becomes 21, so a second call on the same slot
                                ' undoes the first.
                                If JUGYO(Num_J).JYU.intHOPT(ij) > 19 Then
                                    JUGYO(Num_J).JYU.intHOPT(ij) = CShort(JUGYO(Num_J).JYU.intHOPT(ij) - 10)
                                Else
                                    JUGYO(Num_J).JYU.intHOPT(ij) = CShort(JUGYO(Num_J).JYU.intHOPT(ij) + 10)
                                End If
                            End If
                        Next
                    Case 30, 31, 32, 33, 40, 41, 42, 43    '--- Num_SはSentaku
                        Num_S = InTeach(TT).DDHH(iD, iH).intNum(i)
                        If Iflg > 0 Then sItteS(Num_S)
                        For ij = 1 To Sentaku(Num_S).JYU.numMAX
                            If InTeach2(TT).DDHH(iD, iH).intJnum(i) = Sentaku(Num_S).JYU.intJnum(ij) Then
                                ' Same toggle for Sentaku with 39 as the boundary, e.g. 43 becomes
                                ' 33 and 31 becomes 41.
                                If Sentaku(Num_S).JYU.intHOPT(ij) > 39 Then
                                    Sentaku(Num_S).JYU.intHOPT(ij) = CShort(Sentaku(Num_S).JYU.intHOPT(ij) - 10)
                                Else
                                    Sentaku(Num_S).JYU.intHOPT(ij) = CShort(Sentaku(Num_S).JYU.intHOPT(ij) + 10)
                                End If
                            End If
                        Next
                End Select
            Next
            sJSSETALL(True)
        End With
    End Sub
    '------------------------------------------------------------------------
    '---[1]組授業のチェック（受けれられる授業数を返す）
    '------------------------------------------------------------------------
    Public Function fCJcheck(ByVal CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim t3 As Integer
        Dim ER1 As Integer

        ' The return value and c0 are zeroed first, but Jcnt, SJcnt and CCcnt are only written at
        ' the end, so an out-of-range CC leaves them as the caller passed them.
        fCJcheck = 0
        c0 = 0
        t1 = 0
        t2 = 0
        ER1 = 0
        t3 = 0
        If CC > gintClass OrElse CC <= 0 Then Exit Function

        ReDim Ccnt(14, 16)
        For i = 1 To gintDay
            For j = 1 To gintHour
                ' c0 counts the class's slots coded 1, 9 or 57; codes 0, 17 and any other value
                ' add nothing.
                Select Case Class_Renamed(CC).iOPT.iNM(i, j)
                    Case 0, 17
                    Case 1, 9, 57
                        c0 += 1
                End Select
            Next
        Next

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' Only JUGYO whose CRLT class is CC are counted.
                If CC = JUGYO(i).CRLT.intC Then
                    For j = 1 To JUGYO(i).JYU.numMAX
                        Select Case JUGYO(i).JYU.intHOPT(j)
                            Case 10, 11, 12, 13
                                t1 += 1
                            Case 20, 21, 22, 23
                                ' A placed entry whose day and hour are within gintDay and
                                ' gintHour counts in t2 and marks its slot. Otherwise it is
                                ' demoted to the 10s with day and hour zeroed and counted as
                                ' unplaced in t1.
                                If gintDay >= JUGYO(i).JYU.intDnum(j) And gintHour >= JUGYO(i).JYU.intHnum(j) Then
                                    t2 += 1
                                    Ccnt(JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j)) = 1
                                Else
                                    t1 += 1
                                    JUGYO(i).JYU.intHOPT(j) = CShort(JUGYO(i).JYU.intHOPT(j) - 10)
                                    JUGYO(i).JYU.intDnum(j) = 0
                                    JUGYO(i).JYU.intHnum(j) = 0
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                If Sentaku(i).intCRLTMAX > 0 Then
                    If Sentaku(i).JYU.numMAX > 0 Then
                        For j = 1 To Sentaku(i).JYU.numMAX
                            ' For each JYU entry j, the group's members are scanned for one in
                            ' class CC with "○" at position j of jFlg. The first such member
                            ' classifies the entry and Exit For ends the scan, so the entry counts
                            ' once even when several members match.
                            For ii = 1 To Sentaku(i).intCRLTMAX
                                If CC = Sentaku(i).CRLT(ii).intC Then
                                    '--- Sentaku(i).JYU.intHOPT(j)が30-33または40-43の場合
                                    If Mid(New String(Sentaku(i).CRLT(ii).jFlg), j, 1) = "○" Then
                                        Select Case Sentaku(i).JYU.intHOPT(j)
                                            Case 30, 31, 32, 33
                                                t3 += 1
                                            Case 40, 41, 42, 43
                                                ' Placed Sentaku entries in range count in ER1 and
                                                ' mark the shared grid; out-of-range ones are
                                                ' demoted to the 30s and counted in t3.
                                                If gintDay >= Sentaku(i).JYU.intDnum(j) And gintHour >= Sentaku(i).JYU.intHnum(j) Then
                                                    ER1 += 1
                                                    Ccnt(Sentaku(i).JYU.intDnum(j), Sentaku(i).JYU.intHnum(j)) = 1
                                                Else
                                                    t3 += 1
                                                    Sentaku(i).JYU.intHOPT(j) = CShort(Sentaku(i).JYU.intHOPT(j) - 10)
                                                    Sentaku(i).JYU.intDnum(j) = 0
                                                    Sentaku(i).JYU.intHnum(j) = 0
                                                End If
                                        End Select
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            Next
        End If
        ' Cells are set to 1 rather than added, so Ccnt(0,0) becomes the number of distinct
        ' occupied slots: a lesson and an elective both at day 2 hour 3 count once.
        For i = 1 To gintDay
            For j = 1 To gintHour
                If Ccnt(i, j) = 1 Then
                    Ccnt(0, 0) += 1
                End If
            Next
        Next
        ' Unplaced entries plus distinct occupied slots, minus c0. Example: c0 = 3, t1 = 2, t3 =
        ' 1, and four placed JUGYO plus one placed Sentaku over three distinct slots give 2 + 1 +
        ' 3 - 3 = 3, CCcnt = 6, Jcnt = 2 + 4 = 6 and SJcnt = 1 + 1 = 2.
        fCJcheck = t3 + t1 + Ccnt(0, 0) - c0
        CCcnt = t3 + t1 + Ccnt(0, 0)
        Jcnt = t1 + t2
        SJcnt = t3 + ER1
        ' Releases the shared grid so the next call, here or in fLJcheck, starts from a new array.
        Erase Ccnt
    End Function
    '------------------------------------------------------------------------
    '---[2]講義室のチェック（受けれられる授業数を返す）
    '------------------------------------------------------------------------
    Public Function fLJcheck(ByVal CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim t3 As Integer
        Dim ER1 As Integer

        ' Same counting as fCJcheck for lecture room CC (matched on intL, bounded by gintLesson),
        ' except that slot cells are incremented instead of set.
        fLJcheck = 0
        c0 = 0
        t1 = 0
        t2 = 0
        ER1 = 0
        t3 = 0
        If CC > gintLesson OrElse CC <= 0 Then Exit Function

        ReDim Ccnt(14, 16)
        For i = 1 To gintDay
            For j = 1 To gintHour
                Select Case Lesson(CC).iOPT.iNM(i, j)
                    Case 0, 17
                    Case 1, 9, 57
                        c0 += 1
                End Select
            Next
        Next

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                If CC = JUGYO(i).CRLT.intL Then
                    For j = 1 To JUGYO(i).JYU.numMAX
                        Select Case JUGYO(i).JYU.intHOPT(j)
                            Case 10, 11, 12, 13
                                t1 += 1
                            Case 20, 21, 22, 23
                                If gintDay >= JUGYO(i).JYU.intDnum(j) And gintHour >= JUGYO(i).JYU.intHnum(j) Then
                                    t2 += 1
                                    ' Cells accumulate, so two lessons placed in the same slot
                                    ' leave 2 in that cell.
                                    Ccnt(JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j)) += 1
                                Else
                                    t1 += 1
                                    JUGYO(i).JYU.intHOPT(j) = CShort(JUGYO(i).JYU.intHOPT(j) - 10)
                                    JUGYO(i).JYU.intDnum(j) = 0
                                    JUGYO(i).JYU.intHnum(j) = 0
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                If Sentaku(i).intCRLTMAX > 0 Then
                    If Sentaku(i).JYU.numMAX > 0 Then
                        For j = 1 To Sentaku(i).JYU.numMAX
                            For ii = 1 To Sentaku(i).intCRLTMAX
                                If CC = Sentaku(i).CRLT(ii).intL Then
                                    '--- Sentaku(i).JYU.intHOPT(j)が30-33または40-43の場合
                                    If Mid(New String(Sentaku(i).CRLT(ii).jFlg), j, 1) = "○" Then
                                        Select Case Sentaku(i).JYU.intHOPT(j)
                                            Case 30, 31, 32, 33
                                                t3 += 1
                                            Case 40, 41, 42, 43
                                                If gintDay >= Sentaku(i).JYU.intDnum(j) And gintHour >= Sentaku(i).JYU.intHnum(j) Then
                                                    ER1 += 1
                                                    Ccnt(Sentaku(i).JYU.intDnum(j), Sentaku(i).JYU.intHnum(j)) += 1
                                                Else
                                                    t3 += 1
                                                    Sentaku(i).JYU.intHOPT(j) = CShort(Sentaku(i).JYU.intHOPT(j) - 10)
                                                    Sentaku(i).JYU.intDnum(j) = 0
                                                    Sentaku(i).JYU.intHnum(j) = 0
                                                End If
                                        End Select
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            Next
        End If
        ' Summing the counts keeps every placed entry even when slots are shared: cells of 2 and 1
        ' give Ccnt(0,0) = 3, where fCJcheck would give 2.
        For i = 1 To gintDay
            For j = 1 To gintHour
                If Ccnt(i, j) >= 1 Then
                    Ccnt(0, 0) += Ccnt(i, j)
                End If
            Next
        Next
        fLJcheck = t3 + t1 + Ccnt(0, 0) - c0
        CCcnt = t3 + t1 + Ccnt(0, 0)
        Jcnt = t1 + t2
        SJcnt = t3 + ER1
        Erase Ccnt
    End Function
    '------------------------------------------------------------------------
    '---[3]台のチェック（受けれられる授業数を返す）
    '------------------------------------------------------------------------
    Public Function fRJcheck(ByVal CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim t3 As Integer
        Dim ER1 As Integer

        fRJcheck = 0
        c0 = 0
        t1 = 0
        t2 = 0
        ER1 = 0
        t3 = 0
        ' Like the other checks, an out-of-range CC returns 0 and leaves Jcnt, SJcnt and CCcnt as
        ' passed.
        If CC > gintRoom OrElse CC <= 0 Then Exit Function

        ' Local grid that starts zeroed on each call and hides the module field of the same name.
        Dim Rcnt(14, 16) As Integer
        For i = 1 To gintDay
            For j = 1 To gintHour
                ' Code 57 adds 1 to c0, while codes 1 and 9 add the room's intLEN per slot: with
                ' intLEN 3, two slots coded 1 and one coded 57 give c0 = 7.
                Select Case Room(CC).iOPT.iNM(i, j)
                    Case 0, 17
                    Case 57
                        If CC <= gintRoom Then c0 += 1
                    Case 1, 9
                        c0 += Room(CC).intLEN
                End Select
            Next
        Next

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' Entries are matched on CRLT.intR; slot marks are set to 1, so each slot counts
                ' once, as in fCJcheck.
                If CC = JUGYO(i).CRLT.intR Then
                    For j = 1 To JUGYO(i).JYU.numMAX
                        Select Case JUGYO(i).JYU.intHOPT(j)
                            Case 10, 11, 12, 13
                                t1 += 1
                            Case 20, 21, 22, 23
                                If gintDay >= JUGYO(i).JYU.intDnum(j) And gintHour >= JUGYO(i).JYU.intHnum(j) Then
                                    t2 += 1
                                    Rcnt(JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j)) = 1
                                Else
                                    t1 += 1
                                    JUGYO(i).JYU.intHOPT(j) = CShort(JUGYO(i).JYU.intHOPT(j) - 10)
                                    JUGYO(i).JYU.intDnum(j) = 0
                                    JUGYO(i).JYU.intHnum(j) = 0
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                If Sentaku(i).intCRLTMAX > 0 Then
                    If Sentaku(i).JYU.numMAX > 0 Then
                        For j = 1 To Sentaku(i).JYU.numMAX
                            For ii = 1 To Sentaku(i).intCRLTMAX
                                If CC = Sentaku(i).CRLT(ii).intR Then
                                    '--- Sentaku(i).JYU.intHOPT(j)が30-33または40-43の場合
                                    If Mid(New String(Sentaku(i).CRLT(ii).jFlg), j, 1) = "○" Then
                                        Select Case Sentaku(i).JYU.intHOPT(j)
                                            Case 30, 31, 32, 33
                                                t3 += 1
                                            Case 40, 41, 42, 43
                                                If gintDay >= Sentaku(i).JYU.intDnum(j) And gintHour >= Sentaku(i).JYU.intHnum(j) Then
                                                    ER1 += 1
                                                    Rcnt(Sentaku(i).JYU.intDnum(j), Sentaku(i).JYU.intHnum(j)) = 1
                                                Else
                                                    t3 += 1
                                                    Sentaku(i).JYU.intHOPT(j) = CShort(Sentaku(i).JYU.intHOPT(j) - 10)
                                                    Sentaku(i).JYU.intDnum(j) = 0
                                                    Sentaku(i).JYU.intHnum(j) = 0
                                                End If
                                        End Select
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            Next
        End If

        For i = 1 To gintDay
            For j = 1 To gintHour
                ' Counts distinct marked slots into the (0,0) cell.
                If Rcnt(i, j) = 1 Then Rcnt(0, 0) += 1
            Next
        Next
        ' Same formula as fCJcheck; the result goes negative when c0 is larger, e.g. intLEN 3 and
        ' two slots coded 1 (c0 = 6) with one unplaced entry and nothing placed give 1 - 6 = -5.
        fRJcheck = t3 + t1 + Rcnt(0, 0) - c0
        CCcnt = t3 + t1 + Rcnt(0, 0)
        Jcnt = t1 + t2
        SJcnt = t3 + ER1
        Array.Clear(Rcnt, 0, Rcnt.Length)
    End Function

End Module
