' Declares the timetable program's shared state as public module fields, such as file-dialog
' filters, window positions, option flags and the data tables, along with the structures those
' tables are built from. Structures that hold arrays get them in one of three ways: from a
' constructor taking a Boolean, from Initialize, which uses ReDim Preserve to allocate missing
' arrays or pad them to fixed bounds while keeping their values, or from Clones, which copies
' nested arrays so a copy shares none with its source. The InitTb and Fix helpers apply Initialize
' or ReDim to every element of a table in place, which must happen before most Clones and copy
' calls because those read the arrays without checking for Nothing. tblGOUDO converts between its
' 51-slot row arrays and separate tblJYUGYO records. The tblIN and tblIN2 grids walk their cells
' with the module counters eINI and eINI2.
Option Strict Off
Option Explicit On
Module 定義
    '/////////////////////////////
    'グローバル定数設定
    Public Const gconstMyName As String = "サクラのＡＩ時間割  帯スライドツール "
    Public Const gcsHelpFileName As String = "cyvibex.hlp"
    ''' <summary>
    ''' Both stay Nothing until some caller assigns them.
    ''' </summary>
    Public PRCHelp As System.Diagnostics.Process
    Public PINFHelp As System.Diagnostics.ProcessStartInfo
    Public GstrNameOfHelpP As String
    Public SViewFLG As Short
    '''''''''''''''''''''''''
    'ファイル名生成用フィルター定数
    '
    Public Const gconstFileoutFilter0 As String = "すべてのファイル (*.*)|*.*"
    ''' <summary>
    ''' Each filter string is a description and a wildcard pattern separated by a bar, the form the
    ''' Filter property of the .NET file dialogs takes, and several can be joined with further bars
    ''' to offer more than one choice.
    ''' </summary>
    Public Const gconstFileoutFilter1 As String = "以前の時間割データ (*.idd)|*.idd"      '旧版の時間割データ
    Public Const gconstFileoutFilter2 As String = "時間割データ (*.ide)|*.ide"    '2004 .ide 基本＋教員内容 、2005 .ide 基本＋教員＋クラス＋講師内容
    Public Const gconstFileoutFilter3 As String = "授業簡単設定データ (*.idx)|*.idx"     '.idx 授業データの簡略データファイル
    Public Const gconstFileoutFilter4 As String = "テキストデータ (*.txt)|*.txt"         ' .txt データテキスト形式
    Public Const gconstFileoutFilter8 As String = "CSV形式データ (*.csv)|*.csv"
    Public Const gconstFileoutFilter15 As String = "HTML形式データ (*.htm)|*.htm"           'HTML出力用  スライドツールでは使用しない（すべてhtml)    (Ver19.3.3.16より)
    Public Const gconstFileoutFilter16 As String = "HTML形式データ (*.html)|*.html"          'HTML出力用　（標準） (ver19.3.3.16より)
    Public gstrHTMLSize As String
    Public gstrHTMLHome As String
    ''
    '   表示位置・大きさ
    ''
    Public ViewXFC As Integer
    Public ViewYFC As Integer
    Public ViewXFC2 As Integer
    Public ViewYFC2 As Integer
    Public ViewXFR As Integer
    Public ViewYFR As Integer
    Public ViewXFL As Integer
    Public ViewYFL As Integer
    Public ViewXFT As Integer
    Public ViewYFT As Integer
    Public ViewXFT2 As Integer
    Public ViewYFT2 As Integer
    Public ViewXFTV As Integer
    Public ViewYFTV As Integer
    ''
    Public ViewXpC As Integer
    Public ViewYpC As Integer
    Public ViewXpC2 As Integer
    Public ViewYpC2 As Integer
    Public ViewXpR As Integer
    Public ViewYpR As Integer
    Public ViewXpL As Integer
    Public ViewYpL As Integer
    Public ViewXpT As Integer
    Public ViewYpT As Integer
    Public ViewXpT2 As Integer
    Public ViewYpT2 As Integer
    Public ViewXpTV As Integer
    Public ViewYpTV As Integer
    Public ViewSXPic As Integer
    Public ViewSYPic As Integer
    Public MojFLGC As Short
    Public MojFLGR As Short
    Public MojFLGL As Short
    Public MojFLGT As Short
    Public BackFLG As Short
    Public sinkiMODE As Short '通常は０　新規にデータを作成したら１にする。データを読み込めば０にする
    ''
    ''
    '教員統合用
    ''
    Public fCNTitle As String
    Public fCNOldName As String
    Public fCNNewName As String
    Public fCNWidth As Integer
    Public sintNum As Short
    ''
    'RECENT用
    ''''''''''''''''''''''''''''''''''''''''''''''''
    Public giRecentNumber As Short
    Public giRecentNumMAX As Short
    ''システムモード設定
    Public gintModeFLG As Short
    Public gintModeBAK As Short
    Public gintUpdateFlg As Short
    '並べ替えようのフラグ
    Public gintCHUDAN As Short
    Public iCHUDAN As Short
    '作業に入ってから行ったどうかのフラグ
    Public gflgDO As Short
    '編集用ファイルレイアウト
    Public gstrDataFileName As String
    Public gstrDataPathName As String
    Public gstrGetFile As String
    Public gstrGetPath As String
    Public gstrDESTPATH As String
    Public gstrGName As String

    ' AuEXE 計画業務データ用
    Public gintHiruyasumi As Short  '休憩時間判定
    Public gstrJName As String
    Public gintDAME As Short
    Public gintDay As Short
    Public gintHour As Short
    Public gintMAX As Short                                 ' 教員・クラス・講師    授業人数＝２ 同時限数　＝４
    'choice         選択フラグ
    Public gintKihon As tbl1416
    Public gintMASK As tbl1416
    Public gintTeachMASK As Short
    Public gintOPTKamMAX As Short
    Public gintSIKO As Short
    Public gintABC As Short
    Public gintONAJI As Short
    Public gintONAJIJS As Short
    Public gintOPTMAX As Short
    Public gintOPTREN As Short
    Public gintOPTRENBRK As Short
    Public gintOPTGOZEN As Short
    Public gintOPTYOKO As Short
    Public gintRENDO As Short
    Public gintTEIAN As Short
    Public gintOPTCHO As Short
    Public gintTEIANV As Short
    Public gintOSIDASI As Short
    Public gintSINTYOK As Short
    Public gintOPT1JKN As Short
    Public gintOPT1JKI As Short
    Public gintJOHOV As Short
    Public gintAutoNUM As Short                             ' NO　ナンバーで作る・ユーザー入力 (ver12.1.0.1より)
    Public gintSSName As Short                              ' 省略名称作成 (ver12.2.0.1より)　ＯＮ
    Public gintOPTMAdd As Short
    Public gintOPTMSAdd As Short
    Public gintOPTMdbl As Short
    Public gintOPTDbl As Short
    Public gintOPTMC As Short
    Public gintOPTMR As Short
    Public gintOPTML As Short
    Public gintOPTMT As Short
    '----
    Public gintClass As Short
    Public gintLesson As Short
    Public gintRoom As Short                                '場所    計画業務データからの追加情報
    Public gintTeach As Short
    Public gintSJyugyo As Short
    Public gintJyugyo As Short
    Public gintKOMA As Integer
    Public gintNOKORI As Integer
    Public gintNOKORISJ As Integer
    Public gintMatteFLG As Short
    Public gSavedDate As System.DateTime
    Public gSavedTime As System.DateTime
    ''' <summary>
    ''' These tables are dynamic arrays that stay Nothing until a ReDim; the InitTb and Fix helpers
    ''' below walk them by Length, so they must be allocated first or Length fails on Nothing.
    ''' </summary>
    Public Class_Renamed() As tblClass
    Public Room() As tblClass
    Public Lesson() As tblLesson
    Public Teach() As tblTeach
    Public Sentaku() As tblGOUDO
    Public JUGYO() As tblJYUGYO
    Public InClass() As tblIN
    Public InClass2() As tblIN2
    Public InRoom() As tblIN
    Public InRoom2() As tblIN2
    Public InLesson() As tblIN
    Public InLesson2() As tblIN2
    Public InTeach() As tblIN
    Public InTeach2() As tblIN2
    Public HnClass() As tblIN
    Public HnClass2() As tblIN2
    Public HnRoom() As tblIN
    Public HnRoom2() As tblIN2
    Public HnTeach() As tblIN
    Public HnTeach2() As tblIN2
    Public intHnClass As Short
    Public intHnRoom As Short
    Public intHnTeach As Short
    ''' <summary>
    ''' These keep default values, with every number zero and every string and array Nothing, until
    ''' something assigns them.
    ''' </summary>
    Public NullClass As tblClass
    Public NullLesson As tblLesson
    Public NullTeach As tblTeach
    Public NulltblIN As tblIN
    Public NulltblIN2 As tblIN2
    Public NullJUGYO As tblJYUGYO
    Public NullSENTAKU As tblGOUDO
    Public NullCRLT As tblCRLT
    'シリアル番号
    Private IniE As Integer
    Public gintFRAME As Short
    Public gintObiStart As Short
    Public gintObiDay As Short
    Public gintObiHour As Short
    Public gintEnableFLG As Short

    ''' <summary>
    ''' Each call goes through the array slot itself, so the ReDim reaches the stored structure and
    ''' not a copy; an empty array leaves the loop without work.
    ''' </summary>
    Public Sub InitTb1416(ByRef tbl() As tbl1416)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            tbl(ittt).Initialize()
        Next
    End Sub
    ''' <summary>
    ''' Wraps one Integer grid with indices 0..12 and 0..16, which is 13 × 17 = 221 cells. The
    ''' Boolean given to New is not read; it only gives the structure a constructor, and that
    ''' constructor allocates a zeroed grid.
    ''' </summary>
    Structure tbl1416
        Dim iNM(,) As Integer

        Public Sub New(ByVal reNew As Boolean)
            ReDim iNM(12, 16)
        End Sub
        ''' <summary>
        ''' ReDim Preserve allocates the grid when iNM is Nothing and otherwise keeps every value;
        ''' only the last dimension may change under Preserve, so an existing grid whose first upper
        ''' bound is not 12 makes it throw.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve iNM(12, 16)
        End Sub
    End Structure
    ''' <summary>
    ''' Pairs a Short grid with a tblOriginDH grid of the same 13 × 17 shape; VBFixedArray gives the
    ''' shape VB file I/O expects, and Initialize sizes both grids together so they stay matched.
    ''' </summary>
    Structure tbl1416C
        <VBFixedArray(12, 16)> Dim iNM(,) As Short
        <VBFixedArray(12, 16)> Dim orgnDH(,) As tblOriginDH
        Public Sub Initialize()
            ReDim Preserve iNM(12, 16)
            ReDim Preserve orgnDH(12, 16)
        End Sub
    End Structure
    ''' <summary>
    ''' Only entries whose grid is still Nothing are initialized, so rows that already hold a grid
    ''' keep it as it is, whatever its bounds.
    ''' </summary>
    Public Sub InitTbClass(ByRef tbl() As tblClass)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            If tbl(ittt).iOPT.iNM Is Nothing Then
                tbl(ittt).Initialize()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Gives the same result as InitTbClass for the same entries, using a direct ReDim on the
    ''' nested field; the ByRef array lets the change land in the caller's table.
    ''' </summary>
    Public Sub FixClass(ByRef tbl() As tblClass)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            If tbl(ittt).iOPT.iNM Is Nothing Then
                ReDim Preserve tbl(ittt).iOPT.iNM(12, 16)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lets code that holds only a value take a deep copy; the work is done in tblClass.Clones.
    ''' </summary>
    Public Function tClaClones(ByVal target As tblClass) As tblClass
        tClaClones = target.Clones

    End Function
    ''' <summary>
    ''' Record used by both the Class_Renamed and Room tables: colour, print order, data row, three
    ''' names, school name, a lock flag, several 所属 strings and the option grid iOPT.
    ''' </summary>
    Public Structure tblClass
        Dim lngColor As Integer          '表示色            used
        Dim intPRTJun As Integer '印刷順               used
        Dim intNum As Integer          'データ行                   used
        Dim strName As String          'コード名称                used
        Dim strName1 As String          '短縮名
        Dim strName2 As String          'ふりがな
        Public strsCHOOL As String          '校  舎  名
        Dim intRoom As Integer          '場所　データ行（エクセルコード）       used (Added ver14.3.11.09)
        Dim intLEN As Integer

        Dim iLock As Integer    ' ロックフラグ
        ''' <summary>
        ''' Copies NewOpt's values into a new 13 × 17 grid rather than sharing NewOpt's array.
        ''' Array.Copy walks both grids in row-major order, so a source of the same shape maps cell
        ''' for cell, while a larger source or a Nothing grid throws. A new row gets 新規 in all three
        ''' name fields, intLEN 1 and the school name currently in gstrGakkoFLG, so that field must
        ''' be set first.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            ReDim iOPT.iNM(12, 16)
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)

            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            intLEN = 1
            intRoom = 0
            strsCHOOL = gstrGakkoFLG
        End Sub

        ''' <summary>
        ''' Allocates only the grid; every other field keeps its default of zero or Nothing.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim iOPT.iNM(12, 16)

        End Sub
        Public iOPT As tbl1416
        Dim optMASK As Integer
        Dim strZoku1 As String ' 所属1
        Dim strZoku2 As String ' 所属2
        Dim strZoku3 As String ' 所属3
        Dim strZoku4 As String ' 所属4

        Public Sub Initialize()
            iOPT.Initialize()
        End Sub
        ''' <summary>
        ''' MemberwiseClone copies the numbers and string references, which is enough because
        ''' strings cannot change, but both records would still point at one grid; cloning iNM gives
        ''' the copy its own. iOPT.iNM must already be allocated, or the Clone call fails on
        ''' Nothing.
        ''' </summary>
        Public Function Clones() As tblClass
            Dim RETC As tblClass
            RETC = Me.MemberwiseClone
            RETC.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Return RETC
        End Function

    End Structure
    ''' <summary>
    ''' Unlike InitTbClass, this calls Initialize on every entry; ReDim Preserve keeps the values in
    ''' any grid that is already present.
    ''' </summary>
    Public Sub InitTbLesson(ByRef tbl() As tblLesson)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            tbl(ittt).Initialize()
        Next
    End Sub
    Public Sub FixLesson(ByRef tbl() As tblLesson)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            If tbl(ittt).iOPT.iNM Is Nothing Then
                ReDim Preserve tbl(ittt).iOPT.iNM(12, 16)
            End If
        Next
    End Sub
    Public Function tLesClones(ByVal target As tblLesson) As tblLesson
        tLesClones = target.Clones
    End Function
    ''' <summary>
    ''' Record for the Lesson table, with the same names, lock flag and grid as tblClass plus the
    ''' counters intNOCount, int2PerDay, int2DayRun and int2NoAFTN, which this module only declares.
    ''' </summary>
    Public Structure tblLesson
        Dim lngColor As Integer          '表示色            used
        Dim intPRTJun As Integer '印刷順               used

        Dim intNOCount As Integer '                     used ver23.1.5.1
        Dim int2PerDay As Integer '                     used ver23.1.5.1
        Dim int2DayRun As Integer '                     used ver23.1.5.1
        Dim int2NoAFTN As Integer '                     used ver23.1.5.1

        Dim intNum As Integer          'データ行                   used
        Dim strName As String          'コード名称                used
        Dim strName1 As String          '短縮名
        Dim strName2 As String          'ふりがな
        Public strsCHOOL As String          '校  舎  名
        Dim intRoom As Integer          '場所　データ行（エクセルコード）       used (Added ver14.3.11.09)
        Dim intLEN As Integer
        Dim iLock As Integer    ' ロックフラグ
        '' 講師ｵﾌﾟｼｮﾝデータ/////////////
        Dim optMASK As Integer

        Public iOPT As tbl1416

        ''' <summary>
        ''' Uses the same copy rule as tblClass.New, but intLEN, intRoom and strsCHOOL keep their
        ''' defaults, so a lesson created this way has strsCHOOL set to Nothing.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            ReDim iOPT.iNM(12, 16)
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)

            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
        End Sub
        Public Sub New(ByVal reNew As Boolean)
            ReDim iOPT.iNM(12, 16)
        End Sub
        Dim strZoku1 As String ' 所属1
        Dim strZoku2 As String ' 所属2
        Dim strZoku3 As String ' 所属3

        Public Sub Initialize()
            iOPT.Initialize()

        End Sub
        Public Function Clones() As tblLesson
            Dim RETL As tblLesson
            RETL = Me.MemberwiseClone
            RETL.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Return RETL
        End Function

    End Structure
    ''' <summary>
    ''' Initializes only entries whose grid is Nothing, the same as InitTbClass does for classes.
    ''' </summary>
    Public Sub InitTbTeach(ByRef tbl() As tblTeach)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            If tbl(ittt).iOPT.iNM Is Nothing Then
                tbl(ittt).Initialize()
            End If
        Next
    End Sub
    Public Sub FixTeach(ByRef tbl() As tblTeach)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            If tbl(ittt).iOPT.iNM Is Nothing Then
                ReDim Preserve tbl(ittt).iOPT.iNM(12, 16)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Record for the Teach table; besides the common fields it carries six option integers and six
    ''' 所属 strings, none of which this module reads.
    ''' </summary>
    Public Structure tblTeach
        Dim lngColor As Integer          '表示色            used
        Dim intPRTJun As Integer '印刷順               used
        Dim intNum As Integer          'データ行                   used
        Dim strName As String          'コード名称                used
        Dim strName1 As String          '短縮名
        Dim strName2 As String          'ふりがな
        Public strsCHOOL As String          '校  舎  名
        Dim intRoom As Integer          '場所　データ行（エクセルコード）
        Dim intLEN As Integer
        Dim iLock As Integer    ' ロックフラグ
        Public iOPT As tbl1416
        Dim optRENZOK As Integer
        Dim optMAX As Integer
        Dim optMASK As Integer
        Dim opt1JKN As Integer
        Dim optNJKN As Integer
        Dim optONAJ As Integer
        Dim strZoku1 As String ' 所属1
        Dim strZoku2 As String ' 所属2
        Dim strZoku3 As String ' 所属3
        Dim strZoku4 As String ' 所属4
        Dim strZoku5 As String ' 所属5
        Dim strZoku6 As String ' 所属6
        Public Sub New(ByVal reNew As Boolean)
            ReDim iOPT.iNM(12, 16)
        End Sub
        ''' <summary>
        ''' Here the grid comes from NewOpt.iNM.Clone, so the new record takes NewOpt's bounds
        ''' instead of the fixed 13 × 17 that the tblClass constructor enforces; a Nothing source
        ''' throws. intRoom stays zero.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            ReDim iOPT.iNM(12, 16)
            iOPT.iNM = CType(NewOpt.iNM.Clone, Integer(,))
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            strsCHOOL = gstrGakkoFLG
            intLEN = 1
        End Sub
        Public Sub Initialize()
            iOPT.Initialize()
        End Sub
        Public Function Clones() As tblTeach
            Dim RETT As tblTeach
            RETT = Me.MemberwiseClone
            RETT.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Return RETT
        End Function
    End Structure
    ''
    Public Structure tblCRLT
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim jFlg() As Char
        Dim intSQ As Integer
        Public Sub New(ByVal reNew As Boolean)
            ReDim jFlg(32)
        End Sub
        Public Sub Initialize()
            ReDim Preserve jFlg(32)
        End Sub
        ''' <summary>
        ''' Returns one past the index of the last ○ in jFlg, not the number of ○ marks. With ○ at
        ''' indices 0 and 4 it returns 5; with no ○, FindLastIndex gives -1 and the result is 0.
        ''' jFlg must be allocated.
        ''' </summary>
        Public Function JFlgCount() As Integer
            Return Array.FindLastIndex(jFlg, Function(cc As Char) cc = "○"c) + 1
        End Function
        Public Function Clones() As tblCRLT
            Dim RETC As tblCRLT
            ' MemberwiseClone does not copy the jFlg array, so it is cloned next and the clone
            ' and the source each keep their own array.
            RETC = Me.MemberwiseClone
            If Me.jFlg IsNot Nothing Then RETC.jFlg = CType(Me.jFlg.Clone, Char())
            Return RETC
        End Function
    End Structure
    ''' <summary>
    ''' Five parallel Short arrays of 33 slots each (0..32) that share one position index, with
    ''' numMAX as a count; ConvertToJyugyo fills positions 1..numMAX and leaves position 0 alone.
    ''' </summary>
    Public Structure tblJYU
        Dim numMAX As Integer
        Dim intJnum() As Short
        Dim intDnum() As Short
        Dim intHnum() As Short
        Dim intHOPT() As Short
        Dim intKnum() As Short
        Public Sub New(ByVal reNew As Boolean)
            ReDim intJnum(32)
            ReDim intDnum(32)
            ReDim intHnum(32)
            ReDim intHOPT(32)
            ReDim intKnum(32)

        End Sub
        Public Sub Initialize()
            ReDim Preserve intJnum(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intHOPT(32)
            ReDim Preserve intKnum(32)
        End Sub
        ''' <summary>
        ''' Copies element values into Me's existing arrays, so Me does not take over target's
        ''' arrays. Me's arrays must be allocated and at least as long as target's, and target's
        ''' arrays must not be Nothing.
        ''' </summary>
        Public Sub COPY(ByVal target As tblJYU)
            Me.numMAX = target.numMAX
            Array.Copy(target.intJnum, 0, intJnum, 0, target.intJnum.Length)
            Array.Copy(target.intDnum, 0, intDnum, 0, target.intDnum.Length)
            Array.Copy(target.intHnum, 0, intHnum, 0, target.intHnum.Length)
            Array.Copy(target.intHOPT, 0, intHOPT, 0, target.intHOPT.Length)
            Array.Copy(target.intKnum, 0, intKnum, 0, target.intKnum.Length)

            Exit Sub

        End Sub

    End Structure
    '

    Public Structure tblGOUDO
        ''' <summary>
        ''' Record holding rows of lessons in parallel arrays. CRLT, JName, JName1 and JName2 each
        ''' have 51 slots (0..50), matching MarshalAs SizeConst 51 and VBFixedArray(50), and
        ''' VBFixedString(16) fixes each name at 16 characters for VB file I/O. The conversion
        ''' methods below start at row 1.
        ''' </summary>
        Dim lngColor As Integer          '表示色            used
        Dim intPRTJun As Integer '印刷順               used

        Dim intNum As Integer          'データ行                   used
        Dim strName As String          'コード名称                used
        Dim strName1 As String          '短縮名
        Dim strName2 As String          'ふりがな
        Dim iLock As Integer    ' ロックフラグ

        Public iOPT As tbl1416

        ''' <summary>
        ''' Highest row in use; ConvertFromJyugyo can raise it but never lowers it.
        ''' </summary>
        Dim intCRLTMAX As Integer    ' > intLIMIT

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=51), VBFixedArray(50)>
        Public CRLT() As tblCRLT    ' > intLIMIT

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=51), VBFixedString(16), VBFixedArray(50)>
        Dim JName() As String                '授業名称
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=51), VBFixedString(16), VBFixedArray(50)>
        Dim JName1() As String                '授業名称
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=51), VBFixedString(16), VBFixedArray(50)>
        Dim JName2() As String                '授業名称
        Dim JYU As tblJYU                    '時間・人数・割当指定
        ''' <summary>
        ''' Builds all 51 CRLT entries, each with a 33-slot jFlg, and sets every JName slot to 16
        ''' spaces before copying those into JName1 and JName2. The lambda ignores its argument, so
        ''' whatever ReDim left in each slot is replaced.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            iOPT = New tbl1416(True)
            CRLT = New tblCRLT() {New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                                  New tblCRLT(True)}
            ReDim JName(50)
            ReDim JName1(50)
            ReDim JName2(50)
            JName = Array.ConvertAll(Of String, String)(JName, Function(str As String) New String(" "c, 16))

            Array.Copy(JName, JName1, JName.Length)
            Array.Copy(JName, JName2, JName.Length)
            JYU = New tblJYU(True)
        End Sub
        ''' <summary>
        ''' Brings a record whose arrays may be missing or short up to the shape New gives, without
        ''' losing existing values. Each array is padded to 51 slots, names that are Nothing or
        ''' empty become 16 spaces, and every CRLT entry gets a 33-slot jFlg. VB's = treats Nothing
        ''' and an empty string as equal, so both are caught; any other name keeps its own length.
        ''' </summary>
        Public Sub Initialize()
            Dim cc As Byte
            iOPT.Initialize()
            ReDim Preserve CRLT(50)
            ReDim Preserve JName(50)
            ReDim Preserve JName1(50)
            ReDim Preserve JName2(50)
            JName = Array.ConvertAll(Of String, String)(JName, Function(strs As String)
                                                                   If strs = Nothing Then
                                                                       strs = "                "
                                                                   End If
                                                                   Return strs
                                                               End Function)
            JName1 = Array.ConvertAll(Of String, String)(JName1, Function(strs As String)
                                                                     If strs = Nothing Then
                                                                         strs = "                "
                                                                     End If
                                                                     Return strs
                                                                 End Function)
            JName2 = Array.ConvertAll(Of String, String)(JName2, Function(strs As String)
                                                                     If strs = Nothing Then
                                                                         strs = "                "
                                                                     End If
                                                                     Return strs
                                                                 End Function)
            JYU.Initialize()
            ' CRLT(cc) is an array element, so ReDim Preserve on its jFlg field changes the stored
            ' entry and not a copy.
            For cc = 0 To 50
                ReDim Preserve CRLT(cc).jFlg(32)
            Next
        End Sub
        ''' <summary>
        ''' Copies every nested array: the grid, each CRLT entry through tblCRLT.Clones, the three
        ''' name arrays, and JYU through tJYUClones, so editing the copy never alters the source.
        ''' iOPT.iNM, CRLT, the name arrays and JYU's arrays must all be allocated, as they are
        ''' after New or Initialize.
        ''' </summary>
        Public Function Clones() As tblGOUDO
            Dim RETG As tblGOUDO

            RETG = Me.MemberwiseClone
            RETG.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            ' Each entry goes through tblCRLT.Clones, so the array of entries is new and each jFlg
            ' array is copied as well.
            RETG.CRLT = Array.ConvertAll(Of tblCRLT, tblCRLT)(CRLT, Function(fcrlt As tblCRLT)
                                                                       Return fcrlt.Clones
                                                                   End Function)
            RETG.JName = CType(Me.JName.Clone, String())
            RETG.JName1 = CType(Me.JName1.Clone, String())
            RETG.JName2 = CType(Me.JName2.Clone, String())

            RETG.JYU = tJYUClones(Me.JYU)

            Return RETG

        End Function
        ''' <summary>
        ''' Turns rows FromIndex..ToIndex into separate tblJYUGYO records, each with its own copy of
        ''' the row's CRLT and names. The range check runs before a FromIndex of 0 is moved to 1,
        ''' and because FromIndex is ByRef the caller sees that change. FromIndex 0 with ToIndex 3
        ''' passes the check, FromIndex becomes 1, and three records for rows 1..3 come back; 0 with
        ''' 0 returns an empty array. ToIndex below FromIndex returns Nothing.
        ''' </summary>
        Public Function ConvertToJyugyo(ByRef FromIndex As Short, ByVal ToIndex As Short) As tblJYUGYO()
            Dim RETJs() As tblJYUGYO
            Dim cc As Short
            If ToIndex - FromIndex < 0 Then
                Return Nothing
            End If
            If FromIndex = 0 Then
                FromIndex = 1
            End If
            ReDim RETJs(ToIndex - FromIndex)
            ' The lambda takes no argument, which VB's relaxed delegate conversion allows, so each
            ' empty slot from ReDim is replaced by a record built with New(True).
            RETJs = Array.ConvertAll(Of tblJYUGYO, tblJYUGYO)(RETJs, Function() New tblJYUGYO(True))

            For ii As Short = FromIndex To ToIndex
                RETJs(cc).CRLT = Me.CRLT(ii).Clones
                RETJs(cc).JYU.numMAX = Me.JYU.numMAX
                ' For positions 1..numMAX, intJnum and intKnum are set to the position and intHOPT
                ' to 10; these are the only JYU arrays filled here, and numMAX must not exceed 32,
                ' their last index.
                For jj As Short = 1 To Me.JYU.numMAX
                    RETJs(cc).JYU.intHOPT(jj) = 10
                    RETJs(cc).JYU.intJnum(jj) = jj
                    RETJs(cc).JYU.intKnum(jj) = jj
                Next
                RETJs(cc).strName = Me.JName(ii)
                RETJs(cc).strName1 = Me.JName1(ii)
                RETJs(cc).strName2 = Me.JName2(ii)
                cc += 1
            Next

            Return RETJs
        End Function
        ''' <summary>
        ''' Writes the records back into rows starting at FromIndex, where 0 or below means 1,
        ''' taking only the names and a copy of CRLT from each record; their iOPT and JYU are not
        ''' stored. The guard compares FromIndex plus the record count with 50 and, if that is
        ''' exceeded, shows a message and returns before any row changes. For example, FromIndex 1
        ''' with 49 records gives 50 and fills rows 1..49, while 50 records give 51 and are refused.
        ''' </summary>
        Public Sub ConvertFromJyugyo(ByRef JArray() As tblJYUGYO, ByVal FromIndex As Integer)

            If FromIndex > 0 Then
            Else
                FromIndex = 1
            End If

            If FromIndex + JArray.Length > 50 Then
                MsgBox("選択授業は50行までしか登録できません。選択授業の変更を中止します。")
                Exit Sub
            End If
            Dim cc As Short = FromIndex
            For Each JR As tblJYUGYO In JArray

                Me.JName(cc) = JR.strName
                Me.JName1(cc) = JR.strName1
                Me.JName2(cc) = JR.strName2
                Me.CRLT(cc) = JR.CRLT.Clones


                cc += 1
            Next
            ' Raises intCRLTMAX to the last row written, so FromIndex 3 with 4 records gives 6; a
            ' higher stored value is kept, and an empty JArray writes nothing.
            If intCRLTMAX < FromIndex + JArray.Length - 1 Then intCRLTMAX = FromIndex + JArray.Length - 1


        End Sub


    End Structure
    '
    Public Structure tblJYUGYO
        ''' <summary>
        ''' Single lesson record with its own grid, one tblCRLT and one tblJYU; ConvertToJyugyo and
        ''' ConvertFromJyugyo move tblGOUDO rows into and out of this form.
        ''' </summary>
        Dim lngColor As Integer          '表示色            used

        Dim intNum As Integer          'データ行                   used
        Dim strName As String          'コード名称                used
        Dim strName1 As String          '短縮名
        Dim strName2 As String          'ふりがな
        Dim iLock As Integer    ' ロックフラグ
        Public iOPT As tbl1416

        Public CRLT As tblCRLT '人数・教室・時間・連動
        Public JYU As tblJYU

        ''' <summary>
        ''' Names start as blanks of 16, 16 and 8 spaces, the same widths Initialize pads to.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)

            ReDim iOPT.iNM(12, 16)
            JYU = New tblJYU(True)
            CRLT = New tblCRLT(True)

            strName = New String(" "c, 16)
            strName1 = New String(" "c, 16)
            strName2 = New String(" "c, 8)
        End Sub
        ''' <summary>
        ''' Allocates whatever is missing and pads names on the right to 16, 16 and 8 characters.
        ''' PadRight never shortens, so a longer name keeps its full length, while "AB" becomes AB
        ''' followed by 14 spaces in strName.
        ''' </summary>
        Public Sub Initialize()
            iOPT.Initialize()
            JYU.Initialize()
            ReDim Preserve CRLT.jFlg(32)
            If strName Is Nothing Then
                strName = New String(" "c, 16)
            Else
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
        ''' Unlike the other Clones functions, this one accepts an iOPT grid that is Nothing;
        ''' tblCRLT.Clones also accepts a Nothing jFlg, but tJYUClones needs JYU's arrays allocated.
        ''' </summary>
        Public Function Clones() As tblJYUGYO
            Dim RETj As tblJYUGYO
            RETj = Me.MemberwiseClone
            If Me.iOPT.iNM IsNot Nothing Then RETj.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            RETj.CRLT = Me.CRLT.Clones
            RETj.JYU = tJYUClones(Me.JYU)


            Return RETj
        End Function
    End Structure
    ''' <summary>
    ''' Builds a new tblJYU with 33-slot arrays and copies target's values into them, so the result
    ''' shares no array with target. Target arrays longer than 33 make Array.Copy throw, and shorter
    ''' ones leave the remaining slots at zero.
    ''' </summary>
    Public Function tJYUClones(ByVal target As tblJYU) As tblJYU
        Dim RET As New tblJYU(True)
        RET.numMAX = target.numMAX
        Array.Copy(target.intJnum, 0, RET.intJnum, 0, target.intJnum.Length)
        Array.Copy(target.intDnum, 0, RET.intDnum, 0, target.intDnum.Length)
        Array.Copy(target.intHnum, 0, RET.intHnum, 0, target.intHnum.Length)
        Array.Copy(target.intHOPT, 0, RET.intHOPT, 0, target.intHOPT.Length)
        Array.Copy(target.intKnum, 0, RET.intKnum, 0, target.intKnum.Length)
        Return RET
    End Function
    ''' <summary>
    ''' Each element is initialized through its array slot, so the padding done by
    ''' tblGOUDO.Initialize stays in the caller's table.
    ''' </summary>
    Public Sub InitTbGOUDO(ByRef tbl() As tblGOUDO)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            tbl(ittt).Initialize()
        Next
    End Sub
    Public Function tblGoudoClones(ByVal target As tblGOUDO) As tblGOUDO
        tblGoudoClones = target.Clones
    End Function
    Public Sub InitTbJYUGYO(ByRef tbl() As tblJYUGYO)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            tbl(ittt).Initialize()
        Next
    End Sub
    ''' <summary>
    ''' Both branches initialize every entry of both tables; one shared loop is used only when the
    ''' lengths match, and otherwise each table is walked to its own end.
    ''' </summary>
    Public Sub InitTbINand2(ByRef tbl() As tblIN, ByRef tbl2() As tblIN2)
        Dim ittt As Integer
        If tbl.Length = tbl2.Length Then
            For ittt = 0 To tbl.Length - 1
                tbl(ittt).Initialize()
                tbl2(ittt).Initialize()
            Next
        Else
            For ittt = 0 To tbl.Length - 1
                tbl(ittt).Initialize()
            Next
            For ittt = 0 To tbl2.Length - 1
                tbl2(ittt).Initialize()
            Next

        End If

    End Sub
    Public Sub InitTbJYU(ByRef tbl() As tblJYU)
        Dim ittt As Integer
        For ittt = 0 To tbl.Length - 1
            tbl(ittt).Initialize()
        Next
    End Sub
    '

    Structure tblIN
        ''' <summary>
        ''' Grid with indices 0..12 and 0..16 whose cells are tblINDH values, each holding two
        ''' 11-slot Short arrays.
        ''' </summary>
        <VBFixedArray(12, 16)> Dim DDHH(,) As tblINDH
        ''' <summary>
        ''' Do...Loop While tests at the bottom, so both loops run at least once and together visit
        ''' every cell from (0,0) to (12,16). The counters are the module fields eINI and eINI2, not
        ''' locals, so all tblIN and tblIN2 loops share them, and they hold 13 and 17 when the loops
        ''' end.
        ''' </summary>
        Public Sub Initialize()

            ReDim Preserve DDHH(12, 16)
            eINI = 0
            Do
                eINI2 = 0
                Do
                    DDHH(eINI, eINI2).Initialize()
                    eINI2 += 1
                Loop While eINI2 <= 16
                eINI += 1
            Loop While eINI <= 12

        End Sub
        ''' <summary>
        ''' Reads only target and ignores the instance it is called on. The result's grid is built
        ''' by Initialize and each cell is then replaced by a copy of target's cell, so target.DDHH
        ''' and every cell's arrays must be allocated.
        ''' </summary>
        Public Function Clones(ByVal target As tblIN) As tblIN
            Dim RETI As New tblIN
            RETI.Initialize()
            eINI = 0
            Do

                eINI2 = 0
                Do
                    RETI.DDHH(eINI, eINI2) = target.DDHH(eINI, eINI2).Clones(target.DDHH(eINI, eINI2))
                    eINI2 += 1

                Loop While eINI2 <= 16
                eINI += 1
            Loop While eINI <= 12
            Return RETI
        End Function
    End Structure
    Structure tblINDH
        ''' <summary>
        ''' Cell of tblIN: two Short arrays of 11 slots each (0..10).
        ''' </summary>
        <VBFixedArray(10)> Dim intNum() As Short
        <VBFixedArray(10)> Dim intKnum() As Short
        Public Sub Initialize()
            ReDim Preserve intNum(10)
            ReDim Preserve intKnum(10)

        End Sub
        ''' <summary>
        ''' Copies target, not Me; the arrays made by Initialize are replaced by clones, so the
        ''' result takes target's array lengths.
        ''' </summary>
        Public Function Clones(ByVal target As tblINDH) As tblINDH
            Dim RETH As New tblINDH
            RETH.Initialize()
            RETH.intNum = CType(target.intNum.Clone, Short())
            RETH.intKnum = CType(target.intKnum.Clone, Short())
            Return RETH
        End Function
    End Structure
    Structure tblINDH2
        ''' <summary>
        ''' Cell of tblIN2: an 11-slot Short array, an 11-slot Byte array and six Short values.
        ''' </summary>
        <VBFixedArray(10)> Dim intJnum() As Short
        <VBFixedArray(10)> Dim intHOPT() As Byte
        Dim iBADCount As Short
        Dim iBadFLG1 As Short
        Dim iBadFLG2 As Short
        Dim iBadFLG3 As Short
        Dim iBadFLG4 As Short
        Dim iBadFLG5 As Short
        Public Sub Initialize()
            ReDim Preserve intJnum(10)
            ReDim Preserve intHOPT(10)
        End Sub
        ''' <summary>
        ''' Copies both arrays and all six Short fields from target, ignoring Me.
        ''' </summary>
        Public Function Clones(ByVal target As tblINDH2) As tblINDH2
            Dim RETH As New tblINDH2
            RETH.Initialize()
            RETH.intJnum = CType(target.intJnum.Clone, Short())
            RETH.intHOPT = CType(target.intHOPT.Clone, Byte())
            RETH.iBADCount = target.iBADCount
            RETH.iBadFLG1 = target.iBadFLG1
            RETH.iBadFLG2 = target.iBadFLG2
            RETH.iBadFLG3 = target.iBadFLG3
            RETH.iBadFLG4 = target.iBadFLG4
            RETH.iBadFLG5 = target.iBadFLG5
            Return RETH
        End Function
    End Structure
    ''''

    Structure tblIN2
        ''' <summary>
        ''' Runs the same grid walk as tblIN over tblINDH2 cells, using the same shared counters.
        ''' </summary>
        <VBFixedArray(12, 16)> Dim DDHH(,) As tblINDH2
        Public Sub Initialize()
            ReDim Preserve DDHH(12, 16)
            eINI = 0
            Do
                eINI2 = 0

                Do
                    DDHH(eINI, eINI2).Initialize()
                    eINI2 += 1
                Loop While eINI2 <= 16
                eINI += 1
            Loop While eINI <= 12
        End Sub
        Public Function Clones(ByVal target As tblIN2) As tblIN2
            Dim RETI As New tblIN2
            RETI.Initialize()
            eINI = 0
            Do
                eINI2 = 0

                Do
                    RETI.DDHH(eINI, eINI2) = target.DDHH(eINI, eINI2).Clones(target.DDHH(eINI, eINI2))
                    eINI2 += 1
                Loop While eINI2 <= 16
                eINI += 1
            Loop While eINI <= 12
            Return RETI
        End Function
    End Structure
    Structure tblOriginDH
        ''' <summary>
        ''' Pair of Shorts used as the element type of tbl1416C.orgnDH.
        ''' </summary>
        Dim oDD As Short
        Dim oHH As Short
    End Structure

    ''' <summary>
    ''' Works through late binding, which Option Strict Off allows, so it accepts an array of any
    ''' element type that has an Initialize method; UBound raises an error if strct is not an array.
    ''' </summary>
    Public Sub InitDef(ByRef strct As Object)
        Dim ifrdh4 As Integer
        For ifrdh4 = 0 To UBound(strct)
            strct(ifrdh4).Initialize()
        Next

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public gconstRegName As String = "nordalix"
    ''' <summary>
    ''' In these array declarations the number is the upper bound, so gintGakko(6) has 7 elements
    ''' and gintOPTKam(3, 100) has 4 × 101 = 404.
    ''' </summary>
    Public gintGakko(6) As Short
    Public gintOPTKam(3, 100) As Short
    Public gstrDay(14) As String
    Public gstrHour(16) As String      ' 教員変更関係データ
    Public gstrNEN(16) As String
    Public glngNENColor(16) As Integer
    Public glngColorTBL(32) As Integer       '表示色 Grand
    Public gstrColor(32) As String
    Public gstrYOUBI(14) As String           '曜日          used
    Public gstrNumNM(26) As String
    Public gstrNumGN(26) As String
    Public gstrNumAB(26) As String
    Public TCHGFlg1 As Short
    Public TCHGFlg2 As Short
    Public TCHGFlg3 As Short
    Public CCHGFlg1 As Short
    Public CCHGFlg2 As Short
    Public CCHGFlg3 As Short
    Public LCHGFlg1 As Short
    Public LCHGFlg2 As Short
    Public LCHGFlg3 As Short
    Public RCHGFlg1 As Short
    Public RCHGFlg2 As Short
    Public RCHGFlg3 As Short
    Public gstrItiranSettei(4) As String
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until some code uses ReDim on it.
    ''' </summary>
    Public Tjikan(,) As Short    ' 教員のループ数計算

    '転任・退任時用
    Public TenaVFLGT As Short
    Public TenaVFLGC As Short
    Public TenaVFLGR As Short
    Public TenaVFLGL As Short

    '一覧用のみ
    Private eINI As Short
    ''' <summary>
    ''' eINI and eINI2 are the loop counters used by tblIN and tblIN2 in Initialize and Clones;
    ''' since they are Private, only code in this module can reach them.
    ''' </summary>
    Private eINI2 As Short

    ''' <summary>
    ''' Bitmap arrays of 64, 8 and 8 slots, all starting as Nothing.
    ''' </summary>
    Public ClsO(63) As System.Drawing.Bitmap
    Public WorkBMP(7) As System.Drawing.Bitmap
    Public WorkBMP2(7) As System.Drawing.Bitmap
    Public frmAutoReportFLG As Boolean

    Public GSngSysFntHRatio As Single = 1.0
    Public gintObiFD(6) As Short
    Public gintObiFH(6) As Short
    Public gstrObiFL(6) As String
    Public gintObiGD(6) As Short
    Public gstrObiGL(6) As String
    Public intTjunMaxMAX As Short
    '帯枠・選択用

    Public gstrAplPath As String
    ''' <summary>
    ''' Read by the tblClass and tblTeach constructors that take a tbl1416 to fill strsCHOOL, so
    ''' each record created that way gets the value this field holds at that moment.
    ''' </summary>
    Public gstrGakkoFLG As String

    'データ種別管理          教員・クラス・教室・講師（簡略化）
    Public gintCNO As Integer
    Public gintRNO As Integer
    Public gintLNO As Integer
    Public gintTNO As Integer
    Public gintSelDD As Short
    Public gintSelHH As Short

    Public gTeachAFLG As Short
    Public gClassAFLG As Short
    Public gLessonAFLG As Short
    Public gRoomAFLG As Short
    Public gintCColorFlg As Short
    Public gintRColorFlg As Short
    Public gintLColorFlg As Short
    Public gintTColorFlg As Short
    Public gintSColorFlg As Short
    Public gintJColorFlg As Short
End Module
