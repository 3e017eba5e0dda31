' Reads a colon-separated setup file into tKantan rows, writes those rows or the scheduled JUGYO
' and Sentaku records back out as text, and appends "試験監督" JUGYO records by handing class periods
' to teachers in turn. subJyugyoGet adds unknown lesson and teacher names to Lesson and Teach,
' then hands each row's class list to fKantanClass, which rewrites the list in place and rebuilds
' TWake. subCreateJ and subCreateJ2 share the per-teacher iCNT and iJUN counters under prin and
' ask fTChave or fTChave2 whether a teacher fits a class. subCreateJ2 sets the iCNTMIN and iCNTMAX
' bounds from fTChaveCNT before fTChave2 reads them. Other routines guess class years from names,
' clear out-of-range indexes in scheduled records, and move classes, rooms and teachers up one
' gstrNEN step.
Imports Microsoft.VisualBasic.ControlChars
Module JKantan
    ''' <summary>
    ''' One parsed setup row. iGakunen indexes gstrNEN, iKamoku indexes Lesson, iSensei indexes
    ''' Teach and iSen indexes strKSEN, with 0 meaning no match. iTanni holds the unit count as a
    ''' number and sTanni holds the raw text. sWake holds the class list string as fKantanClass
    ''' leaves it. subJyugyoGet sets Iflg to 1 when any required part is missing.
    ''' </summary>
    Structure tblKantan
        Public iGakunen As Integer
        Public iKamoku As Integer
        Public iSensei As Integer
        Public iTanni As Integer
        Public sTanni As String
        Public iREN As Integer
        Public iSen As Integer
        Public sWake As String
        Public JyugyoID As String
        Public Iflg As Integer
        ''' <summary>
        ''' MemberwiseClone on a boxed copy of the structure returns a field-by-field copy. All
        ''' fields are integers or immutable strings, so changing the copy never changes the source
        ''' row.
        ''' </summary>
        Function Clones() As tblKantan
            Clones = DirectCast(MemberwiseClone(), tblKantan)
        End Function
    End Structure
    ''' <summary>
    ''' NendoHenko fills both arrays by class index: strNenS gets the class name before the year
    ''' change and strNenD the name after it. Teachers whose strZoku3 holds an old name are then
    ''' pointed at the new one.
    ''' </summary>
    Public strNenS() As String
    Public strNenD() As String
    ''' <summary>
    ''' Rows are kept 1-based from 1 to intKantanMAX, and the array is always one slot longer than
    ''' the count. subJyugyoGet rebuilds it from scratch on each load.
    ''' </summary>
    Public tKantan() As tblKantan
    Public wKantan() As tblKantan
    Public intKantanMAX As Integer
    Public wkKantanMAX As Integer
    Public intKsenMAX As Integer
    ''' <summary>
    ''' Distinct choice-group texts seen during a load, 1-based up to intKsenMAX. A row's iSen
    ''' points here. strKSEN(0) is never assigned, so a row without a group writes an empty field in
    ''' subJyugyoPut.
    ''' </summary>
    Public strKSEN() As String
    ''' <summary>
    ''' Counted during a load: how many teacher entries read exactly "担任" and how many read "ダミー".
    ''' Both are reset at the start of each subJyugyoGet.
    ''' </summary>
    Public TaninFLG As Integer
    Public DummyFLG As Integer
    Public strKNEN As String
    Public iWkNum As Integer
    ''' <summary>
    ''' Rebuilt by every fKantanClass call. TWake(0).iWakeCLS(0) holds the number of comma groups.
    ''' TWake(g).iWakeCLS(0) holds the number of hyphen parts in group g, followed by the accepted
    ''' class positions.
    ''' </summary>
    Public TWake() As tblWake
    Public KYomuFlg As Integer
    ''' <summary>
    ''' Maps the n-th class of the chosen year to its Class_Renamed index, as a 1-based list, so
    ''' positions in a class list can later be resolved to real classes.
    ''' </summary>
    Private wkClsTbl() As Integer
    ''' <summary>
    ''' subCreateJ2 sets these to the smallest and largest non-negative fTChaveCNT results over all
    ''' teachers for the current class. fTChave2 compares a teacher's record count against them.
    ''' </summary>
    Public iCNTMIN As Integer
    Public iCNTMAX As Integer
    '簡単設定用kantan.datテーブル
    Structure tblWake
        ''' <summary>
        ''' Slots 0 to 32. Slot 0 holds a count and slots 1 to 32 hold entries. fKantanClass splits
        ''' each group into at most 32 parts, so entry index kk+1 never exceeds 32.
        ''' </summary>
        <VBFixedArray(32)> Dim iWakeCLS() As Integer
        Sub New(ByVal renew As Boolean)
            ReDim iWakeCLS(32)
        End Sub
        Public Sub Initialize()
            ReDim iWakeCLS(32)
        End Sub
    End Structure
