' Holds the program's shared state in one module: setting flags and counters, name tables, and
' global arrays of record structures for classes, rooms, lessons, teachers, selection groups and
' lecture entries, most of which embed an OptionTable grid of 13 by 17 integers. Array fields in
' these structures start as Nothing. Each record becomes usable either through New(True), which
' allocates fresh zeroed arrays, or through Initialize, which uses ReDim Preserve to allocate what
' is missing and keep what exists. The InitTb* and Fix* helpers apply Initialize or the same ReDim
' to a whole array, and must run after the array is sized and before any field is indexed. The
' Clones functions exist because assigning a structure copies only its array references, so a
' plain copy would share its arrays with the source.
#Region " 定義"

Option Strict On

Imports System.Runtime.InteropServices

Module 定義


    ''' <summary>
    ''' Loop counters used by SlotGrid.Initialize and SlotGridBad.Initialize; their values carry no
    ''' meaning between calls.
    ''' </summary>
    Private eINI As Short
    Private eINI2 As Short


    Public PRCHelp As Process
    Public PINFHelp As ProcessStartInfo
    Public GstrNameOfHelpP As String

    Public gintPrtCancelFlg As Short
    Public gstrAplPath As String
    Public SchoolFlag As String
    Public Const strOPerr As String = "指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません"

    Public Const resFILEFOUND As Short = 551 '既に開かれています。エラー番号

    Public Const gcsHelpFileName As String = "cyvibex.hlp" 'ヘルプファイル名

    Public gstrLastFile As String
    Public BackFLG As Short
    Public sintNum As Short '再計算での配置数カウンター

    Public giRecentNumber As Short 'リストの文字列数
    Public giRecentNumMAX As Short '最新ファイルリスト数

    Public gintModeFLG As Short
    Public gintModeBAK As Short
    Public iCHUDAN As Short ' 中断キーフラグ
    Public DoFlag As Short
    Public gstrGName As String

    Public gintHiruyasumi As Short

    Public gstrJName As String '授業名
    Public Const constMenuFileNew As Short = 0
    Public Const constMenuFileOpen As Short = 1
    Public Const constMenuFileSave As Short = 2
    Public Const constMenuFileSaveAs As Short = 3
    Public Const constMenuFilePageRayout As Short = 4
    Public Const constMenuFilePrint As Short = 5

    ''' <summary>
    ''' VB bounds are upper bounds, not counts, so this holds seven entries, indexes 0 to 6.
    ''' </summary>
    Public gintGakko(6) As Short
    Public gconstRegName As String = "nordalix"

    Public gintDay As Short
    Public gintHour As Short
    Public gintMAX As Short
    Public gintKihon As OptionTable

    Public gintOPTKamMAX As Short
    ''' <summary>
    ''' Four rows by 101 columns, indexes 0 to 3 and 0 to 100.
    ''' </summary>
    Public gintOPTKam(3, 100) As Short
    Public gintSIKO As Short
    Public gintABC As Short
    Public gintONAJI As Short
    Public gintOPTMAX, gintOPTREN As Short
    Public gintOPTGOZEN As Short
    Public gintOPTYOKO As Short
    Public gintRENDO As Short
    Public gintTEIAN As Short
    Public gintOSIDASI As Short

    Public gintClass20 As Short
    Public gintLesson20 As Short
    Public gintRoom As Short
    Public gintTeach20 As Short
    Public SpecialLessonCount As Short 'LectureTableの最大位置
    Public LessonCount As Short '再計算のためのカウンタ

    '曜日名称
    Public gstrDay(14) As String
    '時間名称
    Public gstrHour(16) As String
    '年次名称
    Public YearNames(16) As String
    '曜日の漢字名称
    Public WeekdayNames(14) As String

    ''' <summary>
    ''' Each of these three tables has 27 entries, indexes 0 to 26.
    ''' </summary>
    Public gstrNumNM(26) As String
    Public gstrNumGN(26) As String
    Public gstrNumAB(26) As String

    ''' <summary>
    ''' These record arrays start as Nothing; once sized, their elements need the matching InitTb*
    ''' or Fix* helper before iOPT.Cells is indexed.
    ''' </summary>
    Public Class_Renamed() As tblClass
    Public Room() As tblClass
    Public Lesson() As tblLesson
    Public Teach() As tblTeach

    Public Sentaku() As tblGOUDO


    Public LectureTable() As LectureRecord
    ''' <summary>
    ''' Each SlotGrid array here has a SlotGridBad array with the same prefix, matching the two
    ''' parameters of InitTbINand2.
    ''' </summary>
    Public InClass() As SlotGrid
    Public InClass2() As SlotGridBad
    Public InRoom() As SlotGrid
    Public InRoom2() As SlotGridBad
    Public InLesson() As SlotGrid
    Public InLesson2() As SlotGridBad
    Public InTeach() As SlotGrid
    Public InTeach2() As SlotGridBad


    ''' <summary>
    ''' Built once from a fixed string array; as an ArrayList it can be searched with Contains or
    ''' changed at run time.
    ''' </summary>
    Public StrArlHoliday As New System.Collections.ArrayList(New String() _
                                                            {"昭和の日",
        "憲法記念日",
        "みどりの日",
        "こどもの日",
        "海の日",
        "山の日",
        "御即位の日",
        "国民の休日",
        "即位礼正殿の儀",
        "敬老の日",
        "秋分の日",
        "スポーツの日",
        "体育の日",
        "文化の日",
        "勤労感謝の日",
        "天皇誕生日",
        "元旦",
        "成人の日",
        "建国記念日",
        "春分の日",
        "振り替え休日"})

    Public gSavedDate As Date
    Public gSavedTime As Date

    ''' <summary>
    ''' Starts at 1.0, so any size multiplied by it stays unchanged until it is set.
    ''' </summary>
    Public GSngSysFntHRatio As Single = 1.0F

    ''' <summary>
    ''' Changes the caller's elements in place, because calling a method on a structure array
    ''' element acts on the stored element, not on a copy.
    ''' </summary>
    Public Sub InitTb1416(ByRef tbl() As OptionTable)

        Dim i As Integer
        For i = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Cells spans indexes 0 to 12 by 0 to 16, 221 integers in all.
    ''' </summary>
    Structure OptionTable '16個の項目
        Public Cells(,) As Integer 'iOPTと異動
        ''' <summary>
        ''' The Boolean is ignored; it only gives the structure a constructor that allocates a new
        ''' zeroed grid.
        ''' </summary>
        Public Sub New(reNew As Boolean)
            ReDim Cells(12, 16)
        End Sub
        ''' <summary>
        ''' ReDim Preserve allocates the grid when Cells is Nothing and keeps the values when it
        ''' already has these bounds; only the last dimension may change, so a grid whose first
        ''' dimension is not 13 makes it throw.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve Cells(12, 16)
        End Sub
    End Structure
    ''' <summary>
    ''' クラス情報テーブル
    ''' </summary>
    ''' <remarks></remarks>
    Structure tblClass
        Public lngColor As Integer  '表示色
        Public PrintOrder As Integer '印字順位
        Public intNum As Integer    '科目数

        Public strName As String
        Public strName1 As String
        Public strName2 As String

        Public strsCHOOL As String 'クラスのグレード
        Public intRoom As Integer
        Public intLEN As Integer

        Public iLock As Integer
        Public iOPT As OptionTable '授業時間情報

        Public optMASK As Integer

        'マスク ビット配列の定義
        'Bit０OFF　ON非レレバント提案

        Public strZoku1 As String
        Public strZoku2 As String
        Public strZoku3 As String
        Public strZoku4 As String

        Public Sub New(NewOpt As OptionTable)
            ReDim iOPT.Cells(12, 16)
            ' Copies the template into a fresh grid, so the record never shares NewOpt's array;
            ' NewOpt.Cells must be a two-dimensional array of at most 221 elements, copied in
            ' row-major order.
            Array.Copy(NewOpt.Cells, iOPT.Cells, NewOpt.Cells.Length)
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"

            intLEN = 1 'クラスの増加
            intRoom = 0
            ' Takes whatever SchoolFlag holds when the record is built; later changes to
            ' SchoolFlag do not reach it.
            strsCHOOL = SchoolFlag  '＝小・中・高・工学・文系
        End Sub

        ''' <summary>
        ''' Unlike the template constructor, names start empty and the grid starts zeroed.
        ''' </summary>
        Public Sub New(reNew As Boolean)
            strName = ""
            strName1 = ""
            strName2 = ""
            intLEN = 1 'クラスの増加
            intRoom = 0
            strsCHOOL = SchoolFlag  '＝小・中・高・工学・文系

            ReDim iOPT.Cells(12, 16)
        End Sub
        Public Sub Initialize()
            iOPT.Initialize()
        End Sub
        ''' <summary>
        ''' MemberwiseClone copies every field, strings by reference since they are immutable, then
        ''' the grid is replaced by its own clone so edits to the copy leave the source untouched;
        ''' iOPT.Cells must be allocated.
        ''' </summary>
        Public Function Clones() As tblClass
            Dim TCLS As tblClass = DirectCast(Me.MemberwiseClone(), tblClass)
            TCLS.iOPT.Cells = DirectCast(iOPT.Cells.Clone, Integer(,))
            Return TCLS
        End Function
    End Structure

    ''' <summary>
    ''' Only elements whose grid is Nothing are touched, so existing grids keep their bounds and
    ''' values.
    ''' </summary>
    Public Sub InitTbClass(ByRef tbl() As tblClass)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            If tbl(i).iOPT.Cells Is Nothing Then tbl(i).Initialize()
        Next
    End Sub
    ''' <summary>
    ''' Gives the same result as InitTbClass, using ReDim Preserve directly instead of Initialize.
    ''' </summary>
    Public Sub FixClass(ByRef tbl() As tblClass)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            If tbl(i).iOPT.Cells Is Nothing Then ReDim Preserve tbl(i).iOPT.Cells(12, 16)
        Next
    End Sub
    ''' <summary>
    ''' target arrives by value but its grid array is still the caller's, so the cloning inside is
    ''' what separates the result.
    ''' </summary>
    Public Function tClaClones(target As tblClass) As tblClass
        Return target.Clones
    End Function

    Structure tblLesson
        Public lngColor As Integer  '表示色
        Public PrintOrder As Integer '印字順位

        Public intNOCount As Integer
        Public int2PerDay As Integer
        Public int2DayRun As Integer    '連の指定が２コマ
        Public TwiceNoAfternoon As Integer

        Public intNum As Integer    '科目数

        Public strName As String
        Public strName1 As String
        Public strName2 As String

        Public strsCHOOL As String 'クラスのグレード
        Public intRoom As Integer
        Public intLEN As Integer
        Public iLock As Integer

        Public optMASK As Integer
        Public iOPT As OptionTable '授業時間情報

        'マスク ビット配列の定義
        'Bit０OFF　ON非レレバント提案

        Public strZoku1 As String
        Public strZoku2 As String
        Public strZoku3 As String


        ''' <summary>
        ''' Same template copy as tblClass, but SchoolFlag, intLEN and intRoom are not set here and
        ''' stay at their defaults.
        ''' </summary>
        Public Sub New(NewOpt As OptionTable)
            ReDim iOPT.Cells(12, 16)
            Array.Copy(NewOpt.Cells, iOPT.Cells, NewOpt.Cells.Length)
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
        End Sub

        ''' <summary>
        ''' Only the grid is allocated; every other field keeps its default.
        ''' </summary>
        Public Sub New(reNew As Boolean)
            ReDim iOPT.Cells(12, 16)
        End Sub

        Public Sub Initialize()
            iOPT.Initialize()
        End Sub

        Public Function Clones() As tblLesson
            Dim TMPLES As tblLesson = DirectCast(Me.MemberwiseClone(), tblLesson)
            TMPLES.iOPT.Cells = DirectCast(iOPT.Cells.Clone, Integer(,))
            Return TMPLES
        End Function
    End Structure

    ''' <summary>
    ''' Unlike InitTbClass, this calls Initialize on every element, so any existing grid must
    ''' already have a first dimension of 13.
    ''' </summary>
    Public Sub InitTbLesson(ByRef tbl() As tblLesson)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub
    ''' <summary>
    ''' Allocates only missing grids; existing ones are left as they are.
    ''' </summary>
    Public Sub FixLesson(ByRef tbl() As tblLesson)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            If tbl(i).iOPT.Cells Is Nothing Then ReDim Preserve tbl(i).iOPT.Cells(12, 16)
        Next
    End Sub
    Public Function tLesClones(target As tblLesson) As tblLesson
        Return target.Clones
    End Function

    Structure tblTeach
        Public lngColor As Integer  '表示色
        Public PrintOrder As Integer '印字順位
        Public intNum As Integer    '科目数
        Public strName As String
        Public strName1 As String
        Public strName2 As String
        Public strsCHOOL As String 'クラスのグレード
        Public intRoom As Integer
        Public intLEN As Integer
        Public iLock As Integer
        Public iOPT As OptionTable '授業時間情報


        Public optRENZOK As Integer
        Public optMAX As Integer
        Public optMASK As Integer

        Public opt1JKN As Integer        ''一日練習
        Public NextPeriodOption As Integer        ''－日おき
        Public optONAJ As Integer        ''おなじでもいい。

        Public strZoku1 As String
        Public strZoku2 As String
        Public strZoku3 As String
        Public strZoku4 As String
        Public strZoku5 As String
        Public strZoku6 As String

        Public Sub New(reNew As Boolean)
            ReDim iOPT.Cells(12, 16)
        End Sub
        Public Sub New(NewOpt As OptionTable)
            ReDim iOPT.Cells(12, 16)
            ' Cells ends up as a clone of NewOpt.Cells and takes NewOpt's bounds rather than a
            ' fixed 13 by 17, so unlike the class and lesson constructors no size limit applies;
            ' NewOpt.Cells must not be Nothing.
            iOPT.Cells = DirectCast(NewOpt.Cells.Clone, Integer(,))
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            strsCHOOL = SchoolFlag
            intLEN = 1
        End Sub
        Public Sub Initialize()
            iOPT.Initialize()
        End Sub

        Public Function Clones() As tblTeach
            Dim TMPTCH As tblTeach = DirectCast(Me.MemberwiseClone(), tblTeach)
            TMPTCH.iOPT.Cells = DirectCast(iOPT.Cells.Clone, Integer(,))
            Return TMPTCH
        End Function
    End Structure

    ''' <summary>
    ''' Initializes only elements whose grid is Nothing.
    ''' </summary>
    Public Sub InitTbTeach(ByRef tbl() As tblTeach)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            If tbl(i).iOPT.Cells Is Nothing Then tbl(i).Initialize()
        Next
    End Sub
    Public Sub FixTeach(ByRef tbl() As tblTeach)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            If tbl(i).iOPT.Cells Is Nothing Then ReDim Preserve tbl(i).iOPT.Cells(12, 16)
        Next
    End Sub

    ''' <summary>
    ''' Holds a position (Column, Row, Left, Top), a Sequence value and a flag array of 33
    ''' characters, indexes 0 to 32.
    ''' </summary>
    Public Structure CellFlags
        Public Column As Integer
        Public Row As Integer
        Public Left As Integer
        Public Top As Integer
        '授業数 文字列　ビット配列　11110001㊧の様に。
        Public FlagChars() As Char 'char型の配列が入っている

        Public Sequence As Integer

        ''' <summary>
        ''' Allocates 33 NUL characters; Initialize instead keeps existing characters and pads or
        ''' trims the array to 33.
        ''' </summary>
        Public Sub New(reNew As Boolean)
            ReDim FlagChars(32)
        End Sub
        Public Sub Initialize()
            ReDim Preserve FlagChars(32)
        End Sub

        ''' <summary>
        ''' Returns the position just past the last ChrW(&amp;H25CB) rather than a count of them:
        ''' with that character at indexes 0 to 3 and 7 the result is 8, and with none FindLastIndex
        ''' gives -1, so the result is 0; FlagChars must be allocated.
        ''' </summary>
        Public Function JFlgCount() As Integer
            Return Array.FindLastIndex(Of Char)(FlagChars, Function(cc As Char) cc = ChrW(&H25CB)) + 1
        End Function

        Public Function Clones() As CellFlags
            ' MemberwiseClone copies the four integers and Sequence; FlagChars is cloned, so the copy
            ' keeps its own character array.
            Dim RETC As CellFlags = DirectCast(Me.MemberwiseClone(), CellFlags)
            If FlagChars IsNot Nothing Then RETC.FlagChars = CType(FlagChars.Clone(), Char())
            Return RETC
        End Function

    End Structure

    ''' <summary>
    ''' Five parallel Short arrays of 33 elements each, plus the scalar numMAX.
    ''' </summary>
    Public Structure Counts
        Public numMAX As Integer
        Public LectureNumbers() As Short '授業数
        Public DayNumbers() As Short
        Public HourNumbers() As Short
        Public intHOPT() As Short '２コマ練習
        Public KamokuNumbers() As Short 'クラス数＝算出数

        Public Sub New(reNew As Boolean)
            ReDim LectureNumbers(32)
            ReDim DayNumbers(32)
            ReDim HourNumbers(32)
            ReDim intHOPT(32)
            ReDim KamokuNumbers(32)
        End Sub
        Public Sub Initialize()
            ReDim Preserve LectureNumbers(32)
            ReDim Preserve DayNumbers(32)
            ReDim Preserve HourNumbers(32)
            ReDim Preserve intHOPT(32)
            ReDim Preserve KamokuNumbers(32)
        End Sub
        ''' <summary>
        ''' Writes into this structure's own arrays, which must already exist and be at least as
        ''' long as target's; since structure copies share array references, every copy holding
        ''' these arrays sees the change.
        ''' </summary>
        Public Sub COPY(target As Counts)
            Me.numMAX = target.numMAX
            Array.Copy(target.LectureNumbers, 0, LectureNumbers, 0, target.LectureNumbers.Length)
            Array.Copy(target.DayNumbers, 0, DayNumbers, 0, target.DayNumbers.Length)
            Array.Copy(target.HourNumbers, 0, HourNumbers, 0, target.HourNumbers.Length)
            Array.Copy(target.intHOPT, 0, intHOPT, 0, target.intHOPT.Length)
            Array.Copy(target.KamokuNumbers, 0, KamokuNumbers, 0, target.KamokuNumbers.Length)
        End Sub
    End Structure
    ''' <summary>
    ''' Unlike COPY, this builds fresh 33-element arrays first, so the result shares nothing with
    ''' target; target arrays longer than 33 make Array.Copy throw.
    ''' </summary>
    Public Function tJYUClones(target As Counts) As Counts
        Dim TMPTJYU As New Counts(True)
        TMPTJYU.numMAX = target.numMAX
        Array.Copy(target.LectureNumbers, 0, TMPTJYU.LectureNumbers, 0, target.LectureNumbers.Length)
        Array.Copy(target.DayNumbers, 0, TMPTJYU.DayNumbers, 0, target.DayNumbers.Length)
        Array.Copy(target.HourNumbers, 0, TMPTJYU.HourNumbers, 0, target.HourNumbers.Length)
        Array.Copy(target.intHOPT, 0, TMPTJYU.intHOPT, 0, target.intHOPT.Length)
        Array.Copy(target.KamokuNumbers, 0, TMPTJYU.KamokuNumbers, 0, target.KamokuNumbers.Length)
        Return TMPTJYU
    End Function

    ''選択ダイアログ　選択科目テーブルの定義
    Public Sub InitTbGOUDO(ByRef tbl() As tblGOUDO)
        ' For a default element, Initialize allocates the grid, 51 flag entries with 33 characters
        ' each, the three name arrays and the counts.
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Holds up to 51 contained entries, indexes 0 to 50, each with a CellFlags and three names,
    ''' alongside one grid and one Counts.
    ''' </summary>
    Structure tblGOUDO
        Public lngColor As Integer
        Public PrintOrder As Integer '印字順位
        Public intNum As Integer  '選択数
        Public strName As String
        Public strName1 As String
        Public strName2 As String
        Public iLock As Integer
        Public iOPT As OptionTable '授業時間情報
        Public intCRLTMAX As Integer  '内包授業数
        ''' <summary>
        ''' The marshalling and VBFixedArray attributes describe a fixed 51-element layout; the
        ''' arrays themselves are still sized by New(True) or Initialize, both of which use 51
        ''' elements.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=51)> _
        <VBFixedArray(50)> _
            Public CellFlags() As CellFlags '　内包授業のパッキング位置
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=51)> _
        <VBFixedString(16)> _
        <VBFixedArray(50)> _
            Public JName() As String
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=51)> _
        <VBFixedString(16)> _
        <VBFixedArray(50)> _
            Public JName1() As String
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=51)> _
        <VBFixedString(16)> _
        <VBFixedArray(50)> _
            Public JName2() As String

        Public Counts As Counts


        Public Sub New(reNew As Boolean)
            iOPT = New OptionTable(True)
            ' 51 separate CellFlags values, each with its own 33-character array.
            CellFlags = New CellFlags() {
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True), New CellFlags(True),
                New CellFlags(True)}
            ReDim JName(50)
            ReDim JName1(50)
            ReDim JName2(50)
            ' Fills all 51 JName entries with 16 spaces, matching VBFixedString(16); JName1 and
            ' JName2 then receive the same string references, which is enough because strings are
            ' immutable.
            JName = Array.ConvertAll(JName, Function(str As String) New String(" "c, 16))
            Array.Copy(JName, JName1, JName.Length)
            Array.Copy(JName, JName2, JName.Length)
            Counts = New Counts(True)
        End Sub
        Public Sub Initialize()
            iOPT.Initialize()
            ' Elements added by ReDim Preserve have FlagChars set to Nothing; the loop at the end
            ' gives every element its 33-character array.
            ReDim Preserve CellFlags(50)

            ReDim Preserve JName(50)
            ReDim Preserve JName1(50)
            ReDim Preserve JName2(50)
            ' In VB, comparing a String to Nothing with = treats Nothing as an empty string, so
            ' both Nothing and "" entries become 16 spaces, while non-empty names are kept
            ' whatever their length.
            JName = Array.ConvertAll(JName, Function(strs As String)
                                                If strs = Nothing Then strs = "                "
                                                Return strs
                                            End Function)
            JName1 = Array.ConvertAll(JName1, Function(strs As String)
                                                  If strs = Nothing Then strs = "                "
                                                  Return strs
                                              End Function)
            JName2 = Array.ConvertAll(JName2, Function(strs As String)
                                                  If strs = Nothing Then strs = "                "
                                                  Return strs
                                              End Function)

            Counts.Initialize()
            Dim iCRLTMAX As Byte
            ' A Byte counter is enough for 0 to 50; each element's FlagChars is changed in place,
            ' keeping existing flags and allocating missing ones.
            For iCRLTMAX = 0 To 50
                ReDim Preserve CellFlags(iCRLTMAX).FlagChars(32)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Single entry with one grid, one CellFlags and one Counts; its names are kept at widths of
    ''' 16, 16 and 8 characters.
    ''' </summary>
    Public Structure LectureRecord
        Public lngColor As Integer
        Public intNum As Integer  '授業数
        Public strName As String
        Public strName1 As String
        Public strName2 As String
        Public iLock As Integer
        Public iOPT As OptionTable
        Public CellFlags As CellFlags '　内包授業のパッキング位置
        Public Counts As Counts


        Public Sub New(reNew As Boolean)
            ReDim iOPT.Cells(12, 16)
            Counts = New Counts(True)
            CellFlags = New CellFlags(True)
            strName = New String(" "c, 16)
            strName1 = New String(" "c, 16)
            strName2 = New String(" "c, 8)
        End Sub
        ''' <summary>
        ''' Repairs a record with Nothing members, allocating what is missing while keeping existing
        ''' grid values, flags and counts.
        ''' </summary>
        Public Sub Initialize()
            iOPT.Initialize()
            Counts.Initialize()
            ReDim Preserve CellFlags.FlagChars(32)
            If strName Is Nothing Then
                strName = New String(" "c, 16)
            Else
                ' PadRight only lengthens: "ab" becomes "ab" plus 14 spaces, while a name longer
                ' than 16 characters is kept whole, not cut.
                strName = strName.PadRight(16)
            End If
            If strName1 Is Nothing Then
                strName1 = New String(" "c, 16)
            Else
                strName1 = strName1.PadRight(16)
            End If
            If strName2 Is Nothing Then
                strName2 = New String(" "c, 8)
            Else
                strName2 = strName2.PadRight(8)
            End If
        End Sub

        ''' <summary>
        ''' Deep copy: the grid is cloned when present, CellFlags.Clones gives the copy its own flag
        ''' array, and tJYUClones gives it fresh count arrays; the Counts arrays must exist and fit
        ''' in 33 elements.
        ''' </summary>
        Public Function Clones() As LectureRecord
            Dim TMPJYG As LectureRecord = DirectCast(Me.MemberwiseClone(), LectureRecord)
            If iOPT.Cells IsNot Nothing Then TMPJYG.iOPT.Cells = CType(iOPT.Cells.Clone(), Integer(,))
            TMPJYG.CellFlags = CellFlags.Clones()
            TMPJYG.Counts = tJYUClones(Counts)
            Return TMPJYG
        End Function

    End Structure
    Public Function tJYUGYOClones(target As LectureRecord) As LectureRecord
        Return target.Clones
    End Function


    'PRT時のコマの配置表の成分
    Structure tblINDH
        ''' <summary>
        ''' Each array holds 11 Shorts, indexes 0 to 10.
        ''' </summary>
        <VBFixedArray(10)> Public intNum() As Short
        <VBFixedArray(10)> Public KamokuNumbers() As Short
        Public Sub Initialize()
            ReDim Preserve intNum(10)
            ReDim Preserve KamokuNumbers(10)
        End Sub
    End Structure

    Structure tblINDH2
        <VBFixedArray(10)> Public LectureNumbers() As Short
        <VBFixedArray(10)> Public intHOPT() As Byte
        ''' <summary>
        ''' These scalar fields are not touched by SlotGridBad.Initialize, so existing cells keep
        ''' their values.
        ''' </summary>
        Public iBADCount As Short
        Public BadFlag1 As Short
        Public BadFlag2 As Short
        Public BadFlag3 As Short
        Public BadFlag4 As Short
        Public BadFlag5 As Short
        Public Sub Initialize()
            ReDim Preserve LectureNumbers(10)
            ReDim Preserve intHOPT(10)
        End Sub
    End Structure
    'PRT時のコマレイアウトテーブル
    Structure SlotGrid
        ''' <summary>
        ''' One tblINDH per cell of a 13 by 17 grid, the same bounds as OptionTable.
        ''' </summary>
        Public Slots(,) As tblINDH
        Public Sub Initialize()
            ReDim Preserve Slots(12, 16)
            ' Every cell, new or existing, gets fresh zeroed arrays, so Initialize clears all
            ' per-cell numbers while keeping the grid array itself.
            For eINI = 0 To 12
                For eINI2 = 0 To 16
                    Slots(eINI, eINI2).intNum = New Short(10) {}
                    Slots(eINI, eINI2).KamokuNumbers = New Short(10) {}
                Next
            Next
        End Sub
    End Structure
    Structure SlotGridBad
        Public Slots(,) As tblINDH2
        ''' <summary>
        ''' As in SlotGrid, each cell's arrays are replaced with zeroed ones, but for existing cells
        ''' iBADCount and the BadFlag fields survive through ReDim Preserve.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve Slots(12, 16)
            For eINI = 0 To 12
                For eINI2 = 0 To 16
                    Slots(eINI, eINI2).LectureNumbers = New Short(10) {}
                    Slots(eINI, eINI2).intHOPT = New Byte(10) {}
                Next
            Next
        End Sub
    End Structure


    ''' <summary>
    ''' Calls Initialize in place on each element, keeping existing counts and allocating missing
    ''' arrays at 33 elements.
    ''' </summary>
    Public Sub InitTbJYU(ByRef tbl() As Counts)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Pads names and allocates missing members of each record in place, without clearing existing
    ''' values.
    ''' </summary>
    Public Sub InitLectureTable(ByRef tbl() As LectureRecord)
        Dim i As Integer
        For i = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub
    ''' <summary>
    ''' Both arrays end up fully initialized either way; equal lengths let one loop handle both, and
    ''' unequal lengths get separate loops, so the two arrays need not match.
    ''' </summary>
    Public Sub InitTbINand2(ByRef tbl() As SlotGrid, ByRef tbl2() As SlotGridBad)
        Dim i As Integer
        If tbl.Length = tbl2.Length Then
            For i = 0 To tbl.Length - 1
                tbl(i).Initialize()
                tbl2(i).Initialize()
            Next
        Else
            For i = 0 To tbl.Length - 1
                tbl(i).Initialize()
            Next
            For i = 0 To tbl2.Length - 1
                tbl2(i).Initialize()
            Next
        End If
    End Sub

End Module

#End Region
