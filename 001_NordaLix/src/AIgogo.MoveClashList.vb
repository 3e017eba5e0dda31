' Builds the shared TENAOSI.TeOSI list of lessons that would clash if the proposed lesson sTeianO
' were moved to a given day and starting period. Entry 1 is the proposal itself with its new
' destination. Later entries are lessons already sitting in the same class, teacher or room slot
' during any period the proposal would span, read from the 定義 occupancy grids (InClass, InTeach,
' InRoom and their 2-suffixed companions). Each added entry is deduplicated by kind, lesson number
' and intJnum, and its length and start period are recounted from the JUGYO or Sentaku timetable
' rows. Regular lessons (intSJ = 1) check one class/teacher/room triple, while electives (intSJ =
' 2) check every CRLT triple whose flag string marks that period; the list is rebuilt from scratch
' on each call.
Partial Module AIgogo

    ''' <summary>
    ''' selDD and selHH are the target day and first target period. selANN is set to 1 when the list
    ''' is built; if sTeianO.intSJ is neither 1 nor 2, the list holds only entry 1.
    ''' </summary>
    Sub sOsiMAKE(ByRef sTeianO As TENAOSI.tblTEIAN, ByVal selDD As Integer, ByVal selHH As Integer, Optional ByRef selANN As Integer = 0)

        Dim i As Integer, j As Integer
        Dim r As Integer
        Dim t As Integer
        Dim s As Integer
        Dim cc As Integer
        Dim hh As Integer
        Dim ss As Integer
        Dim flag3 As Integer
        Dim nasu As Integer
        Dim jyuFIRST As Integer
        Dim jyuLenMAX As Integer
        Dim o As Integer
        Dim ppp As Integer

        Dim jj As Integer
        Dim akj As Integer, aijc As Integer

        ' Maps a room to the index of the last room occupant picked for the current period, so
        ' that a later triple sharing that room takes the next eligible occupant instead of the
        ' same one.
        Dim roomDEL As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        '-------------------------------------
        '   対象データ作成
        '-------------------------------------

        'エリア情報
        TENAOSI.TeOSIMAX = 1
        ' Resets the list: TeOSIMAX is 1 and the array is sized two past it, a margin every ReDim
        ' Preserve below keeps, so the upper bound stays TeOSIMAX + 1.
        ReDim TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)

        ' Entry 1 is the moving lesson, built from sTeianO.Clones() and given the target day and
        ' period as its destination; because dedup scans from index 1, the lesson is not added
        ' again if it already occupies the target slot.
        TENAOSI.TeOSI(1) = sTeianO.Clones()
        TENAOSI.TeOSI(1).intDDD = selDD
        TENAOSI.TeOSI(1).intDHH = selHH

        ' The number of periods checked equals the proposal's length, so a 2-period lesson placed
        ' at selHH = 3 inspects periods 3 and 4.
        jyuLenMAX = sTeianO.intLEN      '必要な授業長さは、希望長さ

        ' cc counts regular clash entries whose lesson uses the proposal's room r; it is not reset
        ' between periods, and once above zero it skips the room check in this branch for the rest
        ' of the call.
        cc = 0
        If sTeianO.intSJ = 1 Then

            s = sTeianO.intNum
            ' o, r and t are the single class, room and teacher of the regular lesson, taken from
            ' its CRLT record.
            o = 定義.JUGYO(s).CRLT.intC
            r = 定義.JUGYO(s).CRLT.intR
            t = 定義.JUGYO(s).CRLT.intT

            'エリアの場合は、[希望]について再調査する必要あり
            ' ただし、元がマルチ教室の場合は、暫定的に指定された１教室でしか再調査しない
            ' 複数教室を再調査する場合、どの教師が移動するのかを特定する必要が有る

            For ii As Integer = 1 To jyuLenMAX
                ' Only one room is checked in this branch, so clearing per period makes each
                ' period's room scan start from occupant 1.
                If roomDEL.Count > 0 Then
                    roomDEL.Clear()
                End If

                hh = selHH + ii - 1

                ' intNum(0) holds the occupant count for this cell and entries 1 to that count
                ' hold lesson numbers; the same index ss selects the matching intHOPT, intJnum and
                ' intKnum.
                If 定義.InClass(o).DDHH(selDD, hh).intNum(0) > 0 Then
                    For ss = 1 To 定義.InClass(o).DDHH(selDD, hh).intNum(0)

                        ' Append first, then dedup: the new slot is filled and compared, and it is
                        ' dropped by decrementing TeOSIMAX if it repeats an earlier entry, so the
                        ' next append overwrites it.
                        TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                        ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)

                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InClass(o).DDHH(selDD, hh).intNum(ss)
                        ' A true comparison is -1 in VB, so intHOPT 30 gives 1 - (-1) = 2
                        ' (elective) and intHOPT 12 gives 1 - 0 = 1 (regular).
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InClass2(o).DDHH(selDD, hh).intHOPT(ss) > 29)                  '1:授業 or 2:選択
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InClass2(o).DDHH(selDD, hh).intJnum(ss)

                        flag3 = 0
                        If TENAOSI.TeOSIMAX > 1 Then
                            For j = 1 To TENAOSI.TeOSIMAX - 1
                                ' Two entries count as the same clash when kind, lesson number and
                                ' intJnum all match, so a lesson met through both its class and
                                ' its teacher is kept once.
                                If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                    flag3 = 1
                                    Exit For
                                End If
                            Next

                        End If

                        If flag3 = 0 Then

                            '' 授業長を設定する操作
                            TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InClass(o).DDHH(selDD, hh).intKnum(ss)

                            ' Recomputes intLEN as the number of the lesson's timetable rows whose
                            ' intJnum matches, and intSHH as the intHnum of the first such row;
                            ' with no match both stay 0. For example, rows with intJnum 2, 5, 2
                            ' and intHnum 4, 6, 7 give intLEN 2 and intSHH 4 for intJnum 2.
                            With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)
                                .intLEN = 0
                                nasu = 0

                                If .intSJ = 1 Then
                                    For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                        If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)
                                            End If

                                            .intLEN = .intLEN + 1
                                        End If
                                    Next

                                    ' A regular clash whose lesson uses room r raises cc, which
                                    ' turns off the room-capacity check below.
                                    If r = 定義.JUGYO(.intNum).CRLT.intR Then

                                        cc = cc + 1
                                    End If


                                Else
                                    ' Electives count their rows in the Sentaku timetable instead
                                    ' of JUGYO.
                                    For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                        If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                            End If

                                            .intLEN = .intLEN + 1
                                        End If
                                    Next
                                End If

                                ' The clash keeps the target day and its found start period as its
                                ' source, and its destination and room-choice fields are zeroed.
                                .intSDD = selDD
                                .intSHH = nasu
                                .intDDD = 0
                                .intDHH = 0
                                .intRSel = 0
                                .intRR = 0

                            End With
                        Else
                            ' Duplicate: the slot is given back and is reused by the next append.
                            TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                        End If

                    Next
                End If

                ' Same collection for the teacher's grid at this period; a lesson already found
                ' through the class is dropped by the dedup.
                If 定義.InTeach(t).DDHH(selDD, hh).intNum(0) > 0 Then
                    For ss = 1 To 定義.InTeach(t).DDHH(selDD, hh).intNum(0)
                        TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                        ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InTeach(t).DDHH(selDD, hh).intNum(ss)
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InTeach2(t).DDHH(selDD, hh).intHOPT(ss) > 29)                'intSJ:1=授業 or 2=選択
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InTeach2(t).DDHH(selDD, hh).intJnum(ss)       '授業上の教師番号

                        flag3 = 0
                        If TENAOSI.TeOSIMAX > 1 Then
                            For j = 1 To TENAOSI.TeOSIMAX - 1
                                If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                    flag3 = 1
                                    Exit For
                                End If
                            Next

                        End If

                        If flag3 = 0 Then

                            '' 授業長を設定する操作
                            TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InTeach(t).DDHH(selDD, hh).intKnum(ss)

                            With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)
                                .intLEN = 0
                                nasu = 0

                                If .intSJ = 1 Then
                                    For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                        If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)

                                            End If

                                            .intLEN = .intLEN + 1
                                        End If
                                    Next

                                    If r = 定義.JUGYO(.intNum).CRLT.intR Then
                                        cc = cc + 1
                                    End If

                                Else
                                    For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                        If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                            End If
                                            .intLEN = .intLEN + 1
                                        End If
                                    Next
                                End If

                                .intSDD = selDD
                                .intSHH = nasu
                                .intDDD = 0
                                .intDHH = 0
                                .intRSel = 0
                                .intRR = 0

                            End With
                        Else
                            TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                        End If

                    Next
                End If


                ' The room is examined only when its occupant count already reaches its capacity
                ' Room(r).intLEN, r is above zero and no clash so far uses room r; for example,
                ' capacity 1 with one occupant triggers it, but capacity 2 with one occupant does
                ' not.
                If 定義.InRoom(r).DDHH(selDD, hh).intNum(0) >= 定義.Room(r).intLEN And r > 0 And cc = 0 Then
                    'ある時間帯に同時に配置できない場合の対応

                    If roomDEL.ContainsKey(r) = False Then
                        roomDEL.Add(r, 0)
                    End If

                    ' Scans the occupants after the last one picked for this room and takes the
                    ' first whose intHOPT is 10-13 or 30-33; the Exit For below limits this to at
                    ' most one room occupant per scan.
                    For ss = (1 + roomDEL(r)) To 定義.InRoom(r).DDHH(selDD, hh).intNum(0)
                        ' Occupants with any other intHOPT are passed over without updating
                        ' roomDEL.
                        If (定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 10 And
                            定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 11 And
                            定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 12 And
                            定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 13 And
                            定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 30 And
                            定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 31 And
                             定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 32 And
                             定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 33) Then
                            Continue For
                        End If

                        ' The chosen room occupant is appended and deduplicated like the class and
                        ' teacher clashes.
                        TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                        ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InRoom(r).DDHH(selDD, hh).intNum(ss)                     '在時限の教室にあるかどうか
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) > 29)
                        TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InRoom2(r).DDHH(selDD, hh).intJnum(ss)       '授業上の教師番号

                        flag3 = 0
                        If TENAOSI.TeOSIMAX > 1 Then
                            For j = 1 To TENAOSI.TeOSIMAX - 1
                                If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                    flag3 = 1
                                    Exit For
                                End If
                            Next

                        End If

                        If flag3 = 0 Then
                            '' 授業長を設定する操作
                            TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InRoom(r).DDHH(selDD, hh).intKnum(ss)

                            With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)
                                .intLEN = 0
                                nasu = 0

                                If .intSJ = 1 Then
                                    For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                        If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)

                                            End If

                                            .intLEN = .intLEN + 1
                                        End If
                                    Next
                                Else
                                    For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                        If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                            If nasu = 0 Then
                                                nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                            End If

                                            .intLEN = .intLEN + 1
                                        End If
                                    Next
                                End If

                                .intSDD = selDD
                                .intSHH = nasu
                                .intDDD = 0
                                .intDHH = 0

                                ' Room-choice fields are filled only when gintUsers is 5,
                                ' 定義.gintIdoSel is nonzero and the room holds more than one
                                ' lesson. In that case intRSel records the capacity and intRR the
                                ' room; otherwise both are 0.
                                If gintUsers <> 5 Or 定義.gintIdoSel = 0 Or 定義.Room(r).intLEN = 1 Then
                                    .intRSel = 0
                                    .intRR = 0
                                Else
                                    .intRSel = 定義.Room(r).intLEN
                                    .intRR = r

                                End If

                            End With
                        Else
                            TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                        End If
                        ' Recorded even when the occupant was a duplicate, so a later scan of this
                        ' room in the same period starts past it.
                        roomDEL(r) = ss
                        Exit For
                    Next


                End If

            Next

        ElseIf sTeianO.intSJ = 2 Then
            '調査する最初の時限
            jyuFIRST = sTeianO.intKnum

            ' For an elective, jyuFIRST (taken from intKnum) is the first position tested in each
            ' CRLT flag string, and s indexes Sentaku.
            s = sTeianO.intNum

            'エリアの場合は、[希望]について再調査する必要あり
            ' ただし、元がマルチ教室の場合は、暫定的に指定された１教室でしか再調査しない
            ' 複数教室を再調査する場合、どの教師が移動するのかを特定する必要が有る

            For ii As Integer = 1 To jyuLenMAX

                ' Unlike the regular branch, roomDEL persists across all CRLT triples of one
                ' period, so two triples in the same room each add a different room occupant.
                If roomDEL.Count > 0 Then
                    roomDEL.Clear()
                End If

                ' Each CRLT triple gives the class o, room r and teacher t of one part of the
                ' elective, and every triple is tested for each period.
                For jj = 1 To 定義.Sentaku(s).intCRLTMAX
                    o = 定義.Sentaku(s).CRLT(jj).intC
                    r = 定義.Sentaku(s).CRLT(jj).intR
                    t = 定義.Sentaku(s).CRLT(jj).intT

                    ' akj counts the triples of this elective that need room r, counting a triple
                    ' only when no earlier triple shares its class or teacher. For example,
                    ' triples (class 1, room 5, teacher 7), (class 2, room 5, teacher 7) and
                    ' (class 3, room 5, teacher 8) give akj = 2 for room 5.
                    akj = 0

                    '   previewの課題抽出
                    For j = 1 To 定義.Sentaku(s).intCRLTMAX
                        If r = 定義.Sentaku(s).CRLT(j).intR Then
                            aijc = 1

                            '------------------------------------------------------------------------------
                            '既にあるものと同一ならば対象外
                            If j > 1 Then
                                For ppp = 1 To j - 1
                                    ' The earlier triple ppp is compared whatever its room, so
                                    ' sharing a class or teacher with any earlier triple excludes
                                    ' this one.
                                    If 定義.Sentaku(s).CRLT(j).intC = 定義.Sentaku(s).CRLT(ppp).intC OrElse 定義.Sentaku(s).CRLT(j).intT = 定義.Sentaku(s).CRLT(ppp).intT Then
                                        aijc = 0
                                        Exit For
                                    End If
                                Next

                            End If

                            ' aijc is 1 for a counted triple and 0 for an excluded one.
                            akj = akj + aijc

                        End If
                    Next

                    ' A triple takes part in this period only when its flag string has ○ at
                    ' position jyuFIRST + ii - 1; for example, jyuFIRST 3 and ii 2 test the fourth
                    ' character. Mid returns an empty string past the end, so a short string skips
                    ' the period.
                    If Mid(New String(定義.Sentaku(s).CRLT(jj).jFlg), jyuFIRST + ii - 1, 1) = "○" Then

                        ' hh is set only inside this test, so a period whose flag is not ○ adds no
                        ' clashes for this triple.
                        hh = selHH + ii - 1

                        ' Class clashes are gathered as in the regular branch, except that cc is
                        ' not tracked here.
                        If 定義.InClass(o).DDHH(selDD, hh).intNum(0) > 0 Then
                            For ss = 1 To 定義.InClass(o).DDHH(selDD, hh).intNum(0)
                                TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                                ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InClass(o).DDHH(selDD, hh).intNum(ss)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InClass2(o).DDHH(selDD, hh).intHOPT(ss) > 29)

                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InClass2(o).DDHH(selDD, hh).intJnum(ss)       '授業上の教師番号

                                flag3 = 0
                                If TENAOSI.TeOSIMAX > 1 Then
                                    For j = 1 To TENAOSI.TeOSIMAX - 1
                                        If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                            flag3 = 1
                                            Exit For
                                        End If
                                    Next

                                End If

                                If flag3 = 0 Then

                                    '' 授業長を設定する操作
                                    TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InClass(o).DDHH(selDD, hh).intKnum(ss)

                                    With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)

                                        .intLEN = 0
                                        nasu = 0

                                        If .intSJ = 1 Then
                                            For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                                If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        Else
                                            For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                                If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        End If
                                        .intSDD = selDD
                                        .intSHH = nasu
                                        .intDDD = 0
                                        .intDHH = 0
                                        .intRSel = 0
                                        .intRR = 0

                                    End With
                                Else
                                    TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                                End If

                            Next

                        End If

                        ' Teacher clashes for this triple are deduplicated against everything
                        ' gathered so far, including entries from other triples and periods.
                        If 定義.InTeach(t).DDHH(selDD, hh).intNum(0) > 0 Then
                            For ss = 1 To 定義.InTeach(t).DDHH(selDD, hh).intNum(0)
                                TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                                ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InTeach(t).DDHH(selDD, hh).intNum(ss)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InTeach2(t).DDHH(selDD, hh).intHOPT(ss) > 29)                'intSJ:1=授業 or 2=選択
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InTeach2(t).DDHH(selDD, hh).intJnum(ss)       '授業上の教師番号

                                flag3 = 0
                                If TENAOSI.TeOSIMAX > 1 Then
                                    For j = 1 To TENAOSI.TeOSIMAX - 1
                                        If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                            flag3 = 1
                                            Exit For
                                        End If
                                    Next

                                End If

                                If flag3 = 0 Then

                                    '' 授業長を設定する操作
                                    TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InTeach(t).DDHH(selDD, hh).intKnum(ss)

                                    With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)
                                        .intLEN = 0

                                        nasu = 0

                                        If .intSJ = 1 Then
                                            For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                                If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        Else
                                            For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                                If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        End If

                                        .intSDD = selDD
                                        .intSHH = nasu
                                        .intDDD = 0
                                        .intDHH = 0
                                        .intRSel = 0
                                        .intRR = 0

                                    End With
                                Else
                                    TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                                End If
                            Next

                        End If


                        ' The room is examined when it is already full, or when its occupants plus
                        ' the akj triples needing it exceed capacity; for example, capacity 2, one
                        ' occupant and akj 2 give 3 > 2. Unlike the regular branch, there is no r
                        ' > 0 or cc test.
                        If 定義.InRoom(r).DDHH(selDD, hh).intNum(0) >= 定義.Room(r).intLEN OrElse 定義.InRoom(r).DDHH(selDD, hh).intNum(0) + akj > 定義.Room(r).intLEN Then

                            'ある時間帯に同時に配置できない場合の対応
                            'jjの場合はない。基本は１教室
                            If roomDEL.ContainsKey(r) = False Then
                                roomDEL.Add(r, 0)
                            End If

                            ' Picks a single eligible occupant as in the regular branch, but
                            ' because roomDEL survives across triples, each further triple in room
                            ' r starts after the occupant taken by the previous one.
                            For ss = (1 + roomDEL(r)) To 定義.InRoom(r).DDHH(selDD, hh).intNum(0)
                                If 定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 10 And
                                    定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 11 And
                                    定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 12 And
                                    定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 13 And
                                    定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 30 And
                                    定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 31 And
                                     定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 32 And
                                     定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) <> 33 Then
                                    Continue For
                                End If

                                TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX + 1
                                ReDim Preserve TENAOSI.TeOSI(TENAOSI.TeOSIMAX + 1)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum = 定義.InRoom(r).DDHH(selDD, hh).intNum(ss)                     '在時限の教室にあるかどうか
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ = 1 - (定義.InRoom2(r).DDHH(selDD, hh).intHOPT(ss) > 29)
                                TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum = 定義.InRoom2(r).DDHH(selDD, hh).intJnum(ss)       '授業上の教師番号

                                flag3 = 0
                                If TENAOSI.TeOSIMAX > 1 Then
                                    For j = 1 To TENAOSI.TeOSIMAX - 1
                                        If TENAOSI.TeOSI(j).intSJ = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intSJ And TENAOSI.TeOSI(j).intNum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intNum And TENAOSI.TeOSI(j).intJnum = TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intJnum _
                                          Then
                                            flag3 = 1
                                            Exit For
                                        End If
                                    Next

                                End If

                                If flag3 = 0 Then
                                    '' 授業長を設定する操作
                                    TENAOSI.TeOSI(TENAOSI.TeOSIMAX).intKnum = 定義.InRoom(r).DDHH(selDD, hh).intKnum(ss)

                                    With TENAOSI.TeOSI(TENAOSI.TeOSIMAX)
                                        .intLEN = 0
                                        nasu = 0

                                        If .intSJ = 1 Then
                                            For i = 1 To 定義.JUGYO(.intNum).JYU.numMAX
                                                If 定義.JUGYO(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.JUGYO(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        Else
                                            For i = 1 To 定義.Sentaku(.intNum).JYU.numMAX
                                                If 定義.Sentaku(.intNum).JYU.intJnum(i) = .intJnum Then
                                                    If nasu = 0 Then
                                                        nasu = 定義.Sentaku(.intNum).JYU.intHnum(i)

                                                    End If

                                                    .intLEN = .intLEN + 1
                                                End If
                                            Next
                                        End If

                                        .intSDD = selDD
                                        .intSHH = nasu
                                        .intDDD = 0
                                        .intDHH = 0

                                        ' Same room-choice rule as in the regular branch.
                                        If gintUsers <> 5 Or 定義.gintIdoSel = 0 Or 定義.Room(r).intLEN = 1 Then
                                            .intRSel = 0
                                            .intRR = 0
                                        Else
                                            .intRSel = 定義.Room(r).intLEN
                                            .intRR = r

                                        End If


                                    End With

                                Else
                                    TENAOSI.TeOSIMAX = TENAOSI.TeOSIMAX - 1
                                End If
                                ' Stored before Exit For, so the next triple using room r in this
                                ' period continues after ss.
                                roomDEL(r) = ss

                                Exit For
                            Next

                        End If

                    End If

                Next
            Next

        End If

        ' Reports completion to the caller; it is set whichever branch ran, including when neither
        ' matched.
        selANN = 1

    End Sub

End Module