#Disable Warning BC42105 ' 関数は、すべてのコード パスで値を返すとは限りません。
    ''' <summary>
    ''' Validates and normalises a class list such as "1,2-3" in place through the ByRef strWake,
    ''' and records its groups in TWake. It returns 9 when nothing usable remains, and 2 when an
    ''' entry was rejected or, with SenFlg 0, when hyphens were turned into commas. A later 9
    ''' overrides an earlier 2. The caller in subJyugyoGet ignores the result and keeps only the
    ''' rewritten string.
    ''' </summary>
    Function fKantanClass(ByRef strWake As String, ByVal igNen As Integer, ByVal SenFlg As Integer) As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim gg As Object
        Dim ll As Integer
        Dim mm As Object
        Dim nn As Integer

        ' An empty list returns 9 at once, and TWake keeps whatever the previous call left in it.
        If strWake = "" Then
            fKantanClass = 9
        Else
            'WakeCLS(2つ以上の選択クラス）にカンマが含まれているかどうかを判定し判定用変数にセット
            If SenFlg = 0 Then
                ' With SenFlg 0 the row has no choice group, so hyphen alternatives become
                ' separate comma groups. For example, "1-2,3" is split into "1" and "2,3", then
                ' joined to "1,2,3", and the result is marked 2.
                gg = Split(strWake, "-", 100, CompareMethod.Text)
                ll = UBound(gg)
                If ll > 0 Then fKantanClass = 2 'ハイフンがあり分割されれば候補に"-"が含まれている（複数の候補のうち１つだけ選択）
                strWake = Join(gg, ",")
            End If
            'Wakeテーブルへコピー
            If igNen < 0 Or igNen > 16 Then igNen = 0
            ' Collects the classes whose strZoku1 equals the year text, and jj ends as their
            ' count. If classes 3, 5 and 8 match, wkClsTbl(1..3) becomes 3, 5, 8 and jj becomes 3,
            ' so only positions up to 3 are valid in the list.
            ReDim wkClsTbl(gintClass)
            jj = 0
            For ii = 1 To gintClass
                If Trim(Class_Renamed(ii).strZoku1) = gstrNEN(igNen) Then
                    jj = jj + 1
                    wkClsTbl(jj) = ii
                End If
            Next ii
            ' Split by comma returns at least one element, so iWkNum is at least 1. TWake gets
            ' iWkNum+2 slots. ConvertAll replaces each slot with New tblWake(True), because ReDim
            ' leaves every inner iWakeCLS array as Nothing and the assignments below would fail on
            ' it.
            gg = Split(strWake, ",", 100, CompareMethod.Text)
            ll = UBound(gg)
            iWkNum = ll + 1
            ReDim TWake(iWkNum + 1)
            TWake = Array.ConvertAll(Of tblWake, tblWake)(TWake, Function(w) New tblWake(True))
            TWake(0).iWakeCLS(0) = iWkNum
            For ii = 0 To ll
                ' Each comma group is split on hyphens. A part is kept in TWake only when it is
                ' numeric and at most jj. Any other part is blanked in mm and marks the result 2.
                ' With jj 3, "2-9" stores 2 and rewrites the group as "2-".
                mm = Split(gg(ii), "-", 32, CompareMethod.Text)
                nn = UBound(mm)
                TWake(ii + 1).iWakeCLS(0) = nn + 1
                For kk = 0 To nn
                    If IsNumeric(mm(kk)) Then
                        If Val(mm(kk)) <= jj Then
                            TWake(ii + 1).iWakeCLS(kk + 1) = Val(mm(kk))
                        Else
                            fKantanClass = 2
                            mm(kk) = ""
                        End If
                    Else
                        fKantanClass = 2
                        mm(kk) = ""
                    End If
                Next kk
                ' A group whose parts were all rejected becomes an empty string. Joining the
                ' groups then leaves doubled commas, which the loop below collapses.
                If Join(mm, "") = "" Then
                    gg(ii) = Join(mm, "")
                Else
                    gg(ii) = Join(mm, "-")
                End If
            Next ii
            strWake = Join(gg, ",")
            If strWake = "" Then
                fKantanClass = 9
            Else
                'カンマを除く
                gg = Split(strWake, ",,", 32, CompareMethod.Text)
                ' Split on ",," returns a single element equal to the whole string only when no
                ' ",," is left, so each pass replaces every ",," with "," until none remain. For
                ' example, "1,,,,2" becomes "1,,2" and then "1,2".
                Do While gg(0) <> strWake
                    strWake = Join(gg, ",")
                    gg = Split(strWake, ",,", 32, CompareMethod.Text)
                Loop
                ' Only one trailing comma is dropped here. A string that was just "," becomes
                ' empty and returns 9.
                If Right(strWake, 1) = "," Then
                    If Len(strWake) > 1 Then
                        strWake = Left(strWake, Len(strWake) - 1)
                    Else
                        strWake = ""
                    End If
                End If
                If strWake = "" Then
                    fKantanClass = 9
                Else
                    ' Doubled and trailing hyphens are collapsed and trimmed the same way the
                    ' commas were, so "1--2-" ends as "1-2".
                    gg = Split(strWake, "--", 32, CompareMethod.Text)
                    Do While gg(0) <> strWake
                        strWake = Join(gg, "-")
                        gg = Split(strWake, "--", 32, CompareMethod.Text)
                    Loop
                    If Right(strWake, 1) = "-" Then
                        If Len(strWake) > 1 Then
                            strWake = Left(strWake, Len(strWake) - 1)
                        Else
                            strWake = ""
                        End If
                    End If
                End If
            End If
        End If

    End Function
#Enable Warning BC42105 ' 関数は、すべてのコード パスで値を返すとは限りません。

    'クラス名から学年を判別してセット
    Public Sub subClassNenSet()
        Dim ii As Integer
        Dim [sTop] As String
        Dim sEnd As String
        Dim sMid As String

        ' Only classes with a blank strZoku1 and a non-blank name are touched, so years already
        ' set are never overwritten. The year comes from the first character of the trimmed name.
        ' For some prefixes it comes from the second character instead.
        For ii = 1 To gintClass
            If Trim(Class_Renamed(ii).strZoku1) = "" And Trim(Class_Renamed(ii).strName) <> "" Then
                [sTop] = Left(Trim(Class_Renamed(ii).strName), 1)
                sEnd = Right(Trim(Class_Renamed(ii).strName), 1)
                ' Leading digits 1 to 6, in ASCII, full-width or Roman numeral form, map to
                ' gstrNEN(1..6). Digits 7 to 9 map to gstrNEN(17..19). Any first character not
                ' listed falls to gstrNEN(16).
                Select Case [sTop]
                    Case "1", "１", "Ⅰ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(1)
                    Case "2", "２", "Ⅱ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(2)
                    Case "3", "３", "Ⅲ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(3)
                    Case "4", "４", "Ⅳ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(4)
                    Case "5", "５", "Ⅴ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(5)
                    Case "6", "６", "Ⅵ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(6)
                    Case "7", "７", "Ⅶ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(17)
                    Case "8", "８", "Ⅷ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(18)
                    Case "9", "９", "Ⅸ"
                        Class_Renamed(ii).strZoku1 = gstrNEN(19)
                    Case "M", "Ｍ", "m", "ｍ", "中", "Ｊ", "ｊ", "J", "j"
                        ' The second character is read only when the trimmed name has more than
                        ' two characters. "M2" therefore keeps a blank strZoku1, while "M2-1" gets
                        ' gstrNEN(8). A second character outside the listed digits also leaves it
                        ' blank.
                        If Len(Trim(Class_Renamed(ii).strName)) > 2 Then
                            sMid = Mid(Trim(Class_Renamed(ii).strName), 2, 1)
                            Select Case sMid
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(7)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(8)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(9)
                            End Select
                        End If
                    Case "H", "Ｈ", "h", "ｈ", "高", "普", "農", "工", "電", "情", "機", "土", "建", "化", "商", "水", "家", "看", "福", "理", "体", "音", "美", "英", "環", "食", "衛", "高専"
                        If Len(Trim(Class_Renamed(ii).strName)) > 2 Then
                            sMid = Mid(Trim(Class_Renamed(ii).strName), 2, 1)
                            Select Case sMid
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(10)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(11)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(12)
                                Case "4", "４", "Ⅳ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(13)
                            End Select
                        End If
                    Case "T", "Ｔ", "t", "ｔ", "短", "S", "Ｓ", "s", "ｓ"
                        If Len(Trim(Class_Renamed(ii).strName)) > 2 Then
                            sMid = Mid(Trim(Class_Renamed(ii).strName), 2, 1)
                            Select Case sMid
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(14)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(ii).strZoku1 = gstrNEN(15)
                            End Select
                        End If
                    Case Else
                        Class_Renamed(ii).strZoku1 = gstrNEN(16)
                End Select
            End If
        Next ii
    End Sub

    '連動処理用
    Sub subCreateJ()
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ll As Integer
        Dim mm As Integer
        Dim nn As Integer
        Dim oo As Integer
        Dim pp As Integer
        Dim qq As Integer
        Dim rr As Integer
        Dim ss As Integer

        ' Finds the lesson named "試験監督" or appends one, and oo holds its index for every record
        ' created below. The appended lesson copies gintKihon.iNM and bumps LCHGFlg3. Once that
        ' branch runs, On Error Resume Next stays in effect for the rest of the procedure.
        oo = 0
        For jj = 1 To gintLesson
            If Trim(Lesson(jj).strName) = "試験監督" Then
                oo = jj
                Exit For
            End If
        Next
        If oo = 0 Then
            gintLesson = gintLesson + 1
            oo = gintLesson
            On Error Resume Next

            ReDim Preserve Lesson(gintLesson + 1), InLesson(gintLesson + 1), InLesson2(gintLesson + 1)
            Lesson(gintLesson) = New tblLesson(True)
            Lesson(gintLesson).intNum = gintLesson
            Lesson(gintLesson).strName = "試験監督"
            Lesson(gintLesson).strName1 = "試験監督"
            Lesson(gintLesson).strName2 = "試験監督"
            Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
            Lesson(gintLesson).intLEN = 1
            Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            InLesson(gintLesson) = New tblIN(True)
            InLesson2(gintLesson) = New tblIN2(True)
            LCHGFlg3 = LCHGFlg3 + 1
        End If


        ' Clears each selected class's iJUN. In this procedure iJUN holds the teacher last
        ' assigned to that class.
        For jj = 1 To prin.WKintPrnOptClass(0).iNum
            prin.WKintPrnOptClass(jj).iJUN = 0 'Jyun
        Next jj

        ' Every teacher's iCNT, including element 0, starts at classes × days × hours ÷ teachers,
        ' rounded on assignment to Integer. With 6 classes, 5 days, 6 hours and 4 teachers, each
        ' starts at 45. Element 0 is never decremented, so it stays the base for the
        ' remaining-share test.
        For jj = 0 To prin.WKintPrnOptTeach(0).iNum
            prin.WKintPrnOptTeach(jj).iCNT = (prin.WKintPrnOptClass(0).iNum * gintDay * gintHour) / prin.WKintPrnOptTeach(0).iNum + 0 'Jyun
        Next jj

        ' pp rotates over classes and qq over teachers. Neither is reset between periods, so the
        ' teacher rotation carries on from where the previous period stopped.
        pp = 0
        qq = 1
        ll = 0
        mm = 0

        For ii = 1 To gintDay
            For kk = 1 To gintHour
                ' Only periods whose gintKihon.iNM value is 1 or 9 get supervision. Within such a
                ' period the inner loop advances pp once per class, so every selected class is
                ' visited once.
                If gintKihon.iNM(ii, kk) = 1 Or gintKihon.iNM(ii, kk) = 9 Then
                    For jj = 1 To prin.WKintPrnOptClass(0).iNum
                        pp = pp + 1
                        If pp > prin.WKintPrnOptClass(0).iNum Then pp = 1
                        If prin.WKintPrnOptClass(pp).FLG > 0 And Class_Renamed(prin.WKintPrnOptClass(pp).iNum).iOPT.iNM(ii, kk) = 1 Then
                            ' The teacher pointer moves on before the search, so two classes in a
                            ' row never start the search at the same teacher.
                            qq = qq + 1
                            If qq > prin.WKintPrnOptTeach(0).iNum Then qq = 1
                            ll = 0
                            mm = qq
                            ' A teacher is skipped when fTChave returns 0, when that teacher's
                            ' last class is this class, or when the remaining share iCNT/iCNT(0)
                            ' is at most the share of days left. On day 2 of 5 the days-left share
                            ' is 3/5 = 0.6, so a teacher at 25 of 45 (about 0.56) is skipped. With
                            ' at least one teacher the loop always ends, because once ll reaches 3
                            ' no condition holds.
                            While (fTChave(prin.WKintPrnOptTeach(qq).iNum, prin.WKintPrnOptClass(pp).iNum) = 0 And ll < 2) Or
                                (prin.WKintPrnOptTeach(qq).iJUN = prin.WKintPrnOptClass(pp).iNum And ll < 3) Or
                                ((prin.WKintPrnOptTeach(qq).iCNT / prin.WKintPrnOptTeach(0).iCNT) <= ((gintDay - ii) / gintDay) And ll < 2)
                                ' ll becomes 1 at once and 2 after one full lap back to mm. From
                                ' then on only the same-class test applies, until one more lap.
                                If mm = qq Then ll = ll + 1
                                qq = qq + 1
                                If qq > prin.WKintPrnOptTeach(0).iNum Then qq = 1
                            End While
                            ' The pairing is stored both ways: the class keeps the teacher number
                            ' and the teacher keeps the class number. The teacher's quota then
                            ' drops by one, which affects later share tests.
                            prin.WKintPrnOptClass(pp).iJUN = prin.WKintPrnOptTeach(qq).iNum
                            prin.WKintPrnOptTeach(qq).iJUN = prin.WKintPrnOptClass(pp).iNum
                            prin.WKintPrnOptTeach(qq).iCNT = prin.WKintPrnOptTeach(qq).iCNT - 1

                            gintJyugyo = gintJyugyo + 1

                            ' The array always keeps one spare initialized slot past gintJyugyo.
                            ' The new record is created fresh with a copy of gintKihon.iNM, one
                            ' slot, and "○" written into the first character of CRLT.jFlg.
                            ReDim Preserve JUGYO(gintJyugyo + 1)

                            JUGYO(gintJyugyo + 1).Initialize()
                            JUGYO(gintJyugyo) = New tblJYUGYO(True)
                            JUGYO(gintJyugyo).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                            JUGYO(gintJyugyo).strName = "試験監督"
                            JUGYO(gintJyugyo).strName1 = "試験監督"
                            JUGYO(gintJyugyo).strName2 = "試験監督"
                            JUGYO(gintJyugyo).JYU.numMAX = 1
                            Mid(JUGYO(gintJyugyo).CRLT.jFlg, 1, 1) = "○"
                            ' intR starts as the class number. It is replaced by the first room
                            ' whose trimmed name equals the class's trimmed name, so class "1-1"
                            ' matched by room 4 "1-1" gets intR 4.
                            JUGYO(gintJyugyo).CRLT.intC = prin.WKintPrnOptClass(pp).iNum
                            JUGYO(gintJyugyo).CRLT.intR = prin.WKintPrnOptClass(pp).iNum
                            For ss = 1 To gintRoom
                                If Trim(Room(ss).strName) = Trim(Class_Renamed(JUGYO(gintJyugyo).CRLT.intC).strName) Then
                                    JUGYO(gintJyugyo).CRLT.intR = ss
                                    Exit For
                                End If
                            Next
                            JUGYO(gintJyugyo).CRLT.intL = oo
                            JUGYO(gintJyugyo).CRLT.intT = prin.WKintPrnOptTeach(qq).iNum

                            ' The one slot has equal intJnum and intKnum and intHOPT 10.
                            ' subJyugyoPut2 treats a slot with equal intJnum and intKnum as the
                            ' start of a run, so this record is written with a run length of 1.
                            JUGYO(gintJyugyo).JYU.intJnum(1) = 1
                            JUGYO(gintJyugyo).JYU.intKnum(1) = 1
                            JUGYO(gintJyugyo).JYU.intHOPT(1) = 10

                        End If
                    Next jj
                End If
            Next kk
        Next ii
    End Sub
    '連動処理（試験監督）
    Sub subCreateJ2()
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ll As Integer
        Dim mm As Integer
        Dim nn As Integer
        Dim oo As Integer
        Dim pp As Integer
        Dim qq As Integer
        Dim rr As Integer
        Dim ss As Integer
        Dim tmpQ As Integer

        ' Same lookup-or-append of the "試験監督" lesson as in subCreateJ, with pp holding its index.
        ' Here the walk is class by class, and each class's periods are assigned in day and hour
        ' order.
        pp = 0
        For kk = 1 To gintLesson
            If Trim(Lesson(kk).strName) = "試験監督" Then
                pp = kk
                Exit For
            End If
        Next
        If pp = 0 Then
            gintLesson = gintLesson + 1
            pp = gintLesson
            On Error Resume Next

            ReDim Preserve Lesson(gintLesson + 1), InLesson(gintLesson + 1), InLesson2(gintLesson + 1)
            Lesson(gintLesson) = New tblLesson(True)
            Lesson(gintLesson).intNum = gintLesson
            Lesson(gintLesson).strName = "試験監督"
            Lesson(gintLesson).strName1 = "試験監督"
            Lesson(gintLesson).strName2 = "試験監督"
            Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
            Lesson(gintLesson).intLEN = 1
            Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            InLesson(gintLesson) = New tblIN(True)
            InLesson2(gintLesson) = New tblIN2(True)
            LCHGFlg3 = LCHGFlg3 + 1
        End If


        For kk = 1 To prin.WKintPrnOptClass(0).iNum
            prin.WKintPrnOptClass(kk).iJUN = 0 'Jyun
        Next kk

        For kk = 0 To prin.WKintPrnOptTeach(0).iNum
            prin.WKintPrnOptTeach(kk).iCNT = (prin.WKintPrnOptClass(0).iNum * gintDay * gintHour) / prin.WKintPrnOptTeach(0).iNum + 0 'Jyun
        Next kk

        ' mm is the current teacher and is carried across classes and periods. A teacher keeps
        ' receiving periods until the share test below or the fTChave2 search moves mm on.
        ll = 0
        mm = 1
        nn = 0
        rr = 0


        ' rr is incremented once per pass and wraps after the last class, so it equals kk on every
        ' pass.
        For kk = 1 To prin.WKintPrnOptClass(0).iNum
            rr = rr + 1
            If rr > prin.WKintPrnOptClass(0).iNum Then rr = 1

            '存在する授業数を数える
            iCNTMAX = 0
            iCNTMIN = 99
            For tmpQ = 1 To prin.WKintPrnOptTeach(0).iNum
                qq = fTChaveCNT(prin.WKintPrnOptTeach(tmpQ).iNum, prin.WKintPrnOptClass(rr).iNum)
                If qq >= 0 Then
                    If iCNTMAX < qq Then iCNTMAX = qq
                    If iCNTMIN > qq Then iCNTMIN = qq
                End If
            Next

            For ii = 1 To gintDay
                For jj = 1 To gintHour
                    If gintKihon.iNM(ii, jj) = 1 Or gintKihon.iNM(ii, jj) = 9 Then
                        If prin.WKintPrnOptClass(rr).FLG > 0 And Class_Renamed(prin.WKintPrnOptClass(rr).iNum).iOPT.iNM(ii, jj) = 1 Then
                            ' A teacher keeps the role until the remaining share falls below 0.6.
                            ' With a base of 45, the teacher moves on once iCNT reaches 26 (26/45
                            ' ≈ 0.58), since 27/45 = 0.6 is not below.
                            If prin.WKintPrnOptTeach(mm).iCNT / prin.WKintPrnOptTeach(0).iCNT < 0.6 Then
                                mm = mm + 1
                                If mm > prin.WKintPrnOptTeach(0).iNum Then mm = 1
                            End If
                            ' nn counts wraps of the teacher list and is passed to fTChave2 as
                            ' rCount, which loosens its tests on later passes. After the third
                            ' wrap nn is 3, the loop stops, and the teacher at position 1 is taken
                            ' whatever fTChave2 returned. The bounds are taken again on every
                            ' wrap.
                            nn = 0
                            While fTChave2(prin.WKintPrnOptTeach(mm).iNum, prin.WKintPrnOptClass(rr).iNum, nn) = 0 And nn <= 2
                                mm = mm + 1
                                If mm > prin.WKintPrnOptTeach(0).iNum Then
                                    mm = 1
                                    nn = nn + 1
                                    '存在する授業数を数える
                                    iCNTMAX = 0
                                    iCNTMIN = 99
                                    For tmpQ = 1 To prin.WKintPrnOptTeach(0).iNum
                                        qq = fTChaveCNT(prin.WKintPrnOptTeach(tmpQ).iNum, prin.WKintPrnOptClass(rr).iNum)
                                        If qq >= 0 Then
                                            If iCNTMAX < qq Then iCNTMAX = qq
                                            If iCNTMIN > qq Then iCNTMIN = qq
                                        End If
                                    Next
                                End If
                            End While


                            ' Unlike subCreateJ, each side's iJUN is set to its own iNum rather
                            ' than to the partner's. The chosen teacher's quota drops by one, and
                            ' the record is built as in subCreateJ.
                            prin.WKintPrnOptClass(rr).iJUN = prin.WKintPrnOptClass(rr).iNum
                            prin.WKintPrnOptTeach(mm).iJUN = prin.WKintPrnOptTeach(mm).iNum
                            prin.WKintPrnOptTeach(mm).iCNT = prin.WKintPrnOptTeach(mm).iCNT - 1

                            gintJyugyo = gintJyugyo + 1

                            ReDim Preserve JUGYO(gintJyugyo + 1)

                            JUGYO(gintJyugyo + 1).Initialize()
                            JUGYO(gintJyugyo) = New tblJYUGYO(True)
                            JUGYO(gintJyugyo).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                            JUGYO(gintJyugyo).strName = "試験監督"
                            JUGYO(gintJyugyo).strName1 = "試験監督"
                            JUGYO(gintJyugyo).strName2 = "試験監督"
                            JUGYO(gintJyugyo).JYU.numMAX = 1
                            Mid(JUGYO(gintJyugyo).CRLT.jFlg, 1, 1) = "○"
                            JUGYO(gintJyugyo).CRLT.intC = prin.WKintPrnOptClass(rr).iNum
                            JUGYO(gintJyugyo).CRLT.intR = prin.WKintPrnOptClass(rr).iNum

                            For ss = 1 To gintRoom
                                If Trim(Room(ss).strName) = Trim(Class_Renamed(JUGYO(gintJyugyo).CRLT.intC).strName) Then
                                    JUGYO(gintJyugyo).CRLT.intR = ss
                                    Exit For
                                End If
                            Next
                            JUGYO(gintJyugyo).CRLT.intL = pp
                            JUGYO(gintJyugyo).CRLT.intT = prin.WKintPrnOptTeach(mm).iNum

                            JUGYO(gintJyugyo).JYU.intJnum(1) = 1
                            JUGYO(gintJyugyo).JYU.intKnum(1) = 1
                            JUGYO(gintJyugyo).JYU.intHOPT(1) = 10

                        End If
                    End If
                Next jj
            Next ii
        Next kk
    End Sub
    '連動（自習時数不足）用 「ALLJYUGYO」にクラスー先生登録があればTに-1、なければ範囲内かをチェック
    Public Function fTChaveCNT(ByVal TT As Integer, ByVal CC As Integer) As Integer
        Dim HoFLG As Integer
        Dim ii As Integer
        Dim cl As Integer
        Dim cr As Integer
        Dim cLNum As Integer
        Dim xx As Integer
        Dim yy As Integer
        Dim HFLG As Integer

        HoFLG = 0

        ' HFLG counts the JUGYO records that use teacher TT. It then adds one for each Sentaku
        ' group listing TT at least once, since Exit For stops after the first hit in a group.
        ' That total is returned as is when a link or a shared year exists, and otherwise as its
        ' negative.
        If gintJyugyo > 0 Then
            For xx = 1 To gintJyugyo
                If JUGYO(xx).CRLT.intT = TT Then
                    HFLG = HFLG + 1
                    If JUGYO(xx).CRLT.intC = CC Then
                        cLNum = cLNum + 1
                    End If
                End If
            Next xx
        End If
        If gintSJyugyo > 0 Then
            For yy = 1 To gintSJyugyo
                For xx = 1 To Sentaku(yy).intCRLTMAX
                    If Sentaku(yy).CRLT(xx).intT = TT Then
                        HFLG = HFLG + 1
                        Exit For
                    End If
                Next xx
            Next yy
        End If
        '上で数えた授業数の代入
        fTChaveCNT = HFLG
        ' A direct HnJUGYO pairing of class CC with teacher TT keeps the count positive. A teacher
        ' with 3 records and 1 group then returns 4.
        For ii = 1 To HnJUGYO(0).intNum
            If HnJUGYO(ii).CRLT.intC = CC And HnJUGYO(ii).CRLT.intT = TT Then
                Exit Function
            End If
        Next

        For ii = 1 To HnSENTAKU(0).intNum
            ' Setting cr to 99 before Exit For marks that TT was found in the group. A loop that
            ' runs to the end leaves cr at intCRLTMAX+1 instead, so the marker holds only while a
            ' group has fewer than 98 entries. The class is then searched only in groups that
            ' contain the teacher.
            For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                If HnSENTAKU(ii).CRLT(cr).intT = TT Then
                    cr = 99
                    Exit For
                End If
            Next
            If cr >= 99 Then
                For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                    If HnSENTAKU(ii).CRLT(cr).intC = CC Then
                        Exit Function
                    End If
                Next
            End If
        Next

        If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
            Exit Function
        End If
        ' With no link and no shared strZoku1, the count becomes negative, for example -4. A count
        ' of 0 is unchanged, and subCreateJ2 still takes it into its bounds.
        fTChaveCNT = -fTChaveCNT

    End Function

    Public Function fTChave(ByVal TT As Integer, ByVal CC As Integer) As Integer
        Dim HoFLG As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim cl As Integer
        Dim cr As Integer
        Dim cLNum As Integer
        Dim xx As Integer
        Dim yy As Integer
        Dim HFLG As Integer
        Dim zz As Integer

        HoFLG = 0
        ' When either HnJUGYO or HnSENTAKU has no entries, only the year texts decide. The result
        ' is 2 when teacher and class share strZoku1, 9 when either is blank, and 0 otherwise.
        ' subCreateJ rejects a teacher only on 0.
        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
                fTChave = 2
            ElseIf Trim(Teach(TT).strZoku1) = "" Or Trim(Class_Renamed(CC).strZoku1) = "" Then
                fTChave = 9
            End If
        Else
            If gintJyugyo > 0 Then
                For xx = 1 To gintJyugyo
                    If JUGYO(xx).CRLT.intT = TT Then
                        HFLG = HFLG + 1
                        If JUGYO(xx).CRLT.intC = CC Then
                            cLNum = cLNum + 1
                        End If
                    End If
                Next xx
            End If

            ' A teacher who already has gintDay-1 or more records with this class is refused. With
            ' 5 days, a fifth supervision of the same class by the same teacher is blocked.
            If (gintDay - 1) <= cLNum Then
                fTChave = 0
                Exit Function
            End If

            'Cの時数内であればT表示
            If gintSJyugyo > 0 Then
                For xx = 1 To HnSENTAKU(0).intNum
                    For yy = 1 To HnSENTAKU(xx).intCRLTMAX
                        If HnSENTAKU(xx).CRLT(yy).intT = TT Then
                            HFLG = HFLG + 1
                            Exit For
                        End If
                    Next
                Next xx
            End If

            ' Returns 1 when an HnJUGYO entry pairs the two, or when an HnSENTAKU group lists the
            ' teacher and the class, even in different entries. Every other case falls through and
            ' returns 0.
            For ii = 1 To HnJUGYO(0).intNum
                If HnJUGYO(ii).CRLT.intC = CC And HnJUGYO(ii).CRLT.intT = TT Then
                    fTChave = 1
                    Exit Function
                End If
            Next
            For ii = 1 To HnSENTAKU(0).intNum
                For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                    If HnSENTAKU(ii).CRLT(cr).intT = TT Then
                        cr = 99
                        Exit For
                    End If
                Next
                If cr >= 99 Then
                    For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                        If HnSENTAKU(ii).CRLT(cr).intC = CC Then
                            fTChave = 1
                            Exit Function
                        End If
                    Next
                End If
            Next
            If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
            End If
        End If

    End Function
    '連動処理（試験監督）
    '年度・組に依らない選択クラス
    Public Function fTChave2(ByVal TT As Integer, ByVal CC As Integer, ByVal rCount As Integer) As Integer
        Dim HoFLG As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim cl As Integer
        Dim cr As Integer
        Dim cLNum As Integer
        Dim xx As Integer
        Dim yy As Integer
        Dim HFLG As Integer
        Dim zz As Integer

        HoFLG = 0

        ' Same per-class cap as fTChave: gintDay-1 existing records of TT with CC make the result
        ' 0. HFLG then adds one for each Sentaku group naming TT.
        If gintJyugyo > 0 Then
            For xx = 1 To gintJyugyo
                If JUGYO(xx).CRLT.intT = TT Then
                    HFLG = HFLG + 1
                    If JUGYO(xx).CRLT.intC = CC Then
                        cLNum = cLNum + 1
                    End If
                End If
            Next xx
        End If

        If (gintDay - 1) <= cLNum Then
            fTChave2 = 0
            Exit Function
        End If

        '存在する授業数を数える
        If gintSJyugyo > 0 Then
            For xx = 1 To gintSJyugyo
                For yy = 1 To Sentaku(xx).intCRLTMAX
                    If Sentaku(xx).CRLT(yy).intT = TT Then
                        HFLG = HFLG + 1
                        Exit For
                    End If
                Next yy
            Next xx
        End If

        ' Below iCNTMAX the teacher passes. At or above it, the teacher is refused while HFLG
        ' exceeds iCNTMIN and rCount is 0 or 1. With min 2 and max 6, a count of 4 passes, and a
        ' count of 6 is refused until the third pass. When min equals max, a count equal to both
        ' passes.
        If HFLG < iCNTMAX Then
        ElseIf iCNTMIN < HFLG And rCount <= 1 Then
            fTChave2 = 0
            Exit Function
        Else
            HFLG = HFLG + 0
        End If

        For ii = 1 To HnJUGYO(0).intNum
            If HnJUGYO(ii).CRLT.intC = CC And HnJUGYO(ii).CRLT.intT = TT Then
                fTChave2 = 1
                Exit Function
            End If
        Next

        For ii = 1 To HnSENTAKU(0).intNum
            For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                If HnSENTAKU(ii).CRLT(cr).intT = TT Then
                    cr = 99
                    Exit For
                End If
            Next
            If cr >= 99 Then
                For cr = 1 To HnSENTAKU(ii).intCRLTMAX
                    If HnSENTAKU(ii).CRLT(cr).intC = CC Then
                        fTChave2 = 1
                        Exit Function
                    End If
                Next
            End If
        Next

        '*******************3/17 同じクラス名の同期除外
        If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) And rCount > 0 Then
            fTChave2 = 2
        Else
            fTChave2 = 0
        End If

    End Function

    '連動（一般選択科目など）用 Tが存在すればreturn、クラス登録があればLをセット
    Public Sub sNLThave(ByVal NN As Integer, ByRef LL As Integer)

        Dim ii As Integer
        Dim jj As Integer
        Dim cc As Integer
        Dim dd As Integer
        Dim yy As Integer 'JUGYOのT
        Dim zz As Integer 'JUGYOのC
        Dim xx As Integer 'JUGYOのR
        Dim uu As Integer


        ' Rebuilds tNen(NN).iTT as a list with its count in slot 0. A teacher is added when
        ' fTCLhave finds a link with lesson LL for any class listed in tNen(NN).iCC. Exit For
        ' keeps each teacher in the list only once, in ascending teacher order.
        tNen(NN).iTT(0) = 0
        For cc = 1 To gintTeach
            For jj = 1 To tNen(NN).iCC(0)
                dd = tNen(NN).iCC(jj)
                If fTCLhave(cc, dd, LL) Then
                    tNen(NN).iTT(0) = tNen(NN).iTT(0) + 1
                    tNen(NN).iTT(tNen(NN).iTT(0)) = cc
                    Exit For
                End If
            Next
        Next

    End Sub

    '連動（一般選択科目など）用　クラスー先生登録があればTをセット
    Public Function fTCLhave(ByVal TT As Integer, ByVal CC As Integer,
               ByVal LL As Integer) As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim yy As Integer 'JUGYOのT
        Dim zz As Integer 'JUGYOのC
        Dim xx As Integer 'JUGYOのR
        Dim uu As Integer


        ' Returns 0 at once when either HnJUGYO or HnSENTAKU is empty. Otherwise it returns 1 when
        ' an HnJUGYO entry matches class, teacher and lesson together, or when one HnSENTAKU group
        ' contains all three.
        fTCLhave = 0

        'ALLJUGYO
        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            Exit Function
        End If

        'ALLJUGYO
        For ii = 1 To HnJUGYO(0).intNum
            If HnJUGYO(ii).CRLT.intC = CC And HnJUGYO(ii).CRLT.intT = TT And HnJUGYO(ii).CRLT.intL = LL Then
                fTCLhave = 1
                Exit Function
            End If
        Next

        'SJUGYO
        For yy = 1 To HnSENTAKU(0).intNum
            For ii = 1 To HnSENTAKU(yy).intCRLTMAX
                If HnSENTAKU(yy).CRLT(ii).intT = TT Then
                    ii = 99
                    Exit For
                End If
            Next
            '一般選択は複数長に別れて設定されているので、先のテストを乗り越え
            If ii >= 99 Then
                ' Within a group the teacher, the class and the lesson may sit in different
                ' entries. Entries (T3, C1, L5) and (T4, C2, L6) give 1 for teacher 3, class 2 and
                ' lesson 6. Each inner loop reuses ii with the 99 marker to pass the previous test
                ' on.
                For ii = 1 To HnSENTAKU(yy).intCRLTMAX
                    If HnSENTAKU(yy).CRLT(ii).intC = CC Then
                        ii = 99
                        Exit For
                    End If
                Next
                '選択クラス内にクラス存在
                If ii >= 99 Then
                    For ii = 1 To HnSENTAKU(yy).intCRLTMAX
                        If HnSENTAKU(yy).CRLT(ii).intL = LL Then
                            fTCLhave = 1
                            Exit Function
                        End If
                    Next ii
                End If
            End If
        Next yy

    End Function

    '連動（一般選択科目など）用　クラスー先生登録があればReturn
    Public Function fCLhave(ByVal CC As Integer, ByVal LL As Integer) As Integer
        Dim ii As Integer
        Dim yy As Integer

        ' Same search as fTCLhave without the teacher: an HnJUGYO entry with this class and
        ' lesson, or an HnSENTAKU group holding both in any entries. It also returns 0 when either
        ' list is empty.
        fCLhave = 0

        'ALLJUGYO
        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            Exit Function
        End If

        'ALLJUGYO
        For ii = 1 To HnJUGYO(0).intNum
            If HnJUGYO(ii).CRLT.intC = CC And HnJUGYO(ii).CRLT.intL = LL Then
                fCLhave = 1
                Exit Function
            End If
        Next

        'SJUGYO
        For yy = 1 To HnSENTAKU(0).intNum
            For ii = 1 To HnSENTAKU(yy).intCRLTMAX
                If HnSENTAKU(yy).CRLT(ii).intC = CC Then
                    ii = 99
                    Exit For
                End If
            Next
            '一般選択は複数長に別れて設定されているので、先のテストを乗り越え
            If ii >= 99 Then
                For ii = 1 To HnSENTAKU(yy).intCRLTMAX
                    If HnSENTAKU(yy).CRLT(ii).intL = LL Then
                        fCLhave = 1
                        Exit Function
                    End If
                Next ii
            End If
        Next yy

    End Function

    '連動（担任クラスの読み込み用）　科目と年度が指定された色Cをクラスの子に持つか？
    Public Function fChave(ByVal CC As Integer) As Integer
        Dim ii As Integer
        Dim jj As Integer

        fChave = 0
        ' Scans the class lists of tNen(1) to tNen(16), each with its count in iCC(0), and returns
        ' 1 on the first list containing CC.
        For ii = 1 To 16
            For jj = 1 To tNen(ii).iCC(0)
                If CC = tNen(ii).iCC(jj) Then
                    fChave = 1
                    Exit Function
                End If
            Next
        Next

    End Function

    Sub subJyugyoGet(ByVal sFilename As String)
        Dim pwd As String
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ww As Integer

        Dim msg(3) As String

        ' The current directory is saved and restored on both the normal path and the error path.
        ' tKantan, strKSEN and their counters restart empty on every load, so earlier rows are
        ' discarded.
        pwd = CurDir()
        jj = 0
        TaninFLG = 0
        DummyFLG = 0

        intKantanMAX = 0
        ReDim tKantan(intKantanMAX + 1)

        intKsenMAX = 0
        ReDim strKSEN(intKsenMAX + 1)

        Dim Sstr As String
        Dim Sxxx As Object
        Dim Syyy As Object
        Dim Stt As Integer
        Dim Siii As Integer
        Dim Sjjj As Integer
        Dim Skkk As Integer
        Dim Slll As Integer
        Dim Smmm As Integer
        Dim Snnn As Integer
        Dim Soo As Integer
        Dim Sri As Integer
        Dim Suu As Integer
        Dim ctflg As Integer
        Dim sEntr As String()
        Dim S1 As String
        Dim S2 As String
        Dim Werr As Integer
        ' A failed open shows the file name and a failure while reading shows a format message.
        ' Both handlers resume at EndofError2, which closes the file and restores the directory.
        On Error GoTo EndofError1
        S1 = sFilename
        Siii = FreeFile()
        FileOpen(Siii, S1, OpenMode.Input)
        On Error GoTo EndofError02
        Do While Not EOF(Siii)
            Sstr = LineInput(Siii)
            ' Tabs, ASCII double quotes and the characters U+201D and U+201C are removed by
            ' splitting on them and joining with a space, then trimming. An inner tab therefore
            ' becomes a space. The ideographic comma "、" is turned into ",", so both comma forms
            ' separate list entries.
            Sxxx = Split(Sstr, vbTab)
            Sstr = Trim(Join(Sxxx))
            Sxxx = Split(Sstr, """")
            Sstr = Trim(Join(Sxxx))
            Sxxx = Split(Sstr, ChrW(&H201D))
            Sstr = Trim(Join(Sxxx))
            Sxxx = Split(Sstr, ChrW(&H201C))
            Sstr = Trim(Join(Sxxx))
            Sxxx = Split(Sstr, "、")
            Sstr = Trim(Join(Sxxx, ",")) '全角を半角に
            Sxxx = Nothing
            ' At most 7 colon fields are taken: year, lesson list, teacher list, unit, choice
            ' group, class list and ID. This is the order subJyugyoPut writes, and any colon past
            ' the sixth stays inside the ID.
            Sxxx = Split(Sstr, ":", 7, CompareMethod.Text)
            Soo = UBound(Sxxx)
            ' One line yields Suu rows: the longer of the comma lists in the lesson and teacher
            ' fields, with a minimum of 1. "X:L1,L2:T1,T2,T3" gives three rows.
            Suu = 1
            If Soo > 0 AndAlso Sxxx(1) <> "" Then
                Syyy = Split(Sxxx(1), ",", -1, CompareMethod.Text)
                Stt = UBound(Syyy)
                If Stt + 1 > Suu Then Suu = Stt + 1
            End If
            If Soo > 1 AndAlso Sxxx(2) <> "" Then
                Syyy = Split(Sxxx(2), ",", -1, CompareMethod.Text)
                Stt = UBound(Syyy)
                If Stt + 1 > Suu Then Suu = Stt + 1
            End If
            ' Split always returns at least one element, so even a blank line yields one row, with
            ' iGakunen 16 and Iflg set.
            If Soo >= 0 Then
                intKantanMAX = intKantanMAX + Suu
                ReDim Preserve tKantan(intKantanMAX + 1)
                For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                    tKantan(ctflg).iGakunen = 0 '0
                    tKantan(ctflg).iKamoku = 0 '1
                    tKantan(ctflg).iSen = 0 '3,4
                    tKantan(ctflg).iSensei = 0 '2
                    tKantan(ctflg).iTanni = 0 '5
                    tKantan(ctflg).sTanni = "０"
                    tKantan(ctflg).sWake = "" '6
                    tKantan(ctflg).JyugyoID = "" 'ID
                    ' A blank year field means gstrNEN(16). Otherwise the field is widened and
                    ' compared with gstrNEN(1..19). No match leaves 0, which marks the row
                    ' incomplete.
                    If Trim(Sxxx(0)) = "" Then
                        tKantan(ctflg).iGakunen = 16
                    Else
                        For Slll = 1 To 19
                            If gstrNEN(Slll) = StrConv(Trim(Sxxx(0)), vbWide) Then
                                tKantan(ctflg).iGakunen = Slll
                                Exit For
                            End If
                        Next Slll
                    End If
                Next ctflg
                ' Counts the classes of the line's year. The default class list "1,2,…,Snnn" is
                ' built from this count when no list is given.
                Snnn = 0
                For Slll = 1 To gintClass
                    If Class_Renamed(Slll).strZoku1 = gstrNEN(tKantan(intKantanMAX).iGakunen) Then
                        Snnn = Snnn + 1
                    End If
                Next Slll


                '科目　コピー部
                If Soo > 0 Then
                    If Trim(Sxxx(1)) <> "" Then
                        Syyy = Split(Sxxx(1), ",", -1, CompareMethod.Text)
                        Stt = UBound(Syyy)

                        For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                            '外側はコピー部
                            If (ctflg - intKantanMAX) + Suu <= Stt + 1 Then
                                For Slll = 1 To gintLesson
                                    If Trim(Lesson(Slll).strName) = Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) Then
                                        tKantan(ctflg).iKamoku = Slll
                                        Exit For
                                    End If
                                Next
                                ' A name is tried against strName first and strName1 second. An
                                ' unmatched non-blank name becomes a new Lesson with default
                                ' settings and a copy of gintKihon.iNM, while a blank entry leaves
                                ' 0.
                                If tKantan(ctflg).iKamoku = 0 And Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) <> "" Then
                                    For Slll = 1 To gintLesson
                                        If Trim(Lesson(Slll).strName1) = Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) Then
                                            tKantan(ctflg).iKamoku = Slll
                                            Exit For
                                        End If
                                    Next
                                    If tKantan(ctflg).iKamoku = 0 And Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) <> "" Then
                                        gintLesson = gintLesson + 1
                                        tKantan(ctflg).iKamoku = gintLesson
                                        jj = jj + 1
                                        msg(1) = "科目を追加"
                                        ReDim Preserve Lesson(gintLesson + 1), InLesson(gintLesson + 1), InLesson2(gintLesson + 1)
                                        Lesson(gintLesson) = New tblLesson(True)
                                        Lesson(gintLesson).intNum = gintLesson
                                        Lesson(gintLesson).strName = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Lesson(gintLesson).strName1 = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Lesson(gintLesson).strName2 = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
                                        Lesson(gintLesson).intLEN = 1
                                        Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                                        InLesson(gintLesson) = New tblIN(True)
                                        InLesson2(gintLesson) = New tblIN2(True)
                                    End If
                                End If
                            Else
                                '2行目以降はorg属性をコピー
                                tKantan(ctflg).iKamoku = tKantan(ctflg - 1).iKamoku
                            End If
                        Next

                    End If
                End If

                '先生　コピー部
                If Soo > 1 Then
                    If Trim(Sxxx(2)) <> "" Then
                        Syyy = Split(Sxxx(2), ",", -1, CompareMethod.Text)
                        Stt = UBound(Syyy)

                        For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                            '外側はコピー部
                            If (ctflg - intKantanMAX) + Suu <= Stt + 1 Then
                                ' "担任" and "ダミー" entries are counted before the lookup and are
                                ' then resolved like any other teacher name. An unknown name is
                                ' appended to Teach, built from gintKihon.
                                If Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) = "担任" Then
                                    TaninFLG = TaninFLG + 1
                                ElseIf Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) = "ダミー" Then
                                    DummyFLG = DummyFLG + 1
                                End If
                                For Slll = 1 To gintTeach
                                    If Trim(Teach(Slll).strName) = Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) Then
                                        tKantan(ctflg).iSensei = Slll
                                        Exit For
                                    End If
                                Next
                                If tKantan(ctflg).iSensei = 0 And Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) <> "" Then
                                    For Slll = 1 To gintTeach
                                        If Trim(Teach(Slll).strName1) = Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) Then
                                            tKantan(ctflg).iSensei = Slll
                                            Exit For
                                        End If
                                    Next
                                    If tKantan(ctflg).iSensei = 0 And Trim(Syyy(ctflg - intKantanMAX + Suu - 1)) <> "" Then
                                        gintTeach = gintTeach + 1
                                        tKantan(ctflg).iSensei = gintTeach
                                        jj = jj + 1
                                        msg(2) = "先生を追加"


                                        ReDim Preserve Teach(gintTeach + 1), InTeach(gintTeach + 1), InTeach2(gintTeach + 1)
                                        Teach(gintTeach) = New tblTeach(gintKihon)
                                        Teach(gintTeach).intNum = gintTeach
                                        Teach(gintTeach).strName = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Teach(gintTeach).strName1 = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Teach(gintTeach).strName2 = Trim(Syyy(ctflg - intKantanMAX + Suu - 1))
                                        Teach(gintTeach).strsCHOOL = gstrGakkoFLG
                                        Teach(gintTeach).intLEN = 1
                                        InTeach(gintTeach) = New tblIN(True)
                                        InTeach2(gintTeach) = New tblIN2(True)
                                    End If
                                End If
                            Else
                                '2行目以降はorg属性をコピー
                                tKantan(ctflg).iSensei = tKantan(ctflg - 1).iSensei
                            End If
                        Next

                    End If

                End If

                ' The unit count is Val of the text. "②" and "③" give 0 under Val, so they are
                ' mapped to 2 and 3 by hand. sTanni keeps the raw text, so "②" is written back
                ' unchanged.
                If Soo > 2 Then
                    If Trim(Sxxx(3)) <> "" Then
                        For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                            tKantan(ctflg).iTanni = Val(Trim(Sxxx(3)))
                            If Trim(Sxxx(3)) = "②" Then
                                tKantan(ctflg).iTanni = 2
                            ElseIf Trim(Sxxx(3)) = "③" Then
                                tKantan(ctflg).iTanni = 3
                            End If
                            tKantan(ctflg).sTanni = Trim(Sxxx(3))
                        Next
                    End If
                End If


                ' Sstr is reused to carry a class list from an earlier row with the same year and
                ' choice group. An existing group text also copies that row's unit values, while a
                ' new text is appended to strKSEN.
                Sstr = ""
                If Soo > 3 Then
                    If Trim(Sxxx(4)) <> "" Then
                        For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                            For Slll = 1 To intKsenMAX
                                If Trim(strKSEN(Slll)) = Trim(Sxxx(4)) Then
                                    tKantan(ctflg).iSen = Slll
                                    Exit For
                                End If
                            Next
                            If tKantan(ctflg).iSen = 0 And Trim(Sxxx(4)) <> "" Then
                                intKsenMAX = intKsenMAX + 1
                                ReDim Preserve strKSEN(intKsenMAX + 1)
                                strKSEN(intKsenMAX) = Trim(Sxxx(4))
                                tKantan(ctflg).iSen = intKsenMAX
                            ElseIf ctflg > 1 Then
                                For Slll = 1 To ctflg - 1
                                    If tKantan(Slll).iGakunen = tKantan(ctflg).iGakunen And tKantan(Slll).iSen = tKantan(ctflg).iSen Then
                                        Sstr = tKantan(Slll).sWake
                                        tKantan(ctflg).iTanni = tKantan(Slll).iTanni
                                        tKantan(ctflg).sTanni = tKantan(Slll).sTanni
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If

                ' A grouped row takes the inherited list when there is one. Otherwise it uses the
                ' class-list field, or "1,2,3,4" when the field is missing and Snnn is 4. With
                ' Snnn 0 the list stays empty and the row is marked incomplete.
                For ctflg = intKantanMAX - Suu + 1 To intKantanMAX
                    If tKantan(ctflg).iSen <> 0 And Sstr <> "" Then
                        tKantan(ctflg).sWake = Sstr
                    Else
                        If Soo > 4 Then
                            If Trim(Sxxx(5)) <> "" Then
                                tKantan(ctflg).sWake = Trim(Sxxx(5))
                            End If
                        Else
                            If tKantan(ctflg).iSen <> 0 And Sstr <> "" Then
                                tKantan(ctflg).sWake = Sstr
                            End If
                        End If

                        If tKantan(ctflg).sWake = "" Then
                            S2 = ""
                            For Slll = 1 To Snnn
                                If S2 = "" Then
                                    S2 = Trim(Str(Slll))
                                Else
                                    S2 = S2 & "," & Trim(Str(Slll))
                                End If
                            Next
                            tKantan(ctflg).sWake = S2
                        End If
                    End If


                    ' The ID comes from the seventh field, falling back to the row's lesson name
                    ' when that field is missing or blank.
                    If Soo > 5 Then
                        If Trim(Sxxx(6)) <> "" Then
                            tKantan(ctflg).JyugyoID = Trim(Sxxx(6))
                        Else
                            tKantan(ctflg).JyugyoID = Trim(Lesson(tKantan(ctflg).iKamoku).strName)
                        End If
                    Else
                        tKantan(ctflg).JyugyoID = Trim(Lesson(tKantan(ctflg).iKamoku).strName)
                    End If

                    ' Iflg 1 marks a row missing a year, lesson, teacher, non-zero unit or class
                    ' list. The row is still kept and written out later.
                    If tKantan(ctflg).iGakunen = 0 Or tKantan(ctflg).iKamoku = 0 Or tKantan(ctflg).iSensei = 0 Or tKantan(ctflg).iTanni = 0 Or
                       tKantan(ctflg).sWake = "" Then
                        tKantan(ctflg).Iflg = 1
                    End If

                    ' The list is normalised in place through the ByRef argument. Since TWake is
                    ' rebuilt on each call, after the load it reflects only the last row
                    ' processed.
                    ww = fKantanClass(tKantan(ctflg).sWake, tKantan(ctflg).iGakunen, tKantan(ctflg).iSen)
                Next
            End If

        Loop
        FileClose(Siii)
        ChDir(pwd)
        On Error GoTo 0
        Exit Sub


' Err.Clear and Resume return to the common exit, so the caller sees no error and keeps whatever
' rows were read before the failure.
EndofError02:
        Err.Clear()
        MsgBox("授業設定データファイルが読み込めません。ファイルの内容が壊れているか、違う形式のファイルが指定されています", MsgBoxStyle.Critical, "ファイル読み込みエラー")
        Resume EndofError2
EndofError1:
        Err.Clear()
        MsgBox(S1 & "ファイルが開けません。", MsgBoxStyle.Critical, "ファイルオープンエラー")
        Resume EndofError2
EndofError2:

        FileClose(Siii)
        ChDir(pwd)
        On Error GoTo 0
        Exit Sub
    End Sub

    Public Function subJyugyoPut(ByVal sFilename As String) As Integer
        Static bExecuting As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim nn As Integer
        Dim pp As Integer
        Dim qq As Integer
        Dim rr As Integer
        Dim ss As Integer
        Dim tt As Integer
        Dim uu As Integer

        Dim msg(3) As String

        ' The Static flag rejects a nested call while a save is still running, for example from a
        ' retry prompt; such a call returns 0 and writes nothing. The flag is cleared on both the
        ' normal and the error exit.
        If bExecuting Then Exit Function
        bExecuting = True
        subJyugyoPut = 0

        Dim pwd As String
        pwd = CurDir()

        On Error GoTo EndofError1

        Dim Sstr As String
        Dim Cdr As Integer
        Dim Siii As Integer
        Dim Sri As Integer
        Dim Werr As Integer
        Dim S1 As String
        Dim S2 As String
        S1 = sFilename
        Siii = FreeFile()
        FileOpen(Siii, S1, OpenMode.Output)
        For Sri = 1 To intKantanMAX
            Sstr = ""
            ' Each row is written as seven colon-separated fields in the order subJyugyoGet splits
            ' them, so a saved file reads back into the same columns. A zero index writes the
            ' names of slot 0.
            Sstr = Sstr & gstrNEN(tKantan(Sri).iGakunen)
            Sstr = Sstr & ":" & Trim(Lesson(tKantan(Sri).iKamoku).strName)
            Sstr = Sstr & ":" & Trim(Teach(tKantan(Sri).iSensei).strName)
            Sstr = Sstr & ":" & Trim(tKantan(Sri).sTanni)
            Sstr = Sstr & ":" & strKSEN(tKantan(Sri).iSen)
            Sstr = Sstr & ":" & tKantan(Sri).sWake
            Sstr = Sstr & ":" & tKantan(Sri).JyugyoID
            PrintLine(Siii, Sstr)
        Next
        FileClose(Siii)
        ChDir(pwd)
        On Error GoTo 0
        bExecuting = False
        Exit Function


' The result is the error number, or 0 on success. Each listed code shows its own message and
' points gstrDESTPATH back at gstrDataFileName. For codes 70, 68 and 71, Retry resets the result
' and Resume runs the failing statement again, while Cancel closes the file.
EndofError1:
        subJyugyoPut = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                "エラー")
                FileClose(Siii)
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                    "エラー")
                FileClose(Siii)
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                    "エラー")
                FileClose(Siii)
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                FileClose(Siii)
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                ' Retry clears the error and resumes at the statement that failed. Cancel falls
                ' through to close the file and return the error number.
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPut = 0
                    Err.Clear()
                    Resume
                End If
                FileClose(Siii)
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPut = 0
                    Err.Clear()
                    Resume
                End If
                FileClose(Siii)
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                    "エラー")
                FileClose(Siii)
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                    "エラー")
                gstrDESTPATH = gstrDataFileName
                FileClose(Siii)
                Err.Clear()
        End Select

        bExecuting = False
        Exit Function
    End Function

    Public Function subJyugyoPut2(ByVal sFilename As String) As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ll As Integer
        Dim mm As Integer
        Dim nn As Integer
        Dim oo As Integer
        Dim pp As Integer
        Dim qq As Integer
        Dim rr As Integer
        Dim ss As Integer
        Dim tt As Integer
        Dim uu As Integer
        Dim cc As Integer

        Dim pwd As String
        Dim r_path As String

        Dim wkstr As String
        Dim Cdr As Integer
        Dim Siii As Integer
        Dim Sri As Integer
        Dim Werr As Integer
        Dim S1 As String
        Dim S2 As String

        pwd = CurDir()
        ' An empty path from fstrGetPathName ends the function with 0 and no file written.
        ' Otherwise each selected class's JUGYO and Sentaku records are written in the format
        ' subJyugyoGet reads.
        r_path = fstrGetPathName(-4, sFilename)
        If r_path = "" Then
            Exit Function
        End If

        Dim sEntr As String()


        On Error GoTo 0
        On Error GoTo EndofError1


        S1 = r_path
        Siii = FreeFile()
        FileOpen(Siii, S1, OpenMode.Output)

        Dim sr As String
        Dim sr2 As String
        Dim srcnt As Integer '所属クラス数
        Dim yachkjikan As Integer
        Dim yarray() As String
        Dim yachkck As Integer
        Dim yachkc As Integer
        Dim yachk As Integer
        Dim yachkmax As Integer
        Dim yachkck2 As Integer
        Dim yachkck3 As Integer
        Dim yachkarray() As String
        Dim yachkW As String

        If WKintPrnOptClass(0).iNum > 0 Then
            For ii = 1 To WKintPrnOptClass(0).iNum
                rr = WKintPrnOptClass(ii).iNum
                sr2 = Class_Renamed(rr).strZoku1
                ' yachkck becomes the 1-based position of class rr among the classes sharing its
                ' strZoku1, which is the numbering fKantanClass accepts. If classes 2, 4 and 7
                ' share a year, class 4 is written as 2.
                yachkck = 0
                For jj = 1 To gintClass
                    If Class_Renamed(jj).strZoku1 = Class_Renamed(rr).strZoku1 Then
                        yachkck = yachkck + 1
                        If jj = rr Then
                            Exit For
                        End If
                    End If
                Next

                For cc = 1 To gintJyugyo
                    If JUGYO(cc).CRLT.intC = rr Then
                        yachkc = JUGYO(cc).JYU.numMAX
                        yachk = 0
                        yachkmax = 0
                        ' The run length restarts at 1 on a slot whose intJnum equals intKnum and
                        ' grows by one otherwise. The unit text is numMAX plus "②" for a longest
                        ' run of 2 or "③" for 3 or more. Slots (1,1),(2,1),(3,1) give "3③", which
                        ' Val reads back as 3.
                        For oo = 1 To yachkc
                            If JUGYO(cc).JYU.intJnum(oo) = JUGYO(cc).JYU.intKnum(oo) Then
                                yachk = 1
                            Else
                                yachk = yachk + 1
                            End If
                            If yachk > yachkmax Then
                                yachkmax = yachk
                            End If
                        Next
                        sr = Trim(yachkc)

                        If yachkmax = 2 Then
                            sr = sr & "②"
                        ElseIf yachkmax > 2 Then
                            sr = sr & "③"
                        End If

                        S2 = ""
                        S2 = S2 & Trim(Class_Renamed(rr).strZoku1)
                        S2 = S2 & ":" & Trim(Lesson(JUGYO(cc).CRLT.intL).strName)
                        S2 = S2 & ":" & Trim(Teach(JUGYO(cc).CRLT.intT).strName)
                        S2 = S2 & ":" & Trim(sr)
                        S2 = S2 & ":"
                        S2 = S2 & ":" & Trim(yachkck)
                        S2 = S2 & ":" & Trim(JUGYO(cc).strName)

                        PrintLine(Siii, S2)
                    End If
                Next
                yachkck = 0
                yachkck2 = 0
                ' Sentaku names that repeat an earlier name get a numeric suffix counting the
                ' earlier matches, so "A, A, B" is written as "A, A1, B". The names go into the
                ' choice-group field, giving duplicate groups distinct keys.
                ReDim yachkarray(gintSJyugyo + 2)
                For kk = 1 To gintSJyugyo
                    yachkarray(kk) = Sentaku(kk).strName
                Next
                For kk = 1 To gintSJyugyo
                    If kk > 1 Then
                        yachkck2 = 0
                        For cc = 1 To kk - 1
                            If yachkarray(kk) = yachkarray(cc) Then
                                yachkck2 = yachkck2 + 1
                            End If
                        Next
                        If yachkck2 > 0 Then
                            yachkarray(kk) = Trim(yachkarray(kk)) & Trim(yachkck2)
                        End If
                    End If
                    For cc = 1 To Sentaku(kk).intCRLTMAX
                        If Sentaku(kk).CRLT(cc).intC = rr Then
                            yachkc = Sentaku(kk).JYU.numMAX
                            yachk = 0
                            yachkmax = 0
                            For oo = 1 To yachkc
                                If Sentaku(kk).JYU.intJnum(oo) = Sentaku(kk).JYU.intKnum(oo) Then
                                    yachk = 1
                                Else
                                    yachk = yachk + 1
                                End If
                                If yachk > yachkmax Then
                                    yachkmax = yachk
                                End If
                            Next
                            sr = Trim(yachkc)
                            Select Case yachkmax
                                Case 2
                                    sr = sr & "②"
                                Case Is >= 3
                                    sr = sr & "③"
                                Case Else
                            End Select

                            ' Joins, with hyphens, the positions of the group's classes that share
                            ' rr's year. Classes at positions 1 and 3 give "1-3", and a trailing
                            ' hyphen left by an entry of another year is trimmed.
                            yachkW = ""
                            For qq = 1 To Sentaku(kk).intCRLTMAX
                                yachkck = 0
                                yachkck2 = Sentaku(kk).CRLT(qq).intC
                                If sr2 = Class_Renamed(yachkck2).strZoku1 Then
                                    For yachkck3 = 1 To gintClass
                                        If Class_Renamed(yachkck3).strZoku1 = Class_Renamed(yachkck2).strZoku1 Then
                                            yachkck = yachkck + 1
                                            If yachkck3 = yachkck2 Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If qq = Sentaku(kk).intCRLTMAX Then
                                        yachkW = yachkW & Trim(yachkck)
                                    Else
                                        yachkW = yachkW & Trim(yachkck) & "-"
                                    End If
                                End If
                                yachkck2 = 0
                            Next
                            If Right(yachkW, 1) = "-" Then
                                yachkW = Left(yachkW, Len(yachkW) - 1)
                            End If

                            S2 = ""
                            S2 = S2 & Trim(Class_Renamed(rr).strZoku1)
                            S2 = S2 & ":" & Trim(Lesson(Sentaku(kk).CRLT(cc).intL).strName)
                            S2 = S2 & ":" & Trim(Teach(Sentaku(kk).CRLT(cc).intT).strName)
                            S2 = S2 & ":" & Trim(sr)
                            S2 = S2 & ":" & Trim(yachkarray(kk))
                            S2 = S2 & ":" & yachkW
                            S2 = S2 & ":" & Trim(Sentaku(kk).JName(cc))
                            PrintLine(Siii, S2)
                        End If
                    Next
                Next

            Next
        End If

        FileClose(Siii)
        ChDir(pwd)
        On Error GoTo 0
        Exit Function

EndofError1:
        ' Same handling as subJyugyoPut without the re-entry flag. The file is closed after any
        ' handled error, and the current directory is not restored on this path.
        subJyugyoPut2 = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPut2 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPut2 = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                gstrDESTPATH = gstrDataFileName
                Err.Clear()
        End Select
        FileClose(Siii)

    End Function

    Public Function subJyugyoPutG(ByVal sFilename As String) As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ll As Integer
        Dim mm As Integer
        Dim nn As Integer
        Dim oo As Integer
        Dim pp As Integer
        Dim qq As Integer
        Dim rr As Integer
        Dim ss As Integer
        Dim tt As Integer
        Dim uu As Integer

        Dim pwd As String
        Dim r_path As String

        Dim wkstr As String
        Dim Cdr As Integer
        Dim Siii As Integer
        Dim Sri As Integer
        Dim Werr As Integer
        Dim S1 As String
        Dim S2 As String

        subJyugyoPutG = 0
        pwd = CurDir()
        ' Nothing is written unless at least one output item is chosen. fstrGetPathName with -8
        ' supplies the path, and an empty result returns 0.
        If gintGakujiOpt(0).iNum <= 0 Then
            MsgBox("出力項目がひとつも指定されていません", MsgBoxStyle.Information, "出力設定エラー")
            Exit Function
        End If

        Dim sEntr As String()

        r_path = fstrGetPathName(-8, sFilename)
        If r_path = "" Then
            Exit Function
        End If

        On Error GoTo EndofError1


        S1 = r_path
        Siii = FreeFile()
        FileOpen(Siii, S1, OpenMode.Output)

        Dim S3 As String
        Dim S51 As String

        Dim intYimNum As Integer
        Dim strARR(23) As String
        Dim wkstrarray() As String

        ' Lines come out ordered by day, then hour, then selected class. In each period the
        ' class's JUGYO slots are written first and its Sentaku slots after them.
        For kk = 1 To gintDay
            For ll = 1 To gintHour
                If WKintPrnOptClass(0).iNum > 0 Then
                    For ii = 1 To WKintPrnOptClass(0).iNum
                        rr = WKintPrnOptClass(ii).iNum
                        For jj = 1 To gintJyugyo
                            If JUGYO(jj).CRLT.intC = rr Then
                                intYimNum = JUGYO(jj).JYU.numMAX
                                For qq = 1 To intYimNum
                                    If JUGYO(jj).JYU.intDnum(qq) = kk And JUGYO(jj).JYU.intHnum(qq) = ll Then
                                        Array.Clear(strARR, 0, strARR.Length)
                                        Erase wkstrarray
                                        ReDim wkstrarray(gintGakujiOpt(0).iNum - 1)
                                        mm = JUGYO(jj).CRLT.intR
                                        nn = JUGYO(jj).CRLT.intL
                                        oo = JUGYO(jj).CRLT.intT
                                        ' intSQ is zero-padded to two characters, keeping the
                                        ' rightmost two: 7 gives "07" and 123 gives "23". Position
                                        ' 21 joins the lesson's strName1 with this code.
                                        S51 = Right("00" & Trim(JUGYO(jj).CRLT.intSQ), 2)
                                        pp = JUGYO(jj).JYU.intJnum(qq)

                                        strARR(1) = Trim(Left(gstrYOUBI(kk) & " ", 1))
                                        strARR(2) = Trim(gstrYOUBI(kk))
                                        strARR(3) = Trim(gstrHour(ll))
                                        strARR(4) = Trim(JUGYO(jj).strName)
                                        strARR(5) = Trim(Class_Renamed(rr).strName)
                                        strARR(6) = Trim(Room(mm).strName)
                                        strARR(7) = Trim(Lesson(nn).strName)
                                        strARR(8) = Trim(Teach(oo).strName)
                                        strARR(9) = Trim(Class_Renamed(rr).strName1)
                                        strARR(10) = Trim(Room(mm).strName1)
                                        strARR(11) = Trim(Lesson(nn).strName1)
                                        strARR(12) = Trim(Teach(oo).strName1)
                                        strARR(13) = Trim(Class_Renamed(rr).strName2)
                                        strARR(14) = Trim(Room(mm).strName2)
                                        strARR(15) = Trim(Lesson(nn).strName2)
                                        strARR(16) = Trim(Teach(oo).strName2)
                                        strARR(17) = ""
                                        strARR(18) = ""
                                        strARR(19) = ""
                                        Dim bbbb As Integer

                                        bbbb = 0
                                        ' Counts the record's slots that share this slot's intJnum
                                        ' and writes that count as position 20. Positions 17 to 19
                                        ' stay empty for JUGYO lines.
                                        For ss = 1 To JUGYO(jj).JYU.numMAX
                                            If pp = JUGYO(jj).JYU.intJnum(ss) Then
                                                bbbb = bbbb + 1
                                            End If
                                        Next
                                        strARR(20) = Trim(bbbb)
                                        strARR(21) = Trim(Lesson(nn).strName1) & S51
                                        For ss = 1 To 21
                                            ' Positions 1 to 21 are filled; items not chosen
                                            ' (position 0) are left out.
                                            If gintGakujiOpt(ss).iJUN > 0 And gintGakujiOpt(ss).iJUN <= 21 Then
                                                ' wkstrarray has gintGakujiOpt(0).iNum cells. Each
                                                ' chosen item goes to cell iJUN-1, and a cell that
                                                ' nothing fills stays Nothing, which Join writes as
                                                ' an empty field between commas.
                                                wkstrarray(gintGakujiOpt(ss).iJUN - 1) = strARR(ss)
                                            End If
                                        Next
                                        S3 = Join(wkstrarray, ",")
                                        PrintLine(Siii, S3)
                                    End If
                                Next
                            End If
                        Next
                        tt = 0
                        For ss = 1 To gintSJyugyo

                            For jj = 1 To Sentaku(ss).intCRLTMAX
                                If Sentaku(ss).CRLT(jj).intC = rr Then
                                    intYimNum = Sentaku(ss).JYU.numMAX
                                    For qq = 1 To intYimNum
                                        ' A Sentaku slot is written for a given entry only when
                                        ' that entry's jFlg has "○" at the slot's position.
                                        ' Positions 17 to 19 carry the group's three names.
                                        If Mid(Sentaku(ss).CRLT(jj).jFlg, qq, 1) = "○" Then

                                            If Sentaku(ss).JYU.intDnum(qq) = kk And Sentaku(ss).JYU.intHnum(qq) = ll Then
                                                Array.Clear(strARR, 0, strARR.Length)
                                                Erase wkstrarray
                                                ReDim wkstrarray(gintGakujiOpt(0).iNum - 1)
                                                mm = Sentaku(ss).CRLT(jj).intR
                                                nn = Sentaku(ss).CRLT(jj).intL
                                                oo = Sentaku(ss).CRLT(jj).intT
                                                S51 = Right("00" & Trim(Sentaku(ss).CRLT(jj).intSQ), 2)
                                                pp = Sentaku(ss).JYU.intJnum(qq)
                                                strARR(1) = Trim(Left(gstrYOUBI(kk) & " ", 1))
                                                strARR(2) = Trim(gstrYOUBI(kk))
                                                strARR(3) = Trim(gstrHour(ll))
                                                strARR(4) = Trim(Sentaku(ss).JName(jj))
                                                strARR(5) = Trim(Class_Renamed(rr).strName)
                                                strARR(6) = Trim(Room(mm).strName)
                                                strARR(7) = Trim(Lesson(nn).strName)
                                                strARR(8) = Trim(Teach(oo).strName)
                                                strARR(9) = Trim(Class_Renamed(rr).strName1)
                                                strARR(10) = Trim(Room(mm).strName1)
                                                strARR(11) = Trim(Lesson(nn).strName1)
                                                strARR(12) = Trim(Teach(oo).strName1)
                                                strARR(13) = Trim(Class_Renamed(rr).strName2)
                                                strARR(14) = Trim(Room(mm).strName2)
                                                strARR(15) = Trim(Lesson(nn).strName2)
                                                strARR(16) = Trim(Teach(oo).strName2)

                                                strARR(17) = Trim(Sentaku(ss).strName)
                                                strARR(18) = Trim(Sentaku(ss).strName1)
                                                strARR(19) = Trim(Sentaku(ss).strName2)

                                                Dim bbbb As Integer

                                                bbbb = 0
                                                For uu = 1 To Sentaku(ss).JYU.numMAX
                                                    If pp = Sentaku(ss).JYU.intJnum(uu) Then
                                                        bbbb = bbbb + 1
                                                    End If
                                                Next
                                                strARR(20) = Trim(bbbb)
                                                strARR(21) = Trim(Lesson(nn).strName1) & S51
                                                For uu = 1 To 21
                                                    If gintGakujiOpt(uu).iJUN > 0 And gintGakujiOpt(uu).iJUN <= 21 Then
                                                        wkstrarray(gintGakujiOpt(uu).iJUN - 1) = strARR(uu)
                                                    End If
                                                Next
                                                S3 = Join(wkstrarray, ",")
                                                PrintLine(Siii, S3)
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        Next
                    Next
                End If
            Next
        Next
        FileClose(Siii)
        ChDir(pwd)
        ' The completion message appears only when GBolTextFile is True. Errors go to the same
        ' handlers as the other writers and return the error number.
        If GBolTextFile = True Then
            MsgBox("学事システム用データを書き出しました", MsgBoxStyle.OkOnly, "学事システム用出力")
        End If
        On Error GoTo 0
        Exit Function


EndofError1:
        subJyugyoPutG = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPutG = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") = MsgBoxResult.Retry Then
                    subJyugyoPutG = 0
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                gstrDESTPATH = gstrDataFileName
                Err.Clear()
        End Select
        FileClose(Siii)
        Exit Function
    End Function

    '授業データの範囲外参照をクリア
    Public Sub sJSCheck()
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim iFlg As Integer

        ' An index above the current class, room, lesson or teacher count is reset to 0. A slot is
        ' unplaced when C or L is 0, when R is 0 with gSPFlg2 = 0, or when T is 0 with gSPFlg = 0,
        ' because And binds before Or.
        For ii = 1 To gintJyugyo
            If JUGYO(ii).CRLT.intC > gintClass Then JUGYO(ii).CRLT.intC = 0
            If JUGYO(ii).CRLT.intR > gintRoom Then JUGYO(ii).CRLT.intR = 0
            If JUGYO(ii).CRLT.intL > gintLesson Then JUGYO(ii).CRLT.intL = 0
            If JUGYO(ii).CRLT.intT > gintTeach Then JUGYO(ii).CRLT.intT = 0
            If JUGYO(ii).JYU.numMAX > 0 Then
                For kk = 1 To JUGYO(ii).JYU.numMAX
                    If JUGYO(ii).JYU.intHOPT(kk) > 19 Then
                        ' An unplaced slot loses its day and hour. An intHOPT above 19 is lowered
                        ' by 10 as well, so 20 becomes 10 while 15 stays as it is.
                        If JUGYO(ii).CRLT.intC = 0 Or JUGYO(ii).CRLT.intR = 0 And gSPFlg2 = 0 Or JUGYO(ii).CRLT.intL = 0 Or JUGYO(ii).CRLT.intT = 0 And gSPFlg = 0 Then
                            JUGYO(ii).JYU.intDnum(kk) = 0
                            JUGYO(ii).JYU.intHnum(kk) = 0
                            JUGYO(ii).JYU.intHOPT(kk) = JUGYO(ii).JYU.intHOPT(kk) - 10
                        End If
                    Else
                        If JUGYO(ii).CRLT.intC = 0 Or JUGYO(ii).CRLT.intR = 0 And gSPFlg2 = 0 Or JUGYO(ii).CRLT.intL = 0 Or JUGYO(ii).CRLT.intT = 0 And gSPFlg = 0 Then
                            JUGYO(ii).JYU.intDnum(kk) = 0
                            JUGYO(ii).JYU.intHnum(kk) = 0
                        End If
                    End If
                Next
            End If
        Next

        ' For Sentaku groups, a class or lesson of 0 or past range always flags the group. A room
        ' or teacher of 0 flags it only when gSPFlg2 or gSPFlg is 0.
        For jj = 1 To gintSJyugyo
            iFlg = 0
            If Sentaku(jj).intCRLTMAX > 0 Then
                For kk = 1 To Sentaku(jj).intCRLTMAX
                    If Sentaku(jj).CRLT(kk).intC > gintClass Or Sentaku(jj).CRLT(kk).intC = 0 Then
                        Sentaku(jj).CRLT(kk).intC = 0
                        iFlg = 1
                    End If
                    If Sentaku(jj).CRLT(kk).intR > gintRoom Or Sentaku(jj).CRLT(kk).intR = 0 And gSPFlg2 = 0 Then
                        Sentaku(jj).CRLT(kk).intR = 0
                        iFlg = 1
                    End If
                    If Sentaku(jj).CRLT(kk).intL > gintLesson Or Sentaku(jj).CRLT(kk).intL = 0 Then
                        Sentaku(jj).CRLT(kk).intL = 0
                        iFlg = 1
                    End If
                    If Sentaku(jj).CRLT(kk).intT > gintTeach Or Sentaku(jj).CRLT(kk).intT = 0 And gSPFlg = 0 Then
                        Sentaku(jj).CRLT(kk).intT = 0
                        iFlg = 1
                    End If
                Next
            End If
            ' One flagged entry unplaces every slot of the group, not just the entry's own, and an
            ' intHOPT above 39 is lowered by 10.
            If iFlg = 1 And Sentaku(jj).JYU.numMAX > 0 Then
                For kk = 1 To Sentaku(jj).JYU.numMAX
                    If Sentaku(jj).JYU.intHOPT(kk) > 39 Then
                        Sentaku(jj).JYU.intDnum(kk) = 0
                        Sentaku(jj).JYU.intHnum(kk) = 0
                        Sentaku(jj).JYU.intHOPT(kk) = Sentaku(jj).JYU.intHOPT(kk) - 10
                    Else
                        Sentaku(jj).JYU.intDnum(kk) = 0
                        Sentaku(jj).JYU.intHnum(kk) = 0
                    End If
                Next
            End If
        Next
    End Sub

    '年度変更（持ち上がり）
    Public Sub NendoHenko()
        Dim iCnt As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim iMax As Integer
        Dim iNenMax As Integer
        Dim iNenMin As Integer
        Dim iNewCls As Integer
        Dim sTopName As String
        Dim sInput As String
        Dim sHead As String

        If gintClass <= 0 Then
            MsgBox("年度変更するクラスが登録されていません", MsgBoxStyle.Exclamation, "年度変更（持ち上がり）の設定")
        Else
            ReDim strNenS(gintClass + 1)
            ReDim strNenD(gintClass + 1)
            ' For each class, jj becomes the matching gstrNEN index from 1 to 16, or 17 when
            ' nothing matches, so unassigned classes are ignored. iNenMin keeps the lowest level
            ' below 15 with its class name, and iNenMax the highest below 16 with its class count.
            ' Levels 1, 1, 3, 3 give iNenMax 3 and iCnt 2.
            iNenMin = 15
            iNenMax = 0
            For ii = 1 To gintClass
                For jj = 1 To 16
                    If Class_Renamed(ii).strZoku1 = gstrNEN(jj) Then
                        Exit For
                    End If
                Next
                If jj < iNenMin Then
                    iNenMin = jj
                    sTopName = Class_Renamed(ii).strName
                End If
                If jj > iNenMax And jj < 16 Then
                    iNenMax = jj
                    iCnt = 1
                ElseIf jj = iNenMax Then
                    iCnt = iCnt + 1
                End If
            Next
            ' Finding no levels at all offers subClassNenSet and scans again. It gives up if the
            ' user cancels or the second scan still finds nothing.
            If iNenMin = 15 And iNenMax = 0 Then
                If MsgBoxResult.Ok = MsgBox("クラスに学年が登録されていません。学年を自動判別してよろしいですか？", MsgBoxStyle.OkCancel, "学年が未設定") Then
                    subClassNenSet()
                    For ii = 1 To gintClass
                        For jj = 1 To 16
                            If Class_Renamed(ii).strZoku1 = gstrNEN(jj) Then
                                Exit For
                            End If
                        Next
                        If jj < iNenMin Then iNenMin = jj
                        If jj > iNenMax And jj < 16 Then
                            iNenMax = jj
                            iCnt = 1
                        ElseIf jj = iNenMax Then
                            iCnt = iCnt + 1
                        End If
                    Next
                    If iNenMin = 15 And iNenMax = 0 Then
                        MsgBox("学年を自動判別できませんでした。クラスに学年を登録してから年度変更を行ってください。", MsgBoxStyle.Exclamation, "学年が未設定")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' The prompt defaults to the number of classes at the level being removed. The undo
            ' memory is cleared only after the input has been accepted.
            sInput = InputBox("年度変更（持ち上がり）の処理を行います。一手戻しの記憶はクリアされます。" & vbCrLf & gstrNEN(iNenMax) & "を削除し、一学年持ち上がります。新" & gstrNEN(iNenMin) & "のクラス数を入力してください。", "年度変更（クラス数の入力）", Str(iCnt))
            ' Cancel, an empty entry or a non-numeric entry stops before anything changes.
            If sInput = "" Then Exit Sub
            If Not IsNumeric(sInput) Then Exit Sub
            ItteModosi.sItteCLEAR()
            iNewCls = CShort(sInput)
            ' iMax covers the larger of the class and room counts, so one loop handles both tables
            ' with the ii guards below.
            iMax = gintClass + 1
            If iMax <= gintRoom Then iMax = gintRoom + 1
            For ii = 1 To iMax - 1
                If ii <= gintClass Then
                    For jj = 1 To 16
                        If Class_Renamed(ii).strZoku1 = gstrNEN(jj) Then
                            Exit For
                        End If
                    Next
                    ' Levels 1 to 15 move to the next gstrNEN index, and fsNenUP raises the first
                    ' digit of every name, so "1-2" becomes "2-2". Classes and rooms at iNenMax
                    ' get an empty name and are removed below. Each class's old and new names are
                    ' stored in strNenS and strNenD.
                    If jj < 16 And jj <> 0 Then
                        If jj <> iNenMax Then
                            Class_Renamed(ii).strZoku1 = gstrNEN(jj + 1)
                            strNenS(ii) = Class_Renamed(ii).strName
                            Class_Renamed(ii).strName = fsNenUP(Class_Renamed(ii).strName)
                            strNenD(ii) = Class_Renamed(ii).strName
                            Class_Renamed(ii).strName1 = fsNenUP(Class_Renamed(ii).strName1)
                            Class_Renamed(ii).strName2 = fsNenUP(Class_Renamed(ii).strName2)
                        ElseIf jj = iNenMax Then
                            strNenS(ii) = Class_Renamed(ii).strName
                            Class_Renamed(ii).strName = ""
                            strNenD(ii) = Class_Renamed(ii).strName
                        End If
                    End If
                End If
                If ii <= gintRoom Then
                    For jj = 1 To 16
                        If Room(ii).strZoku1 = gstrNEN(jj) Then
                            Exit For
                        End If
                    Next
                    If jj < 16 And jj <> 0 Then
                        If jj <> iNenMax Then
                            Room(ii).strZoku1 = gstrNEN(jj + 1)
                            Room(ii).strName = fsNenUP(Room(ii).strName)
                            Room(ii).strName1 = fsNenUP(Room(ii).strName1)
                            Room(ii).strName2 = fsNenUP(Room(ii).strName2)
                        ElseIf jj = iNenMax Then
                            Room(ii).strName = ""
                        End If
                    End If
                End If
            Next
            ' Teachers move up one level too, and teachers at iNenMax are sent to iNenMin. A
            ' strZoku3 matching an old class name is replaced with that class's new name.
            For ii = 1 To gintTeach
                For jj = 1 To 16
                    If Teach(ii).strZoku1 = gstrNEN(jj) Then
                        Exit For
                    End If
                Next
                If jj < 16 And jj <> 0 Then
                    If jj <> iNenMax Then
                        Teach(ii).strZoku1 = gstrNEN(jj + 1)
                    ElseIf jj = iNenMax Then
                        Teach(ii).strZoku1 = gstrNEN(iNenMin)
                    End If
                End If
                If Teach(ii).strZoku3 <> "" Then
                    For jj = 1 To gintClass
                        If Teach(ii).strZoku3 = Trim(strNenS(jj)) Then
                            Teach(ii).strZoku3 = Trim(strNenD(jj))
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Walking from the end down means removing a blank class only shifts indexes that have
            ' already been checked. Later entries are copied down with Clones, and ReNumClass runs
            ' after every index.
            For ii = gintClass To 1 Step -1
                If Trim(Class_Renamed(ii).strName) = "" Then
                    If ii < gintClass Then
                        For jj = ii + 1 To gintClass
                            Class_Renamed(jj - 1) = Class_Renamed(jj).Clones()
                            InClass(jj - 1) = InClass(jj).Clones()
                            InClass2(jj - 1) = InClass2(jj).Clones()
                        Next
                        gintClass = gintClass - 1
                    Else
                        gintClass = gintClass - 1
                    End If
                End If
                MainAndSub.ReNumClass()
            Next
            For ii = gintRoom To 1 Step -1
                If Trim(Room(ii).strName) = "" Then
                    If ii < gintRoom Then
                        For jj = ii + 1 To gintRoom
                            Room(jj - 1) = Room(jj).Clones()
                            InRoom(jj - 1) = InRoom(jj).Clones()
                            InRoom2(jj - 1) = InRoom2(jj).Clones()
                        Next
                        gintRoom = gintRoom - 1
                    Else
                        gintRoom = gintRoom - 1
                    End If
                End If
                MainAndSub.ReNumRoom()
            Next
            ' A zero or negative count stops after the removals, so the old top level is still
            ' deleted but no classes are added and the lesson-clearing question is skipped.
            If iNewCls <= 0 Then Exit Sub
            If sTopName = "" Then sTopName = "１－"
            ' sTopName is cut just after the last separator among its first iNewCls characters.
            ' With "1-3" and 3 new classes it becomes "1-" with sHead "1". If no separator is
            ' found there, the whole name stays as the prefix and sHead stays empty.
            For ii = iNewCls To 1 Step -1
                If Mid(sTopName, ii, 1) = "-" Or Mid(sTopName, ii, 1) = "－" Or Mid(sTopName, ii, 1) = "ー" Or Mid(sTopName, ii, 1) = "の" Or Mid(sTopName, ii, 1) = "年" Then
                    sTopName = Left(sTopName, ii)
                    If ii > 1 Then
                        sHead = Left(sTopName, ii - 1)
                    Else
                        sHead = sTopName
                    End If
                    Exit For
                End If
            Next
            ' New classes are inserted at index 1 from the highest number down, so they end in
            ' order ahead of the existing ones. With prefix "1-", class 2 gets strName "1-２",
            ' strName1 "1-2" and strName2 "12", and a matching room is inserted the same way.
            For ii = iNewCls To 1 Step -1
                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass + 2), InClass2(gintClass + 2), Class_Renamed(gintClass + 2)
                For jj = gintClass To 2 Step -1
                    Class_Renamed(jj) = Class_Renamed(jj - 1).Clones()
                    InClass(jj) = InClass(jj - 1).Clones()
                    InClass2(jj) = InClass2(jj - 1).Clones()
                Next
                Class_Renamed(1) = New tblClass(True)
                Class_Renamed(1).intNum = gintClass
                Class_Renamed(1).strsCHOOL = gstrGakkoFLG
                Class_Renamed(1).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                Class_Renamed(1).intLEN = 1
                Class_Renamed(1).strZoku1 = gstrNEN(iNenMin)
                Class_Renamed(1).strName = sTopName & StrConv(Trim(Str(ii)), VbStrConv.Wide)
                Class_Renamed(1).strName1 = StrConv(Trim(Class_Renamed(1).strName), VbStrConv.Narrow)
                Class_Renamed(1).strName2 = StrConv(sHead & Trim(Str(ii)), VbStrConv.Narrow)
                InClass(1) = New tblIN(True)
                InClass2(1) = New tblIN2(True)
                MainAndSub.ReNumClass()
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom + 2), InRoom(gintRoom + 2), InRoom2(gintRoom + 2)
                For jj = gintRoom To 2 Step -1
                    Room(jj) = Room(jj - 1).Clones()
                    InRoom(jj) = InRoom(jj - 1).Clones()
                    InRoom2(jj) = InRoom2(jj - 1).Clones()
                Next
                Room(1) = New tblClass(True)
                Room(1).intNum = gintRoom
                Room(1).strsCHOOL = gstrGakkoFLG
                Room(1).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                Room(1).intLEN = 1
                Room(1).strZoku1 = gstrNEN(iNenMin)
                Room(1).strName = sTopName & StrConv(Trim(Str(ii)), VbStrConv.Wide)
                Room(1).strName1 = StrConv(Trim(Room(1).strName), VbStrConv.Narrow)
                Room(1).strName2 = StrConv(sHead & Trim(Str(ii)), VbStrConv.Narrow)
                InRoom(1) = New tblIN(True)
                InRoom2(1) = New tblIN2(True)
                MainAndSub.ReNumRoom()
            Next
            ' Answering Yes discards every JUGYO and Sentaku record by setting both counts to 0.
            ' Answering No keeps them with their old class and room indexes.
            If MsgBoxResult.Yes = MsgBox("あらたに授業を登録しなおす必要があります。" & vbCrLf & "現在登録されている授業を削除しますか？", MsgBoxStyle.YesNo, "年度変更（持ち上がり）の設定") Then
                gintJyugyo = 0
                gintSJyugyo = 0
            End If
            MsgBox("年度変更（持ち上がり）の設定を終わりました。", MsgBoxStyle.OkOnly, "年度変更（持ち上がり）の設定")
        End If
    End Sub

    '名前の最初の数字を一つ進める
    Public Function fsNenUP(ByVal instrA As String) As String
        Dim ii As Integer
        Dim sChar As String
        Dim iFlg As Integer
        Dim sWork As String

        sWork = ""
        iFlg = 0
        If instrA = "" Then
        Else
            sWork = instrA
            ' Only the first character that is an ASCII digit from 1 to 9, a full-width digit from
            ' 1 to 9 or a Roman numeral from Ⅰ to Ⅸ is advanced. 9 wraps to 0 without carrying, so
            ' "2-10" gives "3-10", "9組" gives "0組", and "A0B1" gives "A0B2". An empty string
            ' returns empty.
            For ii = 1 To Len(sWork)
                sChar = Mid(sWork, ii, 1)
                Select Case sChar
                    Case "1"
                        sChar = "2"
                        iFlg = 1
                    Case "2"
                        sChar = "3"
                        iFlg = 1
                    Case "3"
                        sChar = "4"
                        iFlg = 1
                    Case "4"
                        sChar = "5"
                        iFlg = 1
                    Case "5"
                        sChar = "6"
                        iFlg = 1
                    Case "6"
                        sChar = "7"
                        iFlg = 1
                    Case "7"
                        sChar = "8"
                        iFlg = 1
                    Case "8"
                        sChar = "9"
                        iFlg = 1
                    Case "9"
                        sChar = "0"
                        iFlg = 1
                    Case "１"
                        sChar = "２"
                        iFlg = 1
                    Case "２"
                        sChar = "３"
                        iFlg = 1
                    Case "３"
                        sChar = "４"
                        iFlg = 1
                    Case "４"
                        sChar = "５"
                        iFlg = 1
                    Case "５"
                        sChar = "６"
                        iFlg = 1
                    Case "６"
                        sChar = "７"
                        iFlg = 1
                    Case "７"
                        sChar = "８"
                        iFlg = 1
                    Case "８"
                        sChar = "９"
                        iFlg = 1
                    Case "９"
                        sChar = "０"
                        iFlg = 1
                    Case "Ⅰ"
                        sChar = "Ⅱ"
                        iFlg = 1
                    Case "Ⅱ"
                        sChar = "Ⅲ"
                        iFlg = 1
                    Case "Ⅲ"
                        sChar = "Ⅳ"
                        iFlg = 1
                    Case "Ⅳ"
                        sChar = "Ⅴ"
                        iFlg = 1
                    Case "Ⅴ"
                        sChar = "Ⅵ"
                        iFlg = 1
                    Case "Ⅵ"
                        sChar = "Ⅶ"
                        iFlg = 1
                    Case "Ⅶ"
                        sChar = "Ⅷ"
                        iFlg = 1
                    Case "Ⅷ"
                        sChar = "Ⅸ"
                        iFlg = 1
                    Case "Ⅸ"
                        sChar = "Ⅹ"
                        iFlg = 1
                End Select
                Mid(sWork, ii, 1) = sChar
                If iFlg > 0 Then Exit For
            Next
        End If
        fsNenUP = sWork
    End Function

End Module
