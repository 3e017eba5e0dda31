' Decides whether one placement proposal can start at day iD, period iH. It returns 0 when every
' check passes, or a code for the rule that objected. The proposal's Sentaku entry supplies rows
' giving class, room, lesson and teacher. For each row flagged at the proposal's position, it
' tests each period of the span against shared timetable state: occupancy grids per teacher, class
' and room, their companion grids holding placement kinds, masks, option tables and lesson
' attributes. It then runs day-level rules for that row. Hard failures jump straight to the single
' exit, while softer codes stay in one variable that later checks read and may replace.
Option Strict Off
Option Explicit On

Partial Module AIgogo
    ''' <summary>
    ''' iD is used as a day index bounded by gintDay and iH as the first period bounded by gintHour.
    ''' The ByRef arguments are only read in the code shown. The result is 0 only if nothing along
    ''' the way sets a code. Because the code variable is set to 0 once, before the row loop, a soft
    ''' code from one row is never cleared by a later row, only replaced.
    ''' </summary>
    Public Function fChkTS(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef iD As Integer, ByRef iH As Integer) As Integer
        '---------------------------------------------------------------------------------------------------
        '　機能：指定された日時への教員提案が可能かチェックする
        '　戻値：0=OK、その他=不可
        '---------------------------------------------------------------------------------------------------
        Dim bOPT1JKN As Boolean = True

        Dim i As Integer, j As Integer, G As Integer
        Dim o As Integer, s As Integer, x As Integer, y As Integer
        Dim by As Integer, bx As Integer
        Dim cb As Integer, cc As Integer, dc As Integer, k1 As Integer
        Dim ii As Integer
        Dim M1 As Integer, MT As Integer
        Dim pb As Integer, yy As Integer, Kk As Integer, LEN_Renamed As Integer
        Dim kx As Integer, l1 As Integer

        Dim C01 As Integer
        Dim C02 As Integer
        Dim L01 As Integer
        Dim L02 As Integer

        Dim J0() As Integer 'ABCコード登録者配列
        Dim L0() As Integer 'ABCコード科目配列
        ' Both arrays are used from index 1 and sized 0..100, which is why the list-building loop
        ' stops once 100 pairs have been collected.
        J0 = New Integer(100) {}
        L0 = New Integer(100) {}
        Dim an As Integer
        Dim jx As Integer
        Dim ap As Integer
        Dim aq As Integer 'return値

        ' pb indexes Sentaku and identifies the proposal's entry throughout. yy and Kk must be
        ' equal (checked next), so every later offset written as iH + LEN_Renamed + yy - Kk
        ' reduces to iH + LEN_Renamed, the period just after the span.
        pb = TenaTEIAN.intNum
        yy = TenaTEIAN.intJnum
        Kk = TenaTEIAN.intKnum
        LEN_Renamed = TenaTEIAN.intLEN


        ' A proposal whose two position numbers differ is refused with 98 before any grid is read,
        ' so later code can rely on yy = Kk.
        If yy <> Kk Then
            aq = 98
            GoTo ByeBye
        End If

        aq = 0

        '禁止枠マスタチェック
        If gintMASK.iNM(0, 0) > 0 Then
            ' The mask grid's (0, 0) cell acts as an enable switch. When enabled and the start
            ' cell is marked, 51 is returned at once, without the per-row work or the exit label.
            ' Only the start period is tested here; the other periods of the span are tested
            ' inside the slot loop.
            If gintMASK.iNM(iD, iH) > 0 Then
                If iD > 0 And iH > 0 Then
                    aq = 51
                    fChkTS = aq
                    Exit Function
                End If
            End If
        End If

        '応急処置
        If gintOBIFLG > 0 Then
            ' The alternative check runs only when gintOBIFLG is positive. Any positive result
            ' ends the function with that result, so the row checks below start with a code of 0.
            aq = fChkTObi(TenaTEIAN, iD, iH)
        End If

        If aq > 0 Then GoTo ByeBye

        '対象日の設定がなすべき項目でマスタと整合していない。
        'その場合はエラー扱いでリターンする。
        For i = 1 To Sentaku(pb).intCRLTMAX
            ' Mid$ is 1-based, so position Kk of the row's flag string selects this proposal's
            ' column. Rows whose string is shorter than Kk yield an empty string and are skipped
            ' like rows without the mark.
            If Mid$(Sentaku(pb).CRLT(i).jFlg, Kk, 1) = "○" Then

                ' C01, M1, L01 and MT are the indices this row uses into the class, room, lesson
                ' and teacher tables and grids for every check below. M1 comes from the row's room
                ' field (intR).
                C01 = Sentaku(pb).CRLT(i).intC
                M1 = Sentaku(pb).CRLT(i).intR
                L01 = Sentaku(pb).CRLT(i).intL
                MT = Sentaku(pb).CRLT(i).intT

                '禁止組優先(Teach)
                If gintTeachMASK > 0 Then
                    ' Exit For here leaves the row loop itself, so 52, 53 or 54 is returned
                    ' without checking later rows. The teacher mask is tested before the class
                    ' mask, which is tested before the lesson mask.
                    If Teach(MT).optMASK > 0 Then
                        aq = 52
                        Exit For
                    End If
                End If
                '禁止組優先(Class)
                If gintClassMASK > 0 Then
                    If Class_Renamed(C01).optMASK > 0 Then
                        aq = 53
                        Exit For
                    End If
                End If
                '禁止組優先(Lesson)
                If gintLessonMASK > 0 Then
                    If Lesson(L01).optMASK > 0 Then
                        aq = 54
                        Exit For
                    End If
                End If

                '前提として授業配当がソートされた状態、つまり交流であることのチェックを入れる

                G = 0
                ' G counts rows that share room M1 and whose class and teacher both differ from
                ' every earlier row of the entry, of any room and whether flagged or not. Example:
                ' rows (class A, teacher X, room R), (A, Y, R), (B, Z, R) give 1 + 0 + 1, so G =
                ' 2. G is the number of places the entry adds to the room in the capacity tests.
                For j = 1 To Sentaku(pb).intCRLTMAX
                    If M1 = Sentaku(pb).CRLT(j).intR Then
                        bx = 1
                        If j > 1 Then
                            For x = 1 To j - 1
                                If Sentaku(pb).CRLT(j).intC = Sentaku(pb).CRLT(x).intC Or Sentaku(pb).CRLT(j).intT = Sentaku(pb).CRLT(x).intT Then
                                    bx = 0
                                    Exit For
                                End If
                            Next
                        End If
                        G = G + bx
                    End If

                Next
                ' G can be 0 when every row using this room repeats a class or teacher from an
                ' earlier row. Raising it to 1 makes the room tests always count at least this
                ' entry.
                If G = 0 Then
                    G = 1
                End If

                '教員連続可能数
                Dim MaxRen As Integer

                'ABC承認者配列にデータが入っていると、
                '○の科目の登録者であっても○として扱わない。
                If gintABC = 1 Then
                    ' The list is rebuilt for each row from the gintOPTKam triples in which column
                    ' 1 is positive and one column equals L01. J0 takes the first other positive
                    ' column and L0 the remaining one, or 0. Example: (L01, 7, 9) adds J0=7, L0=9.
                    ' (L01, 0, 9) adds J0=9, L0=0. (5, L01, 0) adds J0=5, L0=0. A triple with
                    ' column 1 not positive adds nothing.
                    kx = 0
                    k1 = gintOPTKamMAX                   'ABCコード科目設定数
                    For j = 1 To k1
                        If gintOPTKam(1, j) > 0 Then
                            If gintOPTKam(1, j) = L01 Then
                                If gintOPTKam(2, j) > 0 Then
                                    kx = kx + 1
                                    J0(kx) = gintOPTKam(2, j)
                                    If gintOPTKam(3, j) > 0 Then
                                        L0(kx) = gintOPTKam(3, j)
                                    Else
                                        L0(kx) = 0
                                    End If
                                Else
                                    If gintOPTKam(3, j) > 0 Then
                                        kx = kx + 1
                                        J0(kx) = gintOPTKam(3, j)
                                        L0(kx) = 0
                                    End If
                                End If
                            ElseIf gintOPTKam(2, j) = L01 Then
                                If gintOPTKam(1, j) > 0 Then
                                    kx = kx + 1
                                    J0(kx) = gintOPTKam(1, j)
                                    If gintOPTKam(3, j) > 0 Then
                                        L0(kx) = gintOPTKam(3, j)
                                    Else
                                        L0(kx) = 0
                                    End If
                                Else
                                    If gintOPTKam(2, j) > 0 Then
                                        kx = kx + 1
                                        J0(kx) = gintOPTKam(2, j)
                                        L0(kx) = 0
                                    End If
                                End If
                            ElseIf gintOPTKam(3, j) = L01 Then
                                If gintOPTKam(1, j) > 0 Then
                                    kx = kx + 1
                                    J0(kx) = gintOPTKam(1, j)
                                    If gintOPTKam(2, j) > 0 Then
                                        L0(kx) = gintOPTKam(2, j)
                                    Else
                                        L0(kx) = 0
                                    End If
                                Else
                                    If gintOPTKam(2, j) > 0 Then
                                        kx = kx + 1
                                        J0(kx) = gintOPTKam(2, j)
                                        L0(kx) = 0
                                    End If
                                End If
                            End If
                            If kx = 100 Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' dc walks the periods covered by the proposal. Example: iH=3 and LEN_Renamed=2
                ' check periods 3 and 4.
                For o = 1 To LEN_Renamed
                    dc = iH + o - 1
                    '禁止枠（強制あき）の時には、直接の抜け出し手続きが必要
                    If gintMASK.iNM(0, 0) = 1 Then
                        ' Unlike the start-only test above, this one requires the cell value to be
                        ' exactly 1 on any period of the span. Exit For leaves only the slot loop,
                        ' so the day-level checks below still run for this row and some of them
                        ' can replace 51.
                        If gintMASK.iNM(iD, dc) = 1 Then
                            aq = 51
                            Exit For
                        End If
                    End If

                    ' A span running past the last period is refused. Example: gintHour=6, iH=6,
                    ' LEN_Renamed=2 reaches dc=7, giving 99.
                    If dc > gintHour Then
                        aq = 99
                        GoTo ByeBye
                    End If

                    ' A cell whose base grid value is 0, 17 or 57, or whose class option is 0,
                    ' refuses the placement with 99. The same three base values are skipped as
                    ' non-periods by the wrapping continuity scan further down.
                    If gintKihon.iNM(iD, dc) = 0 Or gintKihon.iNM(iD, dc) = 17 Or gintKihon.iNM(iD, dc) = 57 Or Class_Renamed(C01).iOPT.iNM(iD, dc) = 0 Then
                        aq = 99
                        GoTo ByeBye
                    End If

                    If dc > gintHour Then
                        aq = 99 '変更
                        GoTo ByeBye
                    End If

                    '20090830
                    If Lesson(L01).iOPT.iNM(iD, dc) > 89 Then
                        aq = 11
                        GoTo ByeBye
                    End If
                    If Teach(MT).iOPT.iNM(iD, dc) > 89 Then
                        aq = 10
                        GoTo ByeBye
                    End If

                    '
                    'チェック中の対象授業の直前または直後がroofにより重複授業の場合、
                    '直前より一方のコマが教員原則専任以外の場合に、限り、チェックを受ける。
                    '
                    If gintNoTndm > 0 Then
                        If Trim(Lesson(L01).strZoku2) <> "" Then
                            If iH > 1 Then
                                '明く日移動である可能性がある場合、
                                '専攻に戻る。
                                If iH - 1 = gintHiruyasumi Then
                                    GoTo aaa
                                End If
                                'チェック中の対象授業の1コマ前が授業の場合
                                If InClass(C01).DDHH(iD, iH - 1).intNum(0) > 0 Then
                                    '対象を限定する場合は教員が原則非常勤、その他の場合なら無条件
                                    Select Case InClass2(C01).DDHH(iD, iH - 1).intHOPT(1)
                                        ' For kinds 10–13 and 20–23, the slot's first number
                                        ' indexes JUGYO, a single lesson. For kinds 30–33 and
                                        ' 40–43, it indexes a Sentaku entry whose rows for class
                                        ' C01 are each compared. Any other kind is not compared.
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If Lesson(JUGYO(InClass(C01).DDHH(iD, iH - 1).intNum(1)).CRLT.intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                aq = 42
                                                GoTo ByeBye
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            y = InClass(C01).DDHH(iD, iH - 1).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intC = C01 Then
                                                    If Lesson(Sentaku(y).CRLT(by).intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                        aq = 42
                                                        GoTo ByeBye
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
aaa:
                            ' A following period exists only when the span ends before gintHour.
                            ' It is skipped when it equals gintHiruyasumi + 1. Example:
                            ' gintHiruyasumi=4, iH=3, LEN_Renamed=2 would compare with period 5,
                            ' so that side is skipped.
                            If iH + LEN_Renamed - 1 < gintHour Then
                                '明く日移動である可能性がある場合、
                                '完了に戻る。
                                If iH + LEN_Renamed + yy - Kk = gintHiruyasumi + 1 Then
                                    GoTo zzz
                                End If
                                'チェック中の対象授業の1コマ後が授業の場合
                                If InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(0) > 0 Then
                                    '対象を限定する場合は教員が原則非常勤、その他の場合なら無条件
                                    Select Case InClass2(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intHOPT(1)
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If Lesson(JUGYO(InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)).CRLT.intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                aq = 42
                                                GoTo ByeBye
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            y = InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intC = C01 Then
                                                    If Lesson(Sentaku(y).CRLT(by).intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                        aq = 42
                                                        GoTo ByeBye
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        End If
                    End If
zzz:
                    ' Teacher occupancy at dc is examined only while the code is 0 or one of the
                    ' listed soft codes. If the teacher's slot does not already hold this entry,
                    ' kinds 20–23 and 40–43 end with 25, kinds 30–33 set 27, and other kinds
                    ' change nothing. If it does hold it with a first kind below 29, the result is
                    ' 63 and the function ends, unless the code is already 62, which then stays
                    ' 62.
                    Select Case aq
                        Case 0, 20, 22, 27, 62, 63
                            '教員在不
                            If InTeach(MT).DDHH(iD, dc).intNum(0) >= 1 Then
                                If InTeach(MT).DDHH(iD, dc).INumFind(pb) = False Then
                                    Select Case InTeach2(MT).DDHH(iD, dc).intHOPT(1)
                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                            aq = 25
                                            GoTo ByeBye
                                        Case 30, 31, 32, 33
                                            aq = 27
                                    End Select
                                Else
                                    If InTeach2(MT).DDHH(iD, dc).intHOPT(1) < 29 Then
                                        If aq <> 62 Then
                                            aq = 63
                                            GoTo ByeBye
                                        End If
                                    End If
                                    If InTeach2(MT).DDHH(iD, dc).intHOPT(1) < 29 Then
                                        aq = 62
                                    End If
                                End If
                            End If
                    End Select

                    ' 指定のチェックを行う。
                    If LEN_Renamed = 1 Then
                        '教員の１コマ授業空き曜日を超える何も出来ない

                        ii = 0

                        ' For one-period proposals, ii counts the days on which the teacher has
                        ' anything at period dc. Rnd() returns a value in [0, 1), so with
                        ' gintDay=5, ii=4 refuses with 28 about 90% of the time and ii=3 about
                        ' 80%. This only happens while gintGOGOflg is 0, so results can differ
                        ' between calls.
                        Select Case aq
                            Case 0, 20, 22, 27
                                For cb = 1 To gintDay
                                    If InTeach(MT).DDHH(cb, dc).intNum(0) >= 1 Then
                                        ii = ii + 1
                                    End If
                                Next
                                If ii = gintDay - 1 Then
                                    If Rnd() > 0.1 Then
                                        If gintGOGOflg = 0 Then
                                            aq = 28
                                            GoTo ByeBye
                                        End If
                                    End If
                                End If
                                If ii = gintDay - 2 Then
                                    If Rnd() > 0.2 Then
                                        If gintGOGOflg = 0 Then
                                            aq = 28
                                            GoTo ByeBye
                                        End If
                                    End If
                                End If
                        End Select
                    End If

                    '学級在不
                    Select Case aq
                        ' Class occupancy at dc. Kinds 20–24 and 40–43 end with 25 and kinds 30–33
                        ' set 27. Unlike the teacher test, kind 24 also refuses here, and 62 is
                        ' not among the codes that allow the test.
                        Case 0, 20, 22, 27, 63
                            If InClass(C01).DDHH(iD, dc).intNum(0) >= 1 Then
                                Select Case InClass2(C01).DDHH(iD, dc).intHOPT(1)
                                    Case 20, 21, 22, 23, 24, 40, 41, 42, 43
                                        aq = 25
                                        GoTo ByeBye
                                    Case 30, 31, 32, 33
                                        aq = 27
                                End Select
                            End If
                    End Select

                    '教員１コマ空き日超え
                    If LEN_Renamed = 1 Then
                        ' With 11 days and an even yy, the repeated-period test below is skipped
                        ' entirely.
                        If gintDay = 11 Then
                            If yy Mod 2 = 0 Then
                                GoTo ZZZ1
                            End If
                        End If

                        ii = 0

                        ' ii counts the days on which the teacher's first entry at period dc is
                        ' this same entry pb. One such day refuses with 29 about 80% of the time
                        ' (Rnd() > 0.2) and two days about 90% of the time, again only while
                        ' gintGOGOflg is 0.
                        Select Case aq
                            Case 0, 20, 22, 27
                                For cb = 1 To gintDay
                                    If InTeach(MT).DDHH(cb, dc).intNum(1) = pb Then
                                        ii = ii + 1
                                    End If
                                Next
                                If ii = 1 Then
                                    If Rnd() > 0.2 Then
                                        If gintGOGOflg = 0 Then
                                            aq = 29
                                            GoTo ByeBye
                                        End If
                                    End If
                                End If
                                If ii = 2 Then
                                    If Rnd() > 0.1 Then
                                        If gintGOGOflg = 0 Then
                                            aq = 29
                                            GoTo ByeBye
                                        End If
                                    End If
                                End If
                        End Select
ZZZ1:
                    End If

                    '
                    '教員日中空き日超え
                    '
                    If gintTCLSRen > 0 Then
                        If iH > 1 Then
                            '明く日移動である可能性がある場合、
                            '専攻に戻る。
                            If iH - 1 = gintHiruyasumi Then
                                GoTo yyy
                            End If
                            'チェック中の対象授業の1コマ前が授業の場合
                            If InTeach(MT).DDHH(iD, iH - 1).intNum(0) > 0 Then
                                '丁度同じシチュエーションが同じタイミングならば大丈夫
                                If InTeach(MT).DDHH(iD, iH - 1).INumFind(pb) = False OrElse InTeach2(MT).DDHH(iD, iH - 1).JnumFind(yy, 0) = False Then
                                    '違う場合にはペナルティ
                                    If aq <> 62 Then
                                        Select Case InTeach2(MT).DDHH(iD, iH - 1).intHOPT(1)
                                            Case 10, 11, 12, 13, 20, 21, 22, 23  '設定可能
                                                If JUGYO(InTeach(MT).DDHH(iD, iH - 1).intNum(1)).CRLT.intC = C01 Then
                                                    aq = 38
                                                    GoTo ByeBye
                                                End If
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                y = InTeach(MT).DDHH(iD, iH - 1).intNum(1)
                                                For by = 1 To Sentaku(y).intCRLTMAX
                                                    If Sentaku(y).CRLT(by).intT = MT Then
                                                        If Sentaku(y).CRLT(by).intC = C01 Then
                                                            aq = 38
                                                            GoTo ByeBye
                                                        End If
                                                    End If
                                                Next by
                                        End Select
                                    End If
                                End If
                            End If
                        End If
yyy:
                        If iH + LEN_Renamed - 1 < gintHour Then
                            '明く日移動である可能性がある場合、
                            '完了に戻る。
                            If iH + LEN_Renamed + yy - Kk = gintHiruyasumi + 1 Then
                                GoTo xxx
                            End If
                            'チェック中の対象授業の1コマ後が授業の場合
                            If InTeach(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(0) > 0 Then
                                '丁度同じシチュエーションが同じタイミングならば大丈夫
                                If InTeach(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).INumFind(pb) = False OrElse InTeach2(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).JnumFind(yy, 0) = False Then
                                    '違う場合にはペナルティ
                                    Select Case InTeach2(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).intHOPT(1)
                                        Case 10, 11, 12, 13, 20, 21, 22, 23  '設定可能
                                            If JUGYO(InTeach(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)).CRLT.intC = C01 Then
                                                aq = 38
                                                GoTo ByeBye
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            y = InTeach(MT).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intT = MT Then
                                                    If Sentaku(y).CRLT(by).intC = C01 Then
                                                        aq = 38
                                                        GoTo ByeBye
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        End If
xxx:
                    End If

                    '間日授業
                    If gintNoTndm > 0 Then
                        If iH > 1 Then
                            If iH - 1 = gintHiruyasumi Then
                                GoTo ZZZ2
                            End If
                            If InClass(C01).DDHH(iD, iH - 1).intNum(0) > 0 Then
                                If aq <> 62 Then
                                    Select Case InClass2(C01).DDHH(iD, iH - 1).intHOPT(1)
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If Lesson(JUGYO(InClass(C01).DDHH(iD, iH - 1).intNum(1)).CRLT.intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                If aq <> 62 Then
                                                    aq = 42
                                                    GoTo ByeBye
                                                End If
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            y = InClass(C01).DDHH(iD, iH - 1).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intC = C01 Then
                                                    If Lesson(Sentaku(y).CRLT(by).intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                        If aq <> 62 Then
                                                            aq = 42
                                                            GoTo ByeBye
                                                        End If
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        End If
ZZZ2:
                        If iH + LEN_Renamed - 1 < gintHour Then
                            If iH + LEN_Renamed + yy - Kk = gintHiruyasumi + 1 Then
                                GoTo ZZZ3
                            End If
                            If InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(0) > 0 Then
                                If aq <> 62 Then
                                    Select Case InClass2(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intHOPT(1)
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If Lesson(JUGYO(InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)).CRLT.intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                If aq <> 62 Then
                                                    aq = 42
                                                    GoTo ByeBye
                                                End If
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            y = InClass(C01).DDHH(iD, iH + LEN_Renamed + yy - Kk).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intC = C01 Then
                                                    If Lesson(Sentaku(y).CRLT(by).intL).strZoku2 = Lesson(L01).strZoku2 Then
                                                        If aq <> 62 Then
                                                            aq = 42
                                                            GoTo ByeBye
                                                        End If
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        End If
ZZZ3:
                    End If
                    ' The room tests for this period run only while the code is 0, 20, 22, 27 or
                    ' 63. Any other code skips straight to the next period.
                    Select Case aq
                        Case 0, 20, 22, 27, 63
                        Case Else
                            GoTo ZZZ4
                    End Select
                    ' '教室在不
                    If InRoom(M1).DDHH(iD, dc).INumFind(InClass(C01).DDHH(iD, dc).intNum(1)) = False OrElse InRoom2(M1).DDHH(iD, dc).HOPTFind(InClass2(C01).DDHH(iD, dc).intHOPT(1), 0) = False Then
                        If InRoom(M1).DDHH(iD, dc).intNum(0) <> 0 Then
                            If InRoom(M1).DDHH(iD, dc).intNum(0) >= Room(M1).intLEN Then
                                aq = 21
                            Else
                                If InRoom(M1).DDHH(iD, dc).intNum(0) + G > Room(M1).intLEN Then
                                    aq = 21
                                End If
                            End If
                        End If
                    End If
                    ' With room push-out enabled, a 21 becomes 25 when HOPTsafe reports False, or
                    ' 24 when it reports True, matching the True held in bOPT1JKN.
                    If (aq = 21) Then
                        If gintOSIDASIRoom = 1 Then
                            Select Case InRoom2(M1).DDHH(iD, dc).HOPTsafe()
                                Case False

                                    aq = 25

                                Case bOPT1JKN

                                    aq = 24
                            End Select
                        End If
                    End If
                    ' A room option of 0 at the cell forces 21 after the push-out step, so it
                    ' replaces a 24 or 25 set just before.
                    If Room(M1).iOPT.iNM(iD, dc) = 0 Then
                        aq = 21
                    End If
ZZZ4:
                Next

                '授業の２コマ連続する曜日かつ、２コマ以上の連続授業がある場合、 _
                 '連続する２コマについてのチェックをすることによって対応する。
                If Sentaku(pb).JYU.numMAX = 2 Then
                    Select Case fLLDaysRun(L01, C01, iD, yy)
                        Case 0
                        Case 37
                            aq = 37
                            GoTo ByeBye
                    End Select
                End If

                '半日授業の後半の第1コマ目の場合
                If iH > gintHiruyasumi Then
                    Select Case fLL2NoAfterNoon(L01, C01, iD, yy)
                        Case 0
                        Case 40
                            aq = 40
                            GoTo ByeBye
                    End Select
                End If

                '同時１コマ授業
                If gintONAJI > 0 Then
                    If Lesson(L01).int2PerDay = 1 AndAlso yy >= gintDay Then
                        Select Case fLLPerDaysS(L01, C01, iD, iH, yy, 0)
                            Case 0
                            Case 23
                            Case 30, 36
                                Select Case aq
                                    Case 0, 20, 21, 22, 27, 63
                                        aq = 36
                                End Select
                        End Select
                    Else
                        Select Case aq
                            Case 0, 20, 21, 22, 24, 27
                                ' For kinds below 29, finding the same lesson refuses with 30 only
                                ' when gintONAJIJS is 0. For group kinds, a row counts when it is
                                ' flagged at that slot's position and uses lesson L01, unless the
                                ' slot is this exact placement (same pb, same jnum). With
                                ' gintONAJIJSEN=1, only a same-entry slot at a different position
                                ' refuses; otherwise any match refuses with 30.
                                For o = 1 To gintHour
                                    If InClass(C01).DDHH(iD, o).intNum(0) > 0 Then
                                        For s = 1 To InClass(C01).DDHH(iD, o).intNum(0)
                                            '0808シンプレックスの悩みを減ずるためにペイントの場合、
                                            '合同授業可能２とする
                                            ' OPt1JKN 時間数は合計
                                            ' OPT1JI 連続の時は連続

                                            If InClass2(C01).DDHH(iD, o).intHOPT(s) < 29 Then
                                                If gintONAJIJS = 0 Then
                                                    If JUGYO(InClass(C01).DDHH(iD, o).intNum(s)).CRLT.intL = L01 Then
                                                        aq = 30
                                                        GoTo ByeBye
                                                    End If
                                                End If
                                            Else
                                                'ここからシンプレックス対応
                                                '分割授業かつシュミレーション中のぺアである場合
                                                'シュミレーション中のスロットに配置されている科目が同じ科目で合同授業可能の場合

                                                For x = 1 To Sentaku(InClass(C01).DDHH(iD, o).intNum(s)).intCRLTMAX
                                                    If Mid$(Sentaku(InClass(C01).DDHH(iD, o).intNum(s)).CRLT(x).jFlg, InClass(C01).DDHH(iD, o).intKnum(s), 1) = "○" Then
                                                        If Sentaku(InClass(C01).DDHH(iD, o).intNum(s)).CRLT(x).intL = L01 Then
                                                            If InClass(C01).DDHH(iD, o).intNum(s) <> pb OrElse (InClass2(C01).DDHH(iD, o).intJnum(s) <> yy) Then
                                                                If gintONAJIJSEN = 1 Then
                                                                    If InClass(C01).DDHH(iD, o).intNum(s) = pb Then
                                                                        aq = 30
                                                                        GoTo ByeBye
                                                                    End If
                                                                Else
                                                                    aq = 30
                                                                    GoTo ByeBye
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            ' Codes 23, 25 and 26, like any code not listed above, skip the
                            ' same-lesson scan.
                            Case 23
                            Case 25
                            Case 26
                        End Select
                    End If
                End If

                'ABCコード重複チェック
                If gintABC = 1 Then
                    ' Runs for every row of the entry, flagged or not, over each class C02 for the
                    ' whole day iD. It compares each placed lesson with the pairs built for the
                    ' current row's lesson L01. A single-lesson match ends with 31 at once. A
                    ' match inside a group entry sets 31 but leaves only its row loop, so scanning
                    ' continues.
                    For an = 1 To Sentaku(pb).intCRLTMAX
                        '変更部分
                        C02 = Sentaku(pb).CRLT(an).intC
                        If kx > 0 Then
                            '元のロジック
                            For o = 1 To gintHour
                                For j = 1 To kx
                                    'ABCコードが現場所に存在するならば時間内に限り行う
                                    If InClass(C02).DDHH(iD, o).intNum(0) > 0 Then
                                        For s = 1 To InClass(C02).DDHH(iD, o).intNum(0)
                                            jx = InClass(C02).DDHH(iD, o).intNum(s)
                                            Select Case InClass2(C02).DDHH(iD, o).intHOPT(s)
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    l1 = JUGYO(jx).CRLT.intL
                                                    If l1 = J0(j) Or l1 = L0(j) Then
                                                        aq = 31
                                                        GoTo ByeBye
                                                    End If
                                                    ' After the single-lesson comparison, the group-row
                                                    ' scan below is skipped for this slot entry.
                                                    GoTo ZZZ5
                                                Case 30, 31, 32, 33
                                                    'シンプレックス
                                                Case 40, 41, 42, 43
                                                    'シンプレックス

                                                Case Else
                                                    GoTo ZZZ5
                                            End Select
                                            For ap = 1 To Sentaku(jx).intCRLTMAX
                                                l1 = Sentaku(jx).CRLT(ap).intL
                                                If l1 = J0(j) Or l1 = L0(j) Then
                                                    aq = 31
                                                    Exit For
                                                End If
                                            Next ap
ZZZ5:
                                        Next s
                                    End If
                                Next j
                            Next o
                        End If
                    Next an
                End If

                '専任の教員であることを前提としている。
                '非常勤の教員についてのチェックは行わない。
                'この処理は、他に影響させないためにa~bに対して行う。

                'ABC承認教師が設定されていない場合は、
                '空きコマ処理を行う
                MaxRen = Teach(MT).optMAX
                If MaxRen <= 0 Then
                    MaxRen = gintOPTMAX
                End If
                ' The daily-load limit applies only to teachers whose strZoku5 is not "非常勤".
                ' Within it, the count runs only when the code is still 0.
                If Teach(MT).strZoku5 <> "非常勤" Then
                    '
                    ' _
                     '※教員連続コマチェックはペナルティー指定である、 _
                     '従って検証を事故するとチェック漏れが発生する

                    'チェック条件の設定
                    '被チェック科目を委員会で実施した科目の空きコマ補填を行う
                    If MaxRen > 0 And aq = 0 Then '（検証中）
                        ' cc counts the teacher's occupied periods that day outside the span whose
                        ' lesson has intNOCount 0. The lesson is taken from JUGYO for kinds below
                        ' 29, otherwise from the group row taught by MT. Example: MaxRen=5 with 4
                        ' such periods and LEN_Renamed=2 gives 6 > 5, so 32.
                        cc = 0

                        For o = 1 To gintHour
                            If InTeach(MT).DDHH(iD, o).intNum(0) > 0 And (o < iH Or o > iH + LEN_Renamed - 1) Then
                                If InTeach2(MT).DDHH(iD, o).intHOPT(1) < 29 Then
                                    L02 = JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intL
                                Else
                                    y = InTeach(MT).DDHH(iD, o).intNum(1)
                                    For by = 1 To Sentaku(y).intCRLTMAX
                                        If Sentaku(y).CRLT(by).intT = MT Then
                                            L02 = Sentaku(y).CRLT(by).intL
                                            Exit For
                                        End If
                                    Next
                                End If
                                '空きコマの連続最大値調整
                                If Lesson(L02).intNOCount = 0 Then
                                    cc = cc + 1
                                End If
                            End If
                        Next
                        '＜2008.01.22＞
                        '※教員連続コマチェックはペナルティー指定である、 _
                         '従って検証を事故するとチェック漏れが発生する
                        If cc + LEN_Renamed > MaxRen Then
                            Select Case aq
                                Case 0, 20, 22, 24, 27, 63    '追加20090716
                                    aq = 32
                            End Select
                        End If
                        '＞2008.01.22＜
                    End If

                End If

                '指定のチェックを行う。
                If aq = 0 Then
                    For o = 1 To LEN_Renamed
                        dc = iH + o - 1
                        '教員在不
                        If InTeach(MT).DDHH(iD, dc).intNum(0) >= Teach(MT).intLEN Then
                            aq = 22
                        ElseIf InClass(C01).DDHH(iD, dc).intNum(0) >= Class_Renamed(C01).intLEN Then
                            '学級在不
                            aq = 20
                        ElseIf InRoom(M1).DDHH(iD, dc).intNum(0) >= Room(M1).intLEN Or InRoom(M1).DDHH(iD, dc).intNum(0) + G > Room(M1).intLEN Then
                            '教室在不
                            aq = 21
                            ' With push-out enabled, a full room becomes 24 as soon as any of its
                            ' entries at dc has kind 10–13, 30–33 or 62.
                            If (aq = 21) Then
                                If gintOSIDASIRoom = 1 Then
                                    For s = 1 To InRoom(M1).DDHH(iD, dc).intNum(0)
                                        Select Case InRoom2(M1).DDHH(iD, dc).intHOPT(s)
                                            Case 10, 11, 12, 13, 30, 31, 32, 33, 62
                                                aq = 24
                                                Exit For

                                        End Select
                                    Next
                                End If

                            End If
                        End If
                    Next

                End If

                '教員連続チェック|
                If Teach(MT).optRENZOK = 0 Then
                    If gintOPTREN > 0 Then
                        '教員連続数
                        Dim MinRen As Integer
                        Dim MaxRen1 As Integer
                        If gintOBIFLG <= 0 Then
                            cc = 0
                            MinRen = iH
                            MaxRen1 = iH + LEN_Renamed - 1
                            If iH > 0 Then

                                ' The backward scan starts at iH, which always counts as
                                ' LEN_Renamed if its lesson qualifies. It then adds 1 per earlier
                                ' occupied period whose lesson has intNOCount 0 and which is not
                                ' already this placement. It stops at the first free or
                                ' non-qualifying period. Example: gintOPTREN=3, one-period
                                ' proposal, two qualifying periods before and one after gives 4 >
                                ' 3, so 33.
                                For o = iH To 1 Step -1
                                    If InTeach(MT).DDHH(iD, o).intNum(0) > 0 Or o = iH Then
                                        '明く日移動である可能性がある場合、
                                        '専攻に戻る。
                                        '教員在不
                                        If InTeach2(MT).DDHH(iD, o).intHOPT(1) < 29 Then
                                            L02 = JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intL
                                        Else
                                            y = InTeach(MT).DDHH(iD, o).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intT = MT Then
                                                    L02 = Sentaku(y).CRLT(by).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        '空きコマの連続最大値調整
                                        '違う場合にはペナルティ
                                        '同じ日、時間帯に関しては不要　（シンプレックス対応）
                                        If Lesson(L02).intNOCount = 0 AndAlso (InTeach(MT).DDHH(iD, o).INumFind(pb) = False OrElse InTeach2(MT).DDHH(iD, o).JnumFind(yy, 0) = False) Then
                                            '＜2008.01.22＞
                                            If o = iH Then
                                                cc = cc + LEN_Renamed
                                            Else
                                                cc = cc + 1
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                    MinRen = o

                                    '下限値までの最下の連続不可能な時間までの連続を確認する
                                    '重複を含む場合で、
                                    '重複の間に不可能な時間がある場合である
                                    '間に不可能な時間が必ず存在することが条件となる
                                    '不可能な時間が複数日間ならば正しく処理されない
                                    If o <> iH Then
                                        ' Unless gintOPTRENBRK is non-zero, the backward run ends
                                        ' after counting period gintHiruyasumi, so teaching on
                                        ' both sides of that boundary is not joined.
                                        If o = gintHiruyasumi Then
                                            If gintOPTRENBRK = 0 Then
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next

                            End If
                            If iH + (LEN_Renamed - 1) <= gintHour Then
                                ' The forward scan covers periods after the span with the same
                                ' counting rule, adding 1 each. Unless gintOPTRENBRK is non-zero,
                                ' it ends after counting period gintHiruyasumi + LEN_Renamed.
                                For o = iH + (LEN_Renamed - 1) + 1 To gintHour

                                    If InTeach(MT).DDHH(iD, o).intNum(0) > 0 Then
                                        '明く日移動である可能性がある場合、
                                        '完了に戻る。
                                        '教員在不
                                        If InTeach2(MT).DDHH(iD, o).intHOPT(1) < 29 Then
                                            L02 = JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intL
                                        Else
                                            y = InTeach(MT).DDHH(iD, o).intNum(1)
                                            For by = 1 To Sentaku(y).intCRLTMAX
                                                If Sentaku(y).CRLT(by).intT = MT Then
                                                    L02 = Sentaku(y).CRLT(by).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        '空きコマの連続最大値調整
                                        '違う場合にはペナルティ
                                        '同じ日、時間帯に関しては不要　（シンプレックス対応）
                                        If Lesson(L02).intNOCount = 0 AndAlso (InTeach(MT).DDHH(iD, o).INumFind(pb) = False OrElse InTeach2(MT).DDHH(iD, o).JnumFind(yy, 0) = False) Then
                                            cc = cc + 1
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                    MaxRen1 = o
                                    If o <> iH + LEN_Renamed Then
                                        If o = gintHiruyasumi + LEN_Renamed Then
                                            If gintOPTRENBRK = 0 Then
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next

                            End If
                            ' The run, including the proposal itself, must not exceed gintOPTREN.
                            ' Otherwise the code becomes 33 regardless of any soft code already
                            ' set.
                            If cc > gintOPTREN Then
                                If gintOPTREN > 0 Then
                                    aq = 33

                                End If
                            End If

                        Else

                            '２コマ以上の授業に対して、途中コマ起点により、同期間の加算分を
                            'チェックするエリアを特定して前後を走査する
                            'CalcTakuSem 正型連続    前後連続数　
                            cc = LEN_Renamed
                            '<20100830>
                            '教員連続数
                            MinRen = (iH + LEN_Renamed - 1)
                            ' From here MinRen holds a period and MaxRen1 a day. Stepping past
                            ' gintHour moves to period 1 of the next day, and past gintDay wraps
                            ' to day 1.
                            MaxRen1 = iD
                            For o = 1 To gintOPTREN - LEN_Renamed + 1
                                MinRen = MinRen + 1
                                If MinRen > gintHour Then
                                    MinRen = 1
                                    MaxRen1 = MaxRen1 + 1
                                    If MaxRen1 > gintDay Then
                                        MaxRen1 = 1
                                    End If
                                End If

                                ' Cells whose base value is 0, 17 or 57 are not periods, so the
                                ' cursor keeps moving until it reaches a real one. A non-teaching
                                ' period does not break the run.
                                Do Until gintKihon.iNM(MaxRen1, MinRen) <> 0 _
                                     And gintKihon.iNM(MaxRen1, MinRen) <> 17 _
                                     And gintKihon.iNM(MaxRen1, MinRen) <> 57
                                    '20100919
                                    MinRen = MinRen + 1
                                    If MinRen > gintHour Then
                                        MinRen = 1
                                        MaxRen1 = MaxRen1 + 1
                                        If MaxRen1 > gintDay Then
                                            MaxRen1 = 1
                                        End If
                                    End If
                                Loop

                                '明く日移動である可能性がある場合、
                                '進む。

                                If InTeach(MT).DDHH(MaxRen1, MinRen).intNum(0) > 0 Or (MinRen = iH And MaxRen1 = iD) Then
                                    '教員在不
                                    If InTeach2(MT).DDHH(MaxRen1, MinRen).intHOPT(1) < 29 Then
                                        L02 = JUGYO(InTeach(MT).DDHH(MaxRen1, MinRen).intNum(1)).CRLT.intL
                                    Else
                                        y = InTeach(MT).DDHH(MaxRen1, MinRen).intNum(1)
                                        For by = 1 To Sentaku(y).intCRLTMAX
                                            If Sentaku(y).CRLT(by).intT = MT Then
                                                L02 = Sentaku(y).CRLT(by).intL
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    '専攻または科目または教員

                                    If Lesson(L02).intNOCount = 0 Then
                                        'お詫び、見付加のコマも加算する。
                                        'シュミレーションと強力再配置との連続の検出が代表例である
                                        If aq = 62 Then
                                            '生徒数の評価
                                            If TenaLEVEL > 1 Then
                                                cc = cc + 1  '20100916
                                            Else
                                                If InTeach(MT).DDHH(MaxRen1, MinRen).intKnum(1) <> Kk Then
                                                    cc = cc + 1
                                                Else
                                                    '異なるコマ数の場合にはカバーするものとする
                                                    Exit For
                                                End If
                                            End If
                                        Else
                                            '20090915 完了に戻る。

                                            '同じコマならば本人の加算なのでコマ数を加算
                                            '翌日の連続ならば元々、２コマの配置のうち前日の
                                            'コマだけが配置されるために、連続数は
                                            'すでに１が加算されるので、２コマ分にならない
                                            If MinRen = iH And MaxRen1 = iD Then
                                                cc = cc + LEN_Renamed
                                            Else
                                                If aq <> 62 Then
                                                    cc = cc + 1
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                            ' The backward scan mirrors the forward one. It starts at the
                            ' proposal's first period and steps back, wrapping from period 1 to
                            ' gintHour of the previous day and from day 1 to gintDay.
                            MinRen = iH
                            MaxRen1 = iD
                            For o = 1 To gintOPTREN - LEN_Renamed + 1
                                MinRen = MinRen - 1
                                If MinRen < 1 Then
                                    MinRen = gintHour
                                    MaxRen1 = MaxRen1 - 1
                                    If MaxRen1 < 1 Then
                                        MaxRen1 = gintDay
                                    End If
                                End If
                                Do Until gintKihon.iNM(MaxRen1, MinRen) <> 0 _
                                    And gintKihon.iNM(MaxRen1, MinRen) <> 17 _
                                    And gintKihon.iNM(MaxRen1, MinRen) <> 57
                                    MinRen = MinRen - 1
                                    If MinRen < 1 Then
                                        MinRen = gintHour
                                        MaxRen1 = MaxRen1 - 1
                                        If MaxRen1 < 1 Then
                                            MaxRen1 = gintDay
                                        End If
                                    End If
                                Loop
                                '明く日移動である可能性がある場合、
                                '専攻に戻る。
                                '教員在不
                                If InTeach(MT).DDHH(MaxRen1, MinRen).intNum(0) > 0 Or (MinRen = iH And MaxRen1 = iD) Then
                                    If InTeach2(MT).DDHH(MaxRen1, MinRen).intHOPT(1) < 29 Then
                                        L02 = JUGYO(InTeach(MT).DDHH(MaxRen1, MinRen).intNum(1)).CRLT.intL
                                    Else
                                        y = InTeach(MT).DDHH(MaxRen1, MinRen).intNum(1)
                                        For by = 1 To Sentaku(y).intCRLTMAX
                                            If Sentaku(y).CRLT(by).intT = MT Then
                                                L02 = Sentaku(y).CRLT(by).intL
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    '空きコマの連続最大値調整
                                    If Lesson(L02).intNOCount = 0 Then
                                        '違う場合にはペナルティ
                                        If aq = 62 Then
                                            '弱制約の連続不連続の問題もseichokei では呼び出しを止める
                                            If TenaLEVEL > 1 Then
                                                cc = cc + 1
                                            Else
                                                If InTeach(MT).DDHH(MaxRen1, MinRen).intKnum(1) <> Kk Then
                                                    cc = cc + 1
                                                Else
                                                    '異なるコマ数の場合にはカバーするものとする
                                                    Exit For
                                                End If
                                            End If
                                        Else
                                            If MinRen = iH And MaxRen1 = iD Then
                                                cc = cc + LEN_Renamed
                                            Else
                                                If aq <> 62 Then
                                                    cc = cc + 1
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                            '
                            '異なるコマ数の場合でカバーされていない連続数は同一日増し次の時間を含んで
                            '２コマ分減じているので、最終連続数は違うので最終数がオーバーした状況
                            '以外はカバーされるのでチェックは外す

                            If cc > gintOPTREN Then
                                If gintOPTREN > 0 Then
                                    aq = 33


                                End If
                            End If
                        End If
                    End If
                End If

                '同一科目の同一期間への、座学の数　-4
                If Teach(MT).optONAJ = 1 Then
                    If Lesson(L01).intNOCount = 0 Then
                        For o = 1 To gintHour
                            '2009 05 07 座学のコマのみ合併は、自己キャンセル座学以外のチェック
                            '科目によらず専攻が重なる場合、合併出来ない
                            '移動がない場合

                            If o <> iH Then
                                'ｼﾝﾌﾟﾚｯｸｽ
                                'M1個のスロットに、C01の複数の授業が配置されるケースへの対応
                                '分割授業対応

                                If InTeach(MT).DDHH(iD, o).intNum(0) > 0 And (aq <> 62 Or TenaLEVEL > 1) Then
                                    '科目ペアが座学時には、教員原則が連続の場合に、チェックを行う 退避

                                    If InTeach2(MT).DDHH(iD, o).intHOPT(1) < 29 Then
                                        If C01 = JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intC Then

                                            If Lesson(JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intL).intNOCount <> 1 Then

                                                aq = 39

                                            End If
                                        End If
                                    Else
                                        y = InTeach(MT).DDHH(iD, o).intNum(1)
                                        For by = 1 To Sentaku(y).intCRLTMAX
                                            If Sentaku(y).CRLT(by).intT = MT Then
                                                If C01 = Sentaku(y).CRLT(by).intC Then
                                                    If Lesson(Sentaku(y).CRLT(by).intL).intNOCount <> 1 Then
                                                        aq = 39
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next

                    End If

                End If
                '1時間授業は空きコマ数を減ずる
                '教員の空き連続数へ影響する
                '教員の空き連続数
                If (gintOPT1JKN > 0 And Teach(MT).opt1JKN = 0) Or Teach(MT).optNJKN > 0 Then
                    cc = 0
                    Dim gozen As Integer
                    gozen = 0

                    ' 指定のチェックを行う。
                    For o = 1 To gintHour
                        'target範囲外
                        If o <> iH Then
                            If o < iH Or o > iH + LEN_Renamed - 1 Then
                                '授業が無く、空きコマではない
                                If InTeach(MT).DDHH(iD, o).intNum(0) = 0 AndAlso Teach(MT).iOPT.iNM(iD, o) > 0 Then
                                    '人数加算のない空きコマ
                                    If Teach(MT).iOPT.iNM(iD, o) < 89 Or gintOPT1JKI = 1 Then
                                        cc = cc + 1
                                        ' A period is morning when it is at or before
                                        ' gintHiruyasumi. When gintHiruyasumi is 0 or less,
                                        ' periods 1 to 4 count instead.
                                        If o <= gintHiruyasumi Or (o <= 4 And gintHiruyasumi <= 0) Then
                                            gozen = gozen + 1
                                        End If
                                    End If
                                Else
                                    '正規のコマである
                                    If InTeach2(MT).DDHH(iD, o).intHOPT(1) < 29 Then
                                        L02 = JUGYO(InTeach(MT).DDHH(iD, o).intNum(1)).CRLT.intL
                                    Else
                                        y = InTeach(MT).DDHH(iD, o).intNum(1)
                                        For by = 1 To Sentaku(y).intCRLTMAX
                                            If Sentaku(y).CRLT(by).intT = MT Then
                                                L02 = Sentaku(y).CRLT(by).intL
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    '人数加算のコマである
                                    If Lesson(L02).intNOCount = 1 Then
                                        cc = cc + 1
                                        If o <= gintHiruyasumi Or (o <= 4 And gintHiruyasumi <= 0) Then
                                            gozen = gozen + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    '本日の位置を加算してシュミレーション

                    '1日空き
                    If gintOPT1JKN > 0 And Teach(MT).opt1JKN = 0 And Teach(MT).optNJKN <= 0 Then
                        If cc <= gintOPT1JKN - 1 Then
                            If aq = 0 Or aq = 20 Or aq = 21 Or aq = 22 Or aq = 25 Or aq = 27 Or aq = 33 Then
                                aq = 35
                                '1日空き最下限
                            End If
                        End If
                        '1連続空き
                    ElseIf Teach(MT).optNJKN > 0 Then
                        If cc <= Teach(MT).optNJKN - 1 Then
                            If aq = 0 Or aq = 20 Or aq = 21 Or aq = 22 Or aq = 25 Or aq = 27 Or aq = 33 Then
                                ''単調な組み合わせを避ける再配置への対応
                                aq = 35
                                '1日空き最下限
                            End If
                        End If
                    End If

                    ' With the morning rule on, having no morning period left sets 35 under the
                    ' global minimum. This happens regardless of the code already set.
                    If gintOPTGOZEN > 0 Then
                        If gozen = 0 Then
                            If gintOPT1JKN > 0 And Teach(MT).opt1JKN <= 0 Then
                                aq = 35
                                '1日空き最下限
                            End If
                        End If
                    End If
                End If

            End If
        Next

' Every early exit lands here except the immediate mask return. The value returned is whatever the
' last row processed left, since rows after a soft code keep running and may replace it.
ByeBye:

        fChkTS = aq
    End Function

End Module
