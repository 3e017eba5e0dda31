' Defines the record layouts for a yearly calendar and per-day timetables, plus routines that
' total taught periods over a date range. subJikanSu finds that range in ActualRecords and stores
' its first index, last index and length in JikanSu. subClsNen, subClsNenRan and subTeaNen read
' JikanSu, so subJikanSu must run before them. Each of the three walks the days in the range and
' periods 1 to gintHMAX, weights every taught period by the day's ntype from Nenkan, and writes
' into shared module arrays (ClassLessons, CalALL, TeacherLessonRecords). subCALKyuSET turns a
' Nenkan day into a holiday and can carry a 振り替え休日 onto the next day.
Imports VB = Microsoft.VisualBasic
Partial Module basFileN

    ''' <summary>
    ''' One calendar day. intJigen has 17 slots (0 to 16): subCALKyuSET writes a day code such as 9
    ''' into slot 0, and slots 1 to gintHMAX hold per-period values.
    ''' </summary>
    Public Structure CalendarDay

        '備考      
        ' 祝日 9で表す
        Public ntype As Short
        '0=通常 
        '1=月 
        '2=火 
        '3=水 
        '4=木 
        '5=金 
        '6=土 
        '7=行事 
        '8=講習 
        '9=祝日 
        '10=休日
        '20=選択

        '詳細
        Public intNenGetu As Short     '月
        Public intNiti As Short      '月ごとの日付 5/1-5/31
        Public WeekdayIndex As Short      '曜日
        Public intDayindex As Short     '全体の日付に貼るインデックス 1/1-1/365
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strMemo() As Char     '行事記入欄
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strGyoji() As Char   '行事インデックス 授業を表す1が時間の数だけ並ぶ
        <VBFixedArray(16)> Public intJigen() As Short
        ''' <summary>
        ''' Array fields of a Structure are Nothing until allocated, so this must run before
        ''' intJigen is indexed. ReDim(16) gives bounds 0 to 16, matching VBFixedArray(16).
        ''' </summary>
        Public Sub Initialize()
            ReDim intJigen(16)

        End Sub
        ''' <summary>
        ''' Fills the function's implicit return value from tblN. intJigen gets its own copy through
        ''' Array.Clone. strMemo and strGyoji are assigned directly, so they refer to the same Char
        ''' arrays as tblN.
        ''' </summary>
        Public Function Clone(ByRef tblN As CalendarDay) As CalendarDay
            Clone.Initialize()
            Clone.ntype = tblN.ntype
            Clone.intNenGetu = tblN.intNenGetu
            Clone.intNiti = tblN.intNiti
            Clone.WeekdayIndex = tblN.WeekdayIndex
            Clone.intDayindex = tblN.intDayindex
            Clone.strMemo = tblN.strMemo
            Clone.strGyoji = tblN.strGyoji
            Clone.intJigen = tblN.intJigen.Clone
            Return Clone
        End Function

    End Structure
    ''' <summary>
    ''' Per-class period assignments, indexed by period: the totaling routines read TeacherNumbers
    ''' and LessonNumbers with an index from 1 to gintHMAX.
    ''' </summary>
    Public Structure ClassPeriod
        Public ClassNumber As Short
        <VBFixedArray(16)> Public TeacherNumbers() As Short
        <VBFixedArray(16)> Public LessonNumbers() As Short
        Public Sub Initialize()
            ReDim TeacherNumbers(16)
            ReDim LessonNumbers(16)

        End Sub
    End Structure
    Public Structure ActualRecord
        Public atDate As Date
        Public JikanFile As String
        Public DateWeekday As Short
        <VBFixedArray(16)> Public ClassSlotNumbers() As Short
        Public CLMAX As Short
        <VBFixedArray(400)> Public ClassSlots() As ClassPeriod

        ''' <summary>
        ''' Allocates 401 class slots (0 to 400) and initializes each one so its period arrays
        ''' exist. It also sets JikanFile to an empty string rather than leaving it Nothing.
        ''' </summary>
        Public Sub Initialize()
            ReDim ClassSlotNumbers(16)
            ReDim ClassSlots(400)

            For _highWord = 0 To 400
                ClassSlots(_highWord).Initialize()
            Next
            JikanFile = ""
        End Sub
        ''' <summary>
        ''' Deep-copies tblN3: ClassSlotNumbers and both period arrays of each of the 401 slots are
        ''' cloned, so later edits to the copy do not reach tblN3's arrays.
        ''' </summary>
        Public Function Clone(ByVal tblN3 As ActualRecord) As ActualRecord
            Clone.Initialize()
            Clone.atDate = tblN3.atDate
            Clone.JikanFile = tblN3.JikanFile
            Clone.DateWeekday = tblN3.DateWeekday
            Clone.ClassSlotNumbers = tblN3.ClassSlotNumbers.Clone
            Clone.CLMAX = tblN3.CLMAX
            For _highWord = 0 To 400
                Clone.ClassSlots(_highWord).ClassNumber = tblN3.ClassSlots(_highWord).ClassNumber
                Clone.ClassSlots(_highWord).TeacherNumbers = tblN3.ClassSlots(_highWord).TeacherNumbers.Clone
                Clone.ClassSlots(_highWord).LessonNumbers = tblN3.ClassSlots(_highWord).LessonNumbers.Clone
            Next
            Return Clone

        End Function
    End Structure
    ''' <summary>
    ''' Adds memo to 定義.StrArlHoliday only when it is not already there, then makes day hi a
    ''' holiday: its memo becomes memo, periods 1 to gintHMAX are cleared to 0, and intJigen(0) is
    ''' set to 9.
    ''' </summary>
    Private Sub subCALKyuSET(ByRef hi As Short, ByRef memo As String)
        If 定義.StrArlHoliday.Contains(memo) = False Then
            定義.StrArlHoliday.Add(memo)
        End If
        Dim X As Object

        With Nenkan(hi)
            '前日が振り替え休日
            If New String(Nenkan(hi).strMemo) = "振り替え休日" Then
                If Nenkan.Length - 1 >= hi + 1 Then
                    With Nenkan(hi + 1)
                        .strMemo = "振り替え休日"
                        For X = 1 To filedefine.gintHMAX
                            Nenkan(hi + 1).intJigen(X) = 0
                        Next X
                        Nenkan(hi + 1).intJigen(0) = 9
                    End With
                End If
            End If
            .strMemo = memo
            For X = 1 To filedefine.gintHMAX
                Nenkan(hi).intJigen(X) = 0
            Next X
            Nenkan(hi).intJigen(0) = 9
            ' A holiday other than 国民の休日 on a day whose WeekdayIndex is 6 makes the next day a
            ' 振り替え休日, with the same clearing and code 9, but only when that day's memo is blank.
            If memo <> "国民の休日" AndAlso Nenkan(hi).WeekdayIndex = 6 Then
                If Trim(New String(Nenkan(hi + 1).strMemo)) = "" Then
                    With Nenkan(hi + 1)
                        .strMemo = "振り替え休日"
                        For X = 1 To filedefine.gintHMAX
                            Nenkan(hi + 1).intJigen(X) = 0
                        Next X
                        Nenkan(hi + 1).intJigen(0) = 9
                    End With
                End If
            End If
        End With
    End Sub

    Public Structure TEcls

        Public [Type] As Short
        Public cnt As Short
        Public Snum As Short
        Public ExtraNumber As Short
        <VBFixedArray(15)> Public LessonNumbers() As Short
        <VBFixedArray(15)> Public TeacherNumbers() As Short
        ''' <summary>
        ''' Allocates both arrays with bounds 0 to 15. This must be called before either array is
        ''' indexed.
        ''' </summary>
        Sub Initialize()
            ReDim LessonNumbers(15)
            ReDim TeacherNumbers(15)
        End Sub
    End Structure
    ''' <summary>
    ''' DayCounts has 13 slots (0 to 12) and Entries has 97 (0 to 96). Initialize also initializes
    ''' each entry so that its inner arrays exist.
    ''' </summary>
    Public Structure ClassTable

        '1月の日付がいくつから始まるか
        '１月１日が月火なら３
        <VBFixedArray(12)> Public DayCounts() As Short
        <VBFixedArray(96)> Public Entries() As TEcls
        Public Sub Initialize()
            ReDim DayCounts(12)
            ReDim Entries(96)
            For _highWord = 0 To 96
                Entries(_highWord).Initialize()
            Next _highWord

        End Sub
    End Structure
    Public Structure TElsn

        Public [Type] As Short, cnt As Short, ExtraNumber As Short
        <VBFixedArray(15)> Public ClassNumbers() As Short
        <VBFixedArray(15)> Public TeacherNumbers() As Short
        Sub Initialize()
            ReDim ClassNumbers(15)
            ReDim TeacherNumbers(15)
        End Sub
    End Structure
    ''' <summary>
    ''' Same layout and initialization as ClassTable, but with TElsn entries.
    ''' </summary>
    Public Structure LessonTable

        <VBFixedArray(12)> Public DayCounts() As Short
        <VBFixedArray(96)> Public Entries() As TElsn
        Public Sub Initialize()
            ReDim DayCounts(12)
            ReDim Entries(96)
            For _highWord = 0 To 96
                Entries(_highWord).Initialize()
            Next _highWord

        End Sub
    End Structure
    Public Structure TEtch

        Public [Type] As Short, cnt As Short, ExtraNumber As Short
        <VBFixedArray(15)> Public ClassNumbers() As Short
        <VBFixedArray(15)> Public LessonNumbers() As Short
        Sub Initialize()
            ReDim ClassNumbers(15)
            ReDim LessonNumbers(15)
        End Sub
    End Structure
    ''' <summary>
    ''' Same layout and initialization as ClassTable, but with TEtch entries.
    ''' </summary>
    Public Structure TeacherTable

        <VBFixedArray(12)> Public DayCounts() As Short
        <VBFixedArray(96)> Public Entries() As TEtch
        Public Sub Initialize()
            ReDim DayCounts(12)
            ReDim Entries(96)
            For _highWord = 0 To 96
                Entries(_highWord).Initialize()
            Next _highWord

        End Sub
    End Structure
    Public Structure Nokori

        Public intNum As Short
        Public intSnum As Short
        Public ClassNumber As Short
        Public LessonNumber As Short
        Public TeacherNumber As Short

    End Structure


    ''' <summary>
    ''' One cell of CalALL as subClsNenRan fills it. Depending on the cell, iNUM is a row counter, a
    ''' class number or a lesson number. iCNT is a weighted period count, sNAME a name, and sTName
    ''' teacher names joined by 、.
    ''' </summary>
    Public Structure tCalAll

        Public iNUM As Short
        Public iCNT As Short
        Public sNAME As String
        Public sTName As String
    End Structure

    ''' <summary>
    ''' Builds ClassLessons for class slot CC over days JikanSu(1) to JikanSu(2). Row 0 gets the
    ''' weighted total of all taught periods, and rows 1 to maxLsn get one row per distinct
    ''' lesson-and-teacher pair. ClassLessonMax is then set to the number of pairs, and the rows are
    ''' sorted by lesson number.
    ''' </summary>
    Sub subClsNen(ByRef CC As Short)

        Dim X As Short, Y As Short, Z As Short
        Dim Ln As Short, Tn As Short, Sn As Short
        Dim maxLsn As Short
        Dim wtype As Short
        Dim wk As filedefine.ClassLessonRecord
        ClassLessonMax = 17
        ' The upper bound is ClassLessonMax + 1, so the search below can read one row past the
        ' last used row (Z = maxLsn + 1) without leaving the array.
        ReDim ClassLessons(ClassLessonMax + 1)
        SetMousePtr(gintMOUSE_HOURGLASS)

        maxLsn = 0

        Dim xstart As Short, xend As Short
        xstart = JikanSu(1)
        xend = JikanSu(2)
        For X = xstart To xend
            wtype = Nenkan(X).ntype
            ' Day types outside 1 to 10 count as 10. Each taught period adds its day's type, so a
            ' period on a type 9 day adds 9 and one on a type 0 day adds 10.
            If wtype <= 0 _
                    Or wtype > 10 Then wtype = 10
            For Y = 1 To filedefine.gintHMAX
                If ActualRecords(X).ClassSlots(CC).LessonNumbers(Y) > 0 Then
                    ClassLessons(0).intTimes = ClassLessons(0).intTimes + 1 * wtype
                    ' Ln and Tn form the key. The scan below starts at row 1 and stops at the
                    ' first row holding the same pair, or at maxLsn + 1 when none does.
                    Ln = ActualRecords(X).ClassSlots(CC).LessonNumbers(Y)
                    Tn = ActualRecords(X).ClassSlots(CC).TeacherNumbers(Y) '講師数

                    '講師数の考慮、教科と講師、両方の一致が条件だが、2重対応である、
                    Z = 1
                    'Lsn対応で教科と講師の一致を考慮
                    Do Until Ln = ClassLessons(Z).intLnum And Tn = ClassLessons(Z).intTnum _
                            Or Sn > 0 And Sn = ClassLessons(Z).intSnum _
                            Or Z > maxLsn
                        Z += 1
                    Loop
                    ' With no match, the next free row is used. When maxLsn reaches ClassLessonMax
                    ' the array grows by 2: for example, 17 used rows take ClassLessonMax from 17
                    ' to 19 and the bound from 18 to 20, leaving room for the next scan to read
                    ' past the end.
                    If Z > maxLsn Then '該当なし
                        maxLsn += 1
                        If maxLsn >= ClassLessonMax Then
                            ClassLessonMax = ClassLessonMax + 2
                            ReDim Preserve ClassLessons(ClassLessonMax + 1)
                        End If
                    End If
                    ' The key and names are rewritten on every hit; only intTimes accumulates.
                    ClassLessons(Z).intLnum = Ln
                    ClassLessons(Z).intTnum = Tn
                    ClassLessons(Z).intTimes = ClassLessons(Z).intTimes + 1 * wtype
                    '（名簿）
                    ClassLessons(Z).strLname = strLname(Ln)

                    ClassLessons(Z).strTname = strTname(Tn)
                End If
            Next

        Next
        ' From here on, ClassLessonMax is the count of rows used, not the array bound.
        ClassLessonMax = maxLsn
        '
        '-------------------------------------------
        '科目－時間数集計
        '-------------------------------------------
        '終了時－教科別集計

        If maxLsn > 1 Then
            ' Bubble sort over rows 1 to maxLsn, ascending by intLnum. Row 0, the total, stays in
            ' place, and rows are swapped through Clones copies.
            For X = 1 To maxLsn - 1
                For Y = 1 To maxLsn - X
                    If ClassLessons(Y).intLnum > ClassLessons(Y + 1).intLnum Then
                        wk = ClassLessons(Y + 1).Clones
                        ClassLessons(Y + 1) = ClassLessons(Y).Clones
                        ClassLessons(Y) = wk.Clones
                    End If

                Next
            Next
        End If

        SetMousePtr(gintMOUSE_DEFAULT)

    End Sub

    ''' <summary>
    ''' Adds one row to CalALL for class slot CC. CalALL(0, 0).iNUM counts the rows used, so the new
    ''' row takes the next number. The new row's column 0 holds the class number, its trimmed name
    ''' and the weighted total.
    ''' </summary>
    Sub subClsNenRan(ByRef CC As Short)

        Dim BaseidxNum As Short

        SetMousePtr(gintMOUSE_HOURGLASS)

        With CalALL(0, 0)
            .iNUM = .iNUM + 1
            BaseidxNum = .iNUM
        End With
        With CalALL(BaseidxNum, 0)
            .iNUM = CC
            .sNAME = Trim(strCname(CC))
        End With

        Dim wtype As Object
        Dim Tn As Short, Sn As Short
        Dim YYY As Short
        Dim hi As Short

        Dim xstart As Short, xend As Short
        xstart = JikanSu(1)
        xend = JikanSu(2)
        For hi = xstart To xend
            wtype = Nenkan(hi).ntype
            ' Same weighting as in subClsNen: types outside 1 to 10 count as 10.
            If wtype <= 0 _
                    Or wtype > 10 Then wtype = 10


            For YYY = 1 To filedefine.gintHMAX
                If ActualRecords(hi).ClassSlots(CC).LessonNumbers(YYY) > 0 Then
                    Sn = ActualRecords(hi).ClassSlots(CC).LessonNumbers(YYY)
                    Tn = ActualRecords(hi).ClassSlots(CC).TeacherNumbers(YYY) '講師数
                    ' Only lessons with gintPrnOptLesson(Sn) = 1 are counted. Row 0, column Sn
                    ' gets the lesson number and name as a column header. This class's row gets
                    ' the weighted count in column Sn and in column 0.
                    If gintPrnOptLesson(Sn) = 1 Then
                        With CalALL(0, Sn) '教科別の1行目は統計なし
                            .iNUM = Sn '教科の順番
                        End With
                        With CalALL(BaseidxNum, Sn)
                            .iNUM = Sn '教科の順番
                            CalALL(BaseidxNum, 0).iCNT += 1 * wtype
                            .iCNT += 1 * wtype
                            With CalALL(0, Sn)
                                .sNAME = Trim(strLname(Sn)) '教科名
                            End With
                            ' A teacher name is appended with 、 unless the trimmed name already
                            ' occurs anywhere in sTName, including inside a longer name.
                            If Trim(.sTName) = "" Then
                                .sTName = Trim(strTname(Tn))
                            ElseIf InStr(.sTName, Trim(strTname(Tn))) > 0 Then
                            Else
                                .sTName = .sTName & "、" & Trim(strTname(Tn))
                            End If
                        End With
                    End If
                End If

            Next

        Next

        SetMousePtr(gintMOUSE_DEFAULT)

    End Sub

    ''' <summary>
    ''' Builds TeacherLessonRecords for teacher TT over the JikanSu range: one row per distinct
    ''' lesson-and-class pair, plus row 0 for the weighted total. Here CC holds a lesson number and
    ''' LnC a class slot index. Rows are sorted by lesson number, then by class.
    ''' </summary>
    Sub subTeaNen(ByRef TT As Short)

        Dim X As Short, Y As Short, Z As Short
        Dim CC As Short
        Dim maxClsn As Short
        Dim cnt As Short
        Dim wtype As Short
        Dim LnC, Tni As Short
        Dim wk As filedefine.TeacherLessonEntry
        gintTeajyuKMAX = 17
        ReDim TeacherLessonRecords(gintTeajyuKMAX + 1)
        SetMousePtr(gintMOUSE_HOURGLASS)

        maxClsn = 0

        Dim xstart As Short, xend As Short
        xstart = JikanSu(1)
        xend = JikanSu(2)
        For X = xstart To xend
            wtype = Nenkan(X).ntype
            If wtype <= 0 _
                    Or wtype > 10 Then wtype = 10
            For Y = 1 To filedefine.gintHMAX
                cnt = 0
                For LnC = 1 To ClassCountMax Step 1
                    ' Teacher numbers above gintTMAX are matched by name: the period counts for TT
                    ' when the name stored at that number contains strTname(TT).
                    If ActualRecords(X).ClassSlots(LnC).TeacherNumbers(Y) > filedefine.gintTMAX Then
                        Tni = InStr(strTname(ActualRecords(X).ClassSlots(LnC).TeacherNumbers(Y)), strTname(TT))
                    Else
                        Tni = 0
                    End If
                    If ActualRecords(X).ClassSlots(LnC).TeacherNumbers(Y) = TT Or Tni > 0 Then
                        ' cnt lets the row 0 total grow only once per period, even when TT matches
                        ' in several classes in that period. The per-pair rows still count each
                        ' class.
                        If cnt = 0 Then '第2講師が重複するため
                            TeacherLessonRecords(0).intTimes = TeacherLessonRecords(0).intTimes + 1 * wtype
                            '1回のみ計算
                            cnt = 1
                        End If
                        CC = ActualRecords(X).ClassSlots(LnC).LessonNumbers(Y)
                        Z = 1
                        'Lsn対応で教科と講師の一致を考慮
                        Do Until CC = TeacherLessonRecords(Z).intLnum _
                                And LnC = TeacherLessonRecords(Z).intCnum Or Z > maxClsn
                            Z += 1
                        Loop
                        ' Same growth rule as in subClsNen, which keeps the bound at least maxClsn
                        ' + 1 for the scan's read past the end.
                        If Z > maxClsn Then '該当なし
                            maxClsn += 1
                            If maxClsn >= gintTeajyuKMAX Then
                                gintTeajyuKMAX = gintTeajyuKMAX + 2
                                ReDim Preserve TeacherLessonRecords(gintTeajyuKMAX + 1)
                            End If
                        End If
                        TeacherLessonRecords(Z).intLnum = CC
                        TeacherLessonRecords(Z).intCnum = LnC

                        TeacherLessonRecords(Z).intTimes = TeacherLessonRecords(Z).intTimes + 1 * wtype
                        '（名簿）
                        TeacherLessonRecords(Z).strLname = Trim(strLname(CC))
                        TeacherLessonRecords(Z).strCname = Trim(strCname(LnC))

                    End If

                Next
            Next
        Next
        ' From here on, gintTeajyuKMAX is the count of rows used.
        gintTeajyuKMAX = maxClsn

        ' Bubble sort with intLnum as the primary key and intCnum as the tie-breaker, both
        ' ascending. Row 0 is left out.
        If maxClsn > 1 Then
            For Y = 1 To maxClsn - 1
                For X = 1 To maxClsn - Y
                    If TeacherLessonRecords(X).intLnum > TeacherLessonRecords(X + 1).intLnum Then
                        wk = TeacherLessonRecords(X + 1).Clones
                        TeacherLessonRecords(X + 1) = TeacherLessonRecords(X).Clones
                        TeacherLessonRecords(X) = wk.Clones
                    ElseIf TeacherLessonRecords(X).intLnum = TeacherLessonRecords(X + 1).intLnum And _
                            TeacherLessonRecords(X).intCnum > TeacherLessonRecords(X + 1).intCnum _
                                Then
                        wk = TeacherLessonRecords(X + 1).Clones
                        TeacherLessonRecords(X + 1) = TeacherLessonRecords(X).Clones
                        TeacherLessonRecords(X) = wk.Clones

                    End If
                Next
            Next
        End If
        SetMousePtr(gintMOUSE_DEFAULT)

    End Sub
    ''' <summary>
    ''' Scans days 1 to 366 for the days whose atDate equals PeriodStart &amp; "/" &amp;
    ''' PeriodStartDay and PeriodEnd &amp; "/" &amp; PeriodEndDay, and stores their indexes in
    ''' JikanSu(1) and JikanSu(2).
    ''' </summary>
    Sub subJikanSu()
        JikanSu(0) = 0
        For dayIndex As Short = 1 To 366
            If ActualRecords(dayIndex).atDate = PeriodStart & "/" & PeriodStartDay Then
                JikanSu(1) = dayIndex

            End If
            ' When no day matches, the slot keeps whatever value it held before. When several days
            ' match, the last one wins.
            If ActualRecords(dayIndex).atDate = PeriodEnd & "/" & PeriodEndDay Then
                JikanSu(2) = dayIndex

            End If
        Next
        ' Inclusive day count: for example, start 10 and end 40 give 31.
        JikanSu(0) = JikanSu(2) - JikanSu(1) + 1
    End Sub
End Module
