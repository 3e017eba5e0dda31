' Warns, before the timetable is built, where a class's or a teacher's hours of one subject cannot
' fit into the available days, and appends the warnings to fmLOG.Text1. The two options concerned
' are the one that bars the same lesson twice a day and the one that bars certain subjects from
' sharing a day. All three functions read the shared arrays JUGYO and Sentaku (whose items the
' messages call 選択合同展開ＴＴ授業), together with Lesson, Teach and Class_Renamed. Each counts a period
' as one hour only where JYU.intJnum equals JYU.intKnum. fiLCCheck judges each class and subject,
' then calls fiLCABCCheck when gintABC is above zero; fiLTCCheck judges each teacher separately
' and stops early when gintCHUDAN is 1. Each function sets its result to 0 and to no other value,
' so the outcome is carried only by the log text.
Partial Module komaCHK
    ''' <summary>
    ''' Runs over every subject and class pair and totals two kinds of hours: those of the class's
    ''' JUGYO entries for the subject, and those of the Sentaku entries the class takes part in. It
    ''' compares the totals with gintDay, because with one hour a day a class cannot take more hours
    ''' of a subject than there are days. gintONAJIJS decides whether the JUGYO and Sentaku hours
    ''' are added together. gintONAJIJSEN decides whether Sentaku entries are summed or judged one
    ''' by one.
    ''' </summary>
    Function fiLCCheck() As Integer        'クラスごとに同じ教科の時数の合計をチェックする

        ' The result stays 0 on every path, including the early exit, so the caller's return value
        ' carries no outcome.
        fiLCCheck = 0
        Dim i1, i2, i3, i5 As Integer
        Dim ck2, ck3, ck4 As String

        Dim LC1, LC2, LC3 As Integer        'クラス、科目、先生のインデックス
        ' Set to 3 only where a message names both teachers and Sentaku entries in one combined
        ' total; it decides whether the closing hint is written after all subjects are done.
        Dim LCcheckF As Integer             '残り駒になることがあった時に注意表示をするフラグ

        Dim TESUL As Integer                '選択授業の合計時数
        Dim iTESU As Integer
        Dim iLFLG As Integer
        Dim iSFLG As Integer

        Dim ip As Integer
        Dim ihFLG, ihALL As Integer
        Dim mxwk As Integer

        LCcheckF = 0

        ' Or evaluates both operands; either flag at 0 returns before any log text is written.
        If gintONAJI = 0 Or gintCheckCHK = 0 Then
            Exit Function           'オプションの"一日に同じ授業を二度しない"設定されておらず、「2010／05／01」にチェックされていない時は何もしない
        End If

        ' Subjects run outermost and classes inside, so DoEvents below is called once per subject
        ' rather than once per class.
        For i1 = 1 To gintLesson         '科目
            For i2 = 1 To gintClass         'クラス
                ' i3, TESUL and ck2 start fresh for each subject and class pair; TESUL may also be
                ' cleared inside the Sentaku loop when entries are judged one at a time.
                i3 = 0               '授業の時数の集計
                TESUL = 0
                ck2 = ""

                ' JUGYO is scanned from index 0 to gintJyugyo inclusive, and only entries whose
                ' class and subject both match the current pair contribute.
                For LC1 = 0 To gintJyugyo
                    If JUGYO(LC1).CRLT.intC = i2 Then

                        If JUGYO(LC1).CRLT.intL = i1 Then                   '選択した教科の先生へ
                            ' Entries with no room or no teacher (intR or intT of 0) add neither
                            ' hours nor a teacher name.
                            If JUGYO(LC1).CRLT.intR > 0 And JUGYO(LC1).CRLT.intT > 0 Then     'その日は、先生が授業をするので、日替わりのお休みではない

                                mxwk = JUGYO(LC1).JYU.numMAX
                                ' Each of the numMAX periods adds one hour when intJnum equals
                                ' intKnum; for example, numMAX 4 with three matching periods adds
                                ' 3 to i3. A numMAX of 0 skips the loop and adds nothing.
                                For ip = 1 To mxwk '最大時数回繰り返す
                                    If JUGYO(LC1).JYU.intJnum(ip) = JUGYO(LC1).JYU.intKnum(ip) Then
                                        i3 = i3 + 1
                                    End If
                                Next ip

                                ' Teacher names are joined with 、 in JUGYO order without removing
                                ' repeats, so a teacher on two matching entries appears twice. An
                                ' empty ck2 later means no JUGYO entry qualified.
                                If ck2 = "" Then
                                    ck2 = ck2 & Trim(Teach(JUGYO(LC1).CRLT.intT).strName)
                                Else
                                    ck2 = ck2 & "、" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName)
                                End If

                            End If

                        End If

                    End If                          'JUGYO.CRLT.intC
                Next LC1

                ' The JUGYO-only judgement runs here only when gintONAJIJS is above zero; at 0 the
                ' hours in i3 are judged later together with the Sentaku hours.
                If gintONAJIJS > 0 AndAlso ck2 <> "" Then

                    ' With gintDay 5 and i3 6, there is one hour more than there are days. The
                    ' wording depends on int2PerDay: at 0 it warns of unplaced lessons, otherwise
                    ' it says up to two hours a day will be placed.
                    If i3 > gintDay Then
                        If Lesson(i1).int2PerDay = 0 Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業の合計が" & Str(i3) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                        Else                                                      'オプションで1週間に２回の合計授業になることを知らせる
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業の合計が" & Str(i3) & "時間あります。科目のオプションにより、一日に同じ授業を2時間まで配置します" & vbCrLf
                        End If
                    End If

                    ' This notice depends only on int2PerDay and not on the total, so it is
                    ' written for every class with a qualifying JUGYO entry on such a subject.
                    If Lesson(i1).int2PerDay > 0 Then                       '同じ科目で一日に２時間授業が配置されるようなオプション設定になっている
                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                    End If

                End If

                ck3 = ""
                ' ihALL starts at 1 when the subject allows two hours a day. Any contributing
                ' Sentaku entry whose ihFLG is 0 clears it, and it is read only in the summed
                ' judgement after the loop.
                ihALL = If(Lesson(i1).int2PerDay = 0, 0, 1)

                ' When gintONAJIJSEN is 0, TESUL and ck3 keep accumulating across all Sentaku
                ' entries; when it is above zero they are judged and cleared at the end of each
                ' iteration.
                For i5 = 0 To gintSJyugyo

                    ' ck4 is a row of full-width spaces; its character at position ip becomes ○
                    ' when period ip counts, and it is rebuilt for each Sentaku entry so marks
                    ' never carry over.
                    ck4 = "　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　"
                    ' ihFLG is cleared when any CRLT entry of this item, for any class, has a
                    ' subject with int2PerDay 0. The test sits inside the period loop, so it runs
                    ' only when numMAX is at least 1.
                    ihFLG = 1

                    mxwk = Sentaku(i5).JYU.numMAX
                    For ip = 1 To mxwk '最大時数回繰り返す
                        iTESU = 0
                        iLFLG = 0
                        iSFLG = 0

                        ' For each period ip, this pass sets iTESU when some CRLT entry of class
                        ' i2 has ○ at position ip of jFlg and has a subject, room and teacher set.
                        For LC2 = 1 To Sentaku(i5).intCRLTMAX                                       'クラスのチェック
                            If Lesson(Sentaku(i5).CRLT(LC2).intL).int2PerDay = 0 Then ihFLG = 0              '同じ科目で一日に２時間授業が配置されない設定になっている
                            If Sentaku(i5).CRLT(LC2).intC = i2 Then                                         '選択した授業にクラスが存在する
                                If Mid(Sentaku(i5).CRLT(LC2).jFlg, ip, 1) = "○" Then
                                    If Sentaku(i5).CRLT(LC2).intL > 0 Then
                                        If Sentaku(i5).CRLT(LC2).intR > 0 Then
                                            If Sentaku(i5).CRLT(LC2).intT > 0 Then
                                                iTESU = 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next LC2

                        ' The subject is looked for only when class i2 takes part at period ip.
                        ' The matching entry must have subject i1 and a class, room and teacher
                        ' set, but its class need not be i2, so the class and the subject may come
                        ' from different CRLT entries.
                        If iTESU = 1 Then       '教科、先生のチェック
                            For LC3 = 1 To Sentaku(i5).intCRLTMAX
                                If Sentaku(i5).CRLT(LC3).intL = i1 Then                                     '指定された科目がある
                                    If Mid(Sentaku(i5).CRLT(LC3).jFlg, ip, 1) = "○" Then
                                        If Sentaku(i5).CRLT(LC3).intC > 0 Then                                     'クラスがセットされている（無い時は、既に他のクラスを含んでいる合同なので、残り駒の対象ではない！
                                            If Sentaku(i5).CRLT(LC3).intR > 0 Then
                                                If Sentaku(i5).CRLT(LC3).intT > 0 Then
                                                    iLFLG = 1
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next LC3

                            ' The period is marked only if intJnum also equals intKnum, the same
                            ' rule as for JUGYO. A period counts once however many CRLT entries
                            ' match it.
                            If iLFLG = 1 AndAlso Sentaku(i5).JYU.intJnum(ip) = Sentaku(i5).JYU.intKnum(ip) Then
                                Mid(ck4, ip, 1) = "○"
                            End If
                        End If
                    Next ip

                    ' Each ○ in ck4 adds one hour to TESUL, and iSFLG records that this entry
                    ' contributed at least one.
                    mxwk = Sentaku(i5).JYU.numMAX
                    For ip = 1 To mxwk '最大時数回繰り返す
                        If Mid(ck4, ip, 1) = "○" Then
                            TESUL = TESUL + 1
                            iSFLG = 1
                        End If
                    Next ip

                    ' Only entries that contributed hours are named in ck3, and only they can
                    ' clear ihALL.
                    If iSFLG = 1 Then                                'フラグの"○"をカウントし、残り駒になる可能性があれば知らせる
                        If ihFLG = 0 Then ihALL = 0
                        If ck3 = "" Then
                            ck3 = ck3 & Trim(Sentaku(i5).strName)
                        Else
                            ck3 = ck3 & "、" & Trim(Sentaku(i5).strName)
                        End If
                    End If

                    ' Per-entry judgement: each Sentaku entry is compared with gintDay on its own
                    ' hours, after which ck3 and TESUL are cleared.
                    If gintONAJIJSEN > 0 Then

                        If gintONAJIJS > 0 Then

                            ' For gintDay 5, an entry with six marked periods gives TESUL 6 and a
                            ' message. ihFLG picks the wording, as int2PerDay did for JUGYO.
                            If TESUL > gintDay Then
                                If ihFLG = 0 Then                       '同じ科目で一日に２時間授業が配置されないようなオプション設定になっている
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                Else                                                      'オプションで1週間に２回の合計授業になることを知らせる
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                End If
                            End If

                            ' Two or more hours on an entry whose subjects all allow two a day
                            ' also produce the two-hours-a-day notice.
                            If ihFLG = 1 AndAlso TESUL > 1 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                            End If

                        ElseIf gintONAJIJS = 0 Then

                            ' At gintONAJIJS 0 the JUGYO hours join this entry's hours: i3 3 and
                            ' TESUL 3 against gintDay 5 give 6, which triggers a message. The
                            ' message names only Sentaku items when ck2 is empty and only teachers
                            ' when ck3 is empty.
                            If (i3 + TESUL) > gintDay Then
                                If ck2 = "" Then
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                Else
                                    If ck3 = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業の合計が" & Str(i3) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業と選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL + i3) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                        ' Only the message naming both kinds of lesson sets the
                                        ' flag for the closing hint.
                                        LCcheckF = 3
                                    End If
                                End If
                            End If

                        End If

                        ' Clearing here keeps each Sentaku entry's total separate from the next
                        ' entry's.
                        ck3 = ""
                        TESUL = 0                         '合計時数

                    End If
                Next i5

                ' Reached only when the hours of all electives were summed. ihALL is 1 only when
                ' the subject and every elective counted above allow two hours a day.
                If gintONAJIJSEN = 0 Then

                    ' With gintONAJIJS above zero, only the Sentaku total is compared with gintDay
                    ' here; the JUGYO total was already judged before the Sentaku loop.
                    If gintONAJIJS > 0 Then

                        If TESUL > gintDay Then
                            If ihALL = 0 Then                       '同じ科目で一日に２時間授業が配置されないようなオプション設定になっている
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else                                                      'オプションで1週間に２回の合計授業になることを知らせる
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                            End If
                        End If

                        ' The notice appears when ihALL is still 1 and either the Sentaku total or
                        ' the JUGYO total is above 1.
                        If ihALL = 1 Then
                            If TESUL > 1 Or i3 > 1 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                            End If
                        End If

                    ElseIf gintONAJIJS = 0 Then

                        ' At gintONAJIJS 0 the JUGYO and Sentaku totals are added, as in the
                        ' per-entry branch, but only once for the whole subject and class pair.
                        If (i3 + TESUL) > gintDay Then
                            If ck2 = "" Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else
                                If ck3 = "" Then
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業の合計が" & Str(i3) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                Else
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & Trim(Lesson(i1).strName) & "）の先生（" & ck2 & "）の授業と選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(TESUL + i3) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    LCcheckF = 3
                                End If
                            End If
                        End If

                    End If

                End If

            Next i2
            ' Lets the UI process pending messages once per subject, so the log window can repaint
            ' during the scan.
            System.Windows.Forms.Application.DoEvents()
        Next i1

        ' The hint is written once, after all subjects, if any combined message set LCcheckF.
        If LCcheckF = 3 Then
            fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "オプションの「一日に同じ授業を二度しない」を有効にしたまま、「同じ科目でも授業と選択授業の科目を別の科目とする」にチェックをつけることで残り駒になる授業を減らすことができます" & vbCrLf & vbCrLf
        End If

        ' fiLCABCCheck repeats the gintABC test itself and also needs gintCheckCHK, which is
        ' already nonzero here; its return value is not used.
        If gintABC > 0 Then fiLCABCCheck()

    End Function

    ''' <summary>
    ''' Pools hours for groups of up to three subjects held in gintOPTKam, which the messages
    ''' describe as subjects that cannot be taught on the same day. For each class, the group's
    ''' JUGYO and Sentaku hours are totalled and compared with gintDay.
    ''' </summary>
    Function fiLCABCCheck() As Integer        'クラスごとに同じ教科の時数の合計をチェックする

        ' The result stays 0 on every path, including the early exit.
        fiLCABCCheck = 0
        Dim i1, i2, i3 As Integer
        Dim ck1, ck4 As String
        Dim i5 As Integer
        Dim ABCflg As Integer

        Dim LC1, LC2, LC3 As Integer        'クラス、科目、先生のインデックス
        ' Every message in this function sets LCcheckF to 3; it is read only at the end to decide
        ' whether the hint is written.
        Dim LCcheckF As Integer
        Dim A, B, C As Integer
        Dim atmp2 As String

        Dim TESUL As Integer                '選択授業の合計時数
        Dim iTESU As Integer
        Dim iABC As Integer
        Dim iCNTF As Integer

        Dim ip As Integer
        Dim mxwk As Integer

        LCcheckF = 0

        ' Needs both flags; either at 0 returns before anything is logged.
        If gintABC = 0 Or gintCheckCHK = 0 Then
            Exit Function           'オプションの"同じ日に授業できない科目がある"設定されておらず、「2010／05／01」にチェックされていない時は何もしない
        End If

        ' DoEvents here runs once per class, inside the subject loop, unlike fiLCCheck which
        ' yields once per subject.
        For i1 = 1 To gintLesson         '科目
            For i2 = 1 To gintClass         'クラス

                ' gintOPTKam(1 to 3, ABCflg) holds the subject indices of group ABCflg, with 0
                ' marking an unused slot; groups run from 1 to gintOPTKamMAX.
                For ABCflg = 1 To gintOPTKamMAX

                    ' i3, TESUL and atmp2 restart for each group, and ck1 below as well, so each
                    ' group is judged on its own hours.
                    i3 = 0               '授業の時数の集計
                    TESUL = 0
                    atmp2 = ""

                    ' A negative first slot skips the group, leaving i3 and TESUL at zero so no
                    ' message follows for it.
                    If gintOPTKam(1, ABCflg) >= 0 Then

                        ' Only groups that contain the current subject i1 are counted.
                        If gintOPTKam(1, ABCflg) = i1 Or gintOPTKam(2, ABCflg) = i1 Or gintOPTKam(3, ABCflg) = i1 Then

                            A = gintOPTKam(1, ABCflg)
                            B = gintOPTKam(2, ABCflg)
                            C = gintOPTKam(3, ABCflg)

                            ' These three tests pass only when i1 is the smallest nonzero subject
                            ' of the group, so each group is counted once per class rather than
                            ' once per member. For slots (4, 2, 0): at i1 2, 2<=4, 2<=2 and C is
                            ' 0, so the group runs; at i1 4, 4<=2 fails, so it is skipped.
                            If i1 <= A Or A = 0 Then
                                If i1 <= B Or B = 0 Then
                                    If i1 <= C Or C = 0 Then

                                        ' Each nonzero slot adds the counted JUGYO hours of class
                                        ' i2 for that subject to the shared i3. It uses the same
                                        ' room, teacher and intJnum=intKnum rules as fiLCCheck.
                                        If gintOPTKam(1, ABCflg) > 0 Then

                                            For LC1 = 0 To gintJyugyo
                                                If JUGYO(LC1).CRLT.intC = i2 And JUGYO(LC1).CRLT.intL = A Then                   '選択した教科の先生へ
                                                    If JUGYO(LC1).CRLT.intR > 0 And JUGYO(LC1).CRLT.intT > 0 Then     'その日は、先生が授業をするので、日替わりのお休みではない

                                                        mxwk = JUGYO(LC1).JYU.numMAX
                                                        For ip = 1 To mxwk '最大時数回繰り返す
                                                            If JUGYO(LC1).JYU.intJnum(ip) = JUGYO(LC1).JYU.intKnum(ip) Then
                                                                i3 = i3 + 1
                                                            End If
                                                        Next ip

                                                        ' atmp2 lists each qualifying entry as a teacher
                                                        ' plus a subject, so the message shows which group
                                                        ' members supplied the hours.
                                                        If atmp2 = "" Then
                                                            atmp2 = atmp2 & "先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        Else
                                                            atmp2 = atmp2 & "、先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        End If

                                                    End If

                                                End If                          'JUGYO.CRLT.intC
                                            Next LC1

                                        End If

                                        If gintOPTKam(2, ABCflg) > 0 Then

                                            For LC1 = 0 To gintJyugyo
                                                If JUGYO(LC1).CRLT.intC = i2 And JUGYO(LC1).CRLT.intL = B Then                   '選択した教科の先生へ
                                                    If JUGYO(LC1).CRLT.intR > 0 And JUGYO(LC1).CRLT.intT > 0 Then     'その日は、先生が授業をするので、日替わりのお休みではない

                                                        mxwk = JUGYO(LC1).JYU.numMAX
                                                        For ip = 1 To mxwk '最大時数回繰り返す
                                                            If JUGYO(LC1).JYU.intJnum(ip) = JUGYO(LC1).JYU.intKnum(ip) Then
                                                                i3 = i3 + 1
                                                            End If
                                                        Next ip

                                                        If atmp2 = "" Then
                                                            atmp2 = atmp2 & "先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        Else
                                                            atmp2 = atmp2 & "、先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        End If

                                                    End If

                                                End If                          'JUGYO.CRLT.intC
                                            Next LC1

                                        End If

                                        If gintOPTKam(3, ABCflg) > 0 Then

                                            For LC1 = 0 To gintJyugyo
                                                If JUGYO(LC1).CRLT.intC = i2 And JUGYO(LC1).CRLT.intL = C Then                   '選択した教科の先生へ
                                                    If JUGYO(LC1).CRLT.intR > 0 And JUGYO(LC1).CRLT.intT > 0 Then     'その日は、先生が授業をするので、日替わりのお休みではない

                                                        mxwk = JUGYO(LC1).JYU.numMAX
                                                        For ip = 1 To mxwk '最大時数回繰り返す
                                                            If JUGYO(LC1).JYU.intJnum(ip) = JUGYO(LC1).JYU.intKnum(ip) Then
                                                                i3 = i3 + 1
                                                            End If
                                                        Next ip

                                                        If atmp2 = "" Then
                                                            atmp2 = atmp2 & "先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        Else
                                                            atmp2 = atmp2 & "、先生（" & Trim(Teach(JUGYO(LC1).CRLT.intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(LC1).CRLT.intL).strName) & "）"
                                                        End If

                                                    End If

                                                End If                          'JUGYO.CRLT.intC
                                            Next LC1

                                        End If
                                    End If
                                End If
                            End If

                        End If

                    End If

                    ' With gintONAJIJS above zero, the pooled JUGYO hours are judged alone here.
                    ' For slots (2, 5, 0) with 3 and 3 hours, i3 is 6, which is above a gintDay of
                    ' 5.
                    If gintONAJIJS > 0 Then
                        If i3 > gintDay Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の" & atmp2 & "の授業の合計が" & Str(i3) & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            LCcheckF = 3
                        End If
                    End If

                    ' ck1 names the contributing Sentaku entries, each with the slot subject it
                    ' was found under.
                    ck1 = ""

                    If gintOPTKam(1, ABCflg) >= 0 Then

                        If gintOPTKam(1, ABCflg) = i1 Or gintOPTKam(2, ABCflg) = i1 Or gintOPTKam(3, ABCflg) = i1 Then

                            A = gintOPTKam(1, ABCflg)
                            B = gintOPTKam(2, ABCflg)
                            C = gintOPTKam(3, ABCflg)

                            If i1 <= A Or A = 0 Then
                                If i1 <= B Or B = 0 Then
                                    If i1 <= C Or C = 0 Then

                                        ' Every Sentaku entry is scanned again for each nonzero
                                        ' slot, so TESUL sums over the slots. An entry with
                                        ' periods marked under two of the group's subjects is
                                        ' counted once under each.
                                        If gintOPTKam(1, ABCflg) > 0 Then

                                            For i5 = 0 To gintSJyugyo

                                                ck4 = "　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　"

                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    iTESU = 0
                                                    iABC = 0
                                                    iCNTF = 0

                                                    For LC2 = 1 To Sentaku(i5).intCRLTMAX                                       'クラスのチェック
                                                        ' iTESU means class i2 has an active CRLT entry with
                                                        ' subject, room and teacher at period ip; the loop
                                                        ' stops at the first such entry.
                                                        If Sentaku(i5).CRLT(LC2).intC = i2 And Mid(Sentaku(i5).CRLT(LC2).jFlg, ip, 1) = "○" Then
                                                            If Sentaku(i5).CRLT(LC2).intL > 0 And Sentaku(i5).CRLT(LC2).intR > 0 And Sentaku(i5).CRLT(LC2).intT > 0 Then
                                                                iTESU = 1
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next LC2

                                                    If iTESU = 1 Then       '教科、先生のチェック
                                                        For LC3 = 1 To Sentaku(i5).intCRLTMAX
                                                            ' iABC means some entry for the slot subject, with
                                                            ' class, room and teacher set, is active at ip. As
                                                            ' in fiLCCheck, its class need not be i2.
                                                            If Sentaku(i5).CRLT(LC3).intL = A And Mid(Sentaku(i5).CRLT(LC3).jFlg, ip, 1) = "○" Then                                     'クラスがセットされている（無い時は、既に他のクラスを含んでいる合同なので、残り駒の対象ではない！
                                                                If Sentaku(i5).CRLT(LC3).intC > 0 And Sentaku(i5).CRLT(LC3).intR > 0 And Sentaku(i5).CRLT(LC3).intT > 0 Then
                                                                    iABC = 1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next LC3
                                                        ' And evaluates both sides; the mark is set only
                                                        ' when the period also passes the intJnum=intKnum
                                                        ' test.
                                                        If iABC = 1 And Sentaku(i5).JYU.intJnum(ip) = Sentaku(i5).JYU.intKnum(ip) Then
                                                            Mid(ck4, ip, 1) = "○"
                                                        End If
                                                    End If
                                                Next ip

                                                ' Each ○ adds one hour to the group total, and iCNTF
                                                ' records that this entry contributed.
                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    If Mid(ck4, ip, 1) = "○" Then
                                                        TESUL = TESUL + 1
                                                        iCNTF = 1
                                                    End If
                                                Next ip

                                                ' The slot subject is named alongside the entry, so
                                                ' one entry can appear more than once in ck1 under
                                                ' different subjects.
                                                If iCNTF = 1 Then                                'フラグの"○"をカウントし、残り駒になる可能性があれば知らせる
                                                    If ck1 = "" Then
                                                        ck1 = ck1 & "選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(A).strName) & "）"
                                                    Else
                                                        ck1 = ck1 & "、選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(A).strName) & "）"
                                                    End If
                                                End If

                                            Next i5

                                        End If

                                        ' Slot B repeats the slot A scan with B as the subject,
                                        ' still adding to the same TESUL and ck1.
                                        If gintOPTKam(2, ABCflg) > 0 Then

                                            For i5 = 0 To gintSJyugyo

                                                ck4 = "　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　"

                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    iTESU = 0
                                                    iABC = 0
                                                    iCNTF = 0

                                                    For LC2 = 1 To Sentaku(i5).intCRLTMAX                                       'クラスのチェック
                                                        If Sentaku(i5).CRLT(LC2).intC = i2 And Mid(Sentaku(i5).CRLT(LC2).jFlg, ip, 1) = "○" Then
                                                            If Sentaku(i5).CRLT(LC2).intL > 0 And Sentaku(i5).CRLT(LC2).intR > 0 And Sentaku(i5).CRLT(LC2).intT > 0 Then
                                                                iTESU = 1
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next LC2

                                                    If iTESU = 1 Then       '教科、先生のチェック
                                                        For LC3 = 1 To Sentaku(i5).intCRLTMAX
                                                            If Sentaku(i5).CRLT(LC3).intL = B And Mid(Sentaku(i5).CRLT(LC3).jFlg, ip, 1) = "○" Then                                     'クラスがセットされている（無い時は、既に他のクラスを含んでいる合同なので、残り駒の対象ではない！
                                                                If Sentaku(i5).CRLT(LC3).intC > 0 And Sentaku(i5).CRLT(LC3).intR > 0 And Sentaku(i5).CRLT(LC3).intT > 0 Then
                                                                    iABC = 1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next LC3
                                                        If iABC = 1 And Sentaku(i5).JYU.intJnum(ip) = Sentaku(i5).JYU.intKnum(ip) Then
                                                            Mid(ck4, ip, 1) = "○"
                                                        End If
                                                    End If
                                                Next ip

                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    If Mid(ck4, ip, 1) = "○" Then
                                                        TESUL = TESUL + 1
                                                        iCNTF = 1
                                                    End If
                                                Next ip

                                                If iCNTF = 1 Then                                'フラグの"○"をカウントし、残り駒になる可能性があれば知らせる
                                                    If ck1 = "" Then
                                                        ck1 = ck1 & "選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(B).strName) & "）"
                                                    Else
                                                        ck1 = ck1 & "、選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(B).strName) & "）"
                                                    End If
                                                End If

                                            Next i5

                                        End If

                                        ' Slot C does the same; after it, TESUL holds the Sentaku
                                        ' hours of the whole group for class i2.
                                        If gintOPTKam(3, ABCflg) > 0 Then

                                            For i5 = 0 To gintSJyugyo

                                                ck4 = "　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　"

                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    iTESU = 0
                                                    iABC = 0
                                                    iCNTF = 0

                                                    For LC2 = 1 To Sentaku(i5).intCRLTMAX                                       'クラスのチェック
                                                        If Sentaku(i5).CRLT(LC2).intC = i2 And Mid(Sentaku(i5).CRLT(LC2).jFlg, ip, 1) = "○" Then
                                                            If Sentaku(i5).CRLT(LC2).intL > 0 And Sentaku(i5).CRLT(LC2).intR > 0 And Sentaku(i5).CRLT(LC2).intT > 0 Then
                                                                iTESU = 1
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next LC2

                                                    If iTESU = 1 Then       '教科、先生のチェック
                                                        For LC3 = 1 To Sentaku(i5).intCRLTMAX
                                                            If Sentaku(i5).CRLT(LC3).intL = C And Mid(Sentaku(i5).CRLT(LC3).jFlg, ip, 1) = "○" Then                                     'クラスがセットされている（無い時は、既に他のクラスを含んでいる合同なので、残り駒の対象ではない！
                                                                If Sentaku(i5).CRLT(LC3).intC > 0 And Sentaku(i5).CRLT(LC3).intR > 0 And Sentaku(i5).CRLT(LC3).intT > 0 Then
                                                                    iABC = 1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next LC3
                                                        If iABC = 1 And Sentaku(i5).JYU.intJnum(ip) = Sentaku(i5).JYU.intKnum(ip) Then
                                                            Mid(ck4, ip, 1) = "○"
                                                        End If
                                                    End If
                                                Next ip

                                                mxwk = Sentaku(i5).JYU.numMAX
                                                For ip = 1 To mxwk '最大時数回繰り返す
                                                    If Mid(ck4, ip, 1) = "○" Then
                                                        TESUL = TESUL + 1
                                                        iCNTF = 1
                                                    End If
                                                Next ip

                                                If iCNTF = 1 Then                                'フラグの"○"をカウントし、残り駒になる可能性があれば知らせる
                                                    If ck1 = "" Then
                                                        ck1 = ck1 & "選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(C).strName) & "）"
                                                    Else
                                                        ck1 = ck1 & "、選択授業（" & Trim(Sentaku(i5).strName) & "）の科目（" & Trim(Lesson(C).strName) & "）"
                                                    End If
                                                End If

                                            Next i5

                                        End If

                                    End If
                                End If
                            End If

                        End If

                    End If

                ' One judgement per group.
                If gintONAJIJS > 0 Then

                    ' Sentaku hours are compared with gintDay on their own here, because the JUGYO
                    ' hours were already judged before the Sentaku scan.
                    If TESUL > gintDay Then
                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の" & ck1 & "の選択合同展開ＴＴ授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                        LCcheckF = 3
                    End If

                ElseIf gintONAJIJS = 0 Then

                    ' At gintONAJIJS 0 the group's JUGYO and Sentaku hours are added: i3 2 and
                    ' TESUL 4 against gintDay 5 give 6, which triggers a message. The wording
                    ' depends on which of atmp2 and ck1 is empty.
                    If (i3 + TESUL) > gintDay Then
                        If atmp2 = "" Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の" & ck1 & "の選択合同展開ＴＴ授業の合計が" & Str(TESUL) & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            LCcheckF = 3
                        Else
                            If ck1 = "" Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の" & atmp2 & "の授業の合計が" & Str(i3) & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                LCcheckF = 3
                            Else
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i2).strName)) & "）の科目（" & (Trim(Lesson(i1).strName)) & "）の" & atmp2 & "の授業と選択合同展開ＴＴ授業" & ck1 & "の授業の合計が" & Str(TESUL + i3) & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                LCcheckF = 3
                            End If
                        End If
                    End If

                End If

                Next ABCflg

                ' Yields to the UI once per class so the log can repaint during long scans.
                System.Windows.Forms.Application.DoEvents()
            Next i2
        Next i1

        ' The hint is written once, after all subjects and classes, if any message set LCcheckF.
        If LCcheckF = 3 Then
            fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "オプションの「同じ日に授業できない科目がある」の科目の設定を変更したり。オプションの「一日に同じ授業を二度しない」を無効にする、「同じ科目でも授業と選択授業の科目を別の科目とする」にチェックをつけることで残り駒になる授業を減らすことができます" & vbCrLf & vbCrLf
        End If

    End Function


    '-----------------------------------------------------------------------------------------
    '　　先生の時数チェック
    '-----------------------------------------------------------------------------------------
    Function fiLTCCheck() As Integer        '先生の時数をチェックする

        ' For each teacher, counts the days with at least one period coded 1, 9 or 57 in iOPT.iNM.
        ' It then compares that teacher's JUGYO and Sentaku hours for each subject and class with
        ' the day count. The result stays 0 on every path.
        fiLTCCheck = 0
        Dim i1, i4, i5, i6, i8, i9, i10, i11 As Integer
        Dim ck3 As String
        ' fblk is indexed 0..14 by 0..16, and its row 0 and column 0 hold tallies, so gintDay must
        ' not exceed 14 and gintHour must not exceed 16.
        Dim jnum, fblk(14, 16) As Integer
        Dim Rkcnt, fblk2, fblk3 As Integer

        Dim LC1, LC3 As Integer        'クラス、科目、先生のインデックス

        Dim mxwk As Integer

        ' Needs the same two flags as fiLCCheck; when either is 0, not even the start line is
        ' logged.
        If gintONAJI = 0 Or gintCheckCHK = 0 Then
            Exit Function           'オプションの"一日に同じ授業を二度しない"設定されておらず、「2010／05／01」にチェックされていない時は何もしない
        End If

        fmLOG.Text1.Text = fmLOG.Text1.Text & "先生の授業時数のチェックを開始します" & vbCrLf

        For i11 = 1 To gintTeach     '先生
            ' Clearing for each teacher keeps one teacher's period flags and tallies out of the
            ' next.
            System.Array.Clear(fblk, 0, fblk.Length)        'フラグの配列クリア
            jnum = 0

            ' gintCHUDAN is checked once per teacher, before that teacher's work. An interruption
            ' ends the function without the closing line at the end.
            If gintCHUDAN = 1 Then
                frmMsg.lblMessage.Text = "チェックを中断しました"
                fmLOG.Text1.Text = fmLOG.Text1.Text & "先生の授業時数の詳細なチェックを中断しました" & vbCrLf
                Exit Function
            End If

            frmMsg.lblMessage.Text = Trim(Teach(i11).strName) & "先生の授業時数のチェックをしています"

            For i9 = 1 To gintDay

                For i10 = 1 To gintHour
                    ' Codes 1, 9 and 57 mark the period and raise its day, hour and overall
                    ' tallies; 0, 17 and all other codes leave it unmarked.
                    Select Case Teach(i11).iOPT.iNM(i9, i10)
                        Case 0, 17
                        Case 1, 9, 57
                            fblk(i9, i10) = 1           'フラグON
                            fblk(0, i10) = fblk(0, i10) + 1
                            fblk(i9, 0) = fblk(i9, 0) + 1
                            fblk(0, 0) = fblk(0, 0) + 1
                        Case Else
                    End Select
                Next i10

                ' jnum counts the days with at least one marked period; a teacher with marks on
                ' three of five days has jnum 3.
                If fblk(i9, 0) > 0 Then jnum = jnum + 1

            Next i9

            ' Subjects run outermost and classes inside, and only JUGYO and Sentaku entries of the
            ' current teacher are counted.
            For i8 = 1 To gintLesson         '科目
                For i4 = 1 To gintClass         'クラス
                    i1 = 0               '授業の時数
                    i6 = 0               '選択の時数

                    '授業の時数の集計
                    For LC1 = 0 To gintJyugyo
                        If JUGYO(LC1).CRLT.intC = i4 Then
                            ' Entries must match class, subject and this teacher and have a room;
                            ' no separate intT>0 test is needed because i11 starts at 1.
                            If JUGYO(LC1).CRLT.intL = i8 And JUGYO(LC1).CRLT.intT = i11 Then
                                If JUGYO(LC1).CRLT.intR > 0 Then
                                    mxwk = JUGYO(LC1).JYU.numMAX '最大時数回繰り返す
                                    For i9 = 1 To mxwk
                                        ' In VB, CType of True to Integer is -1, so subtracting it
                                        ' adds one per matching period: three periods with intJnum
                                        ' equal to intKnum give 0-(-1)-(-1)-(-1) = 3.
                                        i1 = i1 - CType(JUGYO(LC1).JYU.intJnum(i9) = JUGYO(LC1).JYU.intKnum(i9), Integer)    'カウントダウンすると楽！
                                    Next i9
                                End If
                            End If
                        End If                          'JUGYO.CRLT.intC
                    Next LC1

                    ' ck3 collects the names of the Sentaku items counted for this subject and
                    ' class pair, starting empty for each pair.
                    ck3 = ""
                    For i5 = 0 To gintSJyugyo

                        fblk2 = 0
                        fblk3 = 0
                        Rkcnt = 0

                        For LC3 = 1 To Sentaku(i5).intCRLTMAX
                            ' Only CRLT entries with a ○ anywhere in jFlg and a room set qualify;
                            ' unlike fiLCCheck, the ○ is not compared period by period.
                            If InStr(Sentaku(i5).CRLT(LC3).jFlg, "○") > 0 AndAlso Sentaku(i5).CRLT(LC3).intR > 0 Then
                                ' fblk2, fblk3 and Rkcnt are set by any qualifying entry, so the
                                ' class, the teacher and the subject may come from three different
                                ' entries of the same Sentaku item.
                                If Sentaku(i5).CRLT(LC3).intC = i4 Then
                                    fblk2 = 1
                                End If
                                If Sentaku(i5).CRLT(LC3).intT = i11 Then
                                    fblk3 = 1
                                End If
                                If Sentaku(i5).CRLT(LC3).intL = i8 Then
                                    Rkcnt = 1
                                End If
                            End If
                        Next LC3

                        ' When all three match, every period of the item with intJnum equal to
                        ' intKnum is counted, whichever CRLT entry it belongs to.
                        If fblk2 = 1 And fblk3 = 1 And Rkcnt = 1 Then
                            mxwk = Sentaku(i5).JYU.numMAX
                            For i9 = 1 To mxwk
                                i6 = i6 - CType(Sentaku(i5).JYU.intJnum(i9) = Sentaku(i5).JYU.intKnum(i9), Integer) 'カウントダウンすると楽！
                            Next i9
                            If ck3 = "" Then  '見出し語
                                ck3 = ck3 & Trim(Sentaku(i5).strName)
                            Else
                                ck3 = ck3 & "、" & Trim(Sentaku(i5).strName)
                            End If
                        End If
                    Next i5

                    ' When gintONAJIJS is above zero, the JUGYO and Sentaku totals are judged
                    ' separately; at 0 they are added.
                    If gintONAJIJS > 0 Then

                        ' Both tests are needed: the hours must exceed the teacher's marked days,
                        ' and the teacher must have fewer marked days than gintDay, so a teacher
                        ' marked on every day is never reported here. With gintDay 5, jnum 3 and
                        ' i1 4, 4>3 and 5>3 give a message.
                        If i1 > jnum And gintDay > jnum Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●先生（" & Trim(Teach(i11).strName) & "）の、クラス（" & (Trim(Class_Renamed(i4).strName)) & "）、科目（" & (Trim(Lesson(i8).strName)) & "）の授業の合計が" & Str(i1) & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                        End If

                        If i6 > jnum And gintDay > jnum Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●先生（" & Trim(Teach(i11).strName) & "）の、クラス（" & (Trim(Class_Renamed(i4).strName)) & "）の科目（" & (Trim(Lesson(i8).strName)) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(i6) & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                        End If

                    ElseIf gintONAJIJS = 0 Then

                        ' With no JUGYO hours, the message names only the Sentaku items and omits
                        ' the teacher. With an empty ck3, it names only the JUGYO hours; otherwise
                        ' it gives the combined total.
                        If i1 + i6 > jnum And gintDay > jnum Then
                            If i1 = 0 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & (Trim(Class_Renamed(i4).strName)) & "）の科目（" & (Trim(Lesson(i8).strName)) & "）の選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(i6) & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            ElseIf ck3 = "" Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●先生（" & Trim(Teach(i11).strName) & "）の、クラス（" & (Trim(Class_Renamed(i4).strName)) & "）、科目（" & (Trim(Lesson(i8).strName)) & "）の授業の合計が" & Str(i1) & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●先生（" & Trim(Teach(i11).strName) & "）の、クラス（" & (Trim(Class_Renamed(i4).strName)) & "）の科目（" & (Trim(Lesson(i8).strName)) & "）の授業と選択合同展開ＴＴ授業（" & ck3 & "）の授業の合計が" & Str(i6 + i1) & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            End If
                        End If

                    End If
                Next i4             'クラス
            Next i8                 '科目

            ' Yields to the UI once per teacher, so pending events can run before gintCHUDAN is
            ' checked again.
            System.Windows.Forms.Application.DoEvents()
        Next i11
        ' Written only when every teacher was checked, because the interruption path exits before
        ' reaching it.
        fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "授業時数の詳細なチェックを終了しました" & vbCrLf

    End Function

End Module
