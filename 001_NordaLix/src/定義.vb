''' <summary>
''' Defines the value-type records and module-wide state of a timetable program: entity records
''' carrying a 13-by-17 option grid, group records of 51 rows, single lesson entries, and 13-by-17
''' grids of placement cells. Each structure pairs a New(Boolean) that allocates its arrays at fixed
''' sizes, an Initialize that restores those sizes with ReDim Preserve on loaded or default
''' instances, and a Clones that deep-copies the arrays. Module helpers apply Initialize, repair or
''' cloning across whole arrays, and the ReDim routines clear the global placement tables, in
''' parallel when gintCores exceeds 3. Arrays must exist before Clones or copy helpers run, since
''' those dereference them without checks.
''' </summary>
Module 定義
    ''' <summary>
    ''' A 13-by-17 integer grid (indices 0..12 by 0..16, 221 cells) that is embedded as the option
    ''' table in the class, lesson, teacher, group and lesson-entry records. A default Structure
    ''' value leaves iNM as Nothing, so New(True) or Initialize must run before any cell is read or
    ''' copied.
    ''' </summary>
    Structure tbl1416
        '型宣言
        Dim iNM(,) As Integer


        ''' <summary>
        ''' The Boolean argument is ignored; it exists only because a Structure cannot declare its
        ''' own parameterless constructor. The result is an all-zero 13-by-17 grid.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim Me.iNM(12, 16)
        End Sub
        Public Sub Initialize()
            ' ReDim Preserve keeps every existing value when the grid already has the 13-by-17
            ' shape, and creates a zeroed grid when iNM is Nothing. With Preserve on a
            ' two-dimensional array only the last bound may change, so a grid whose first bound is
            ' not 12 raises an exception here.
            ReDim Preserve Me.iNM(12, 16)
        End Sub
    End Structure
    ''' <summary>
    ''' Record type shared by the class list and the room list: Class_Renamed, wkClass, Room and
    ''' wkRoom are all arrays of it, so any change to its fields or constructors affects both lists.
    ''' </summary>
    Structure tblClass
        Dim lngColor As Integer     '文字色 2018/06/07 add
        Dim intPRTJun As Integer    '印刷順
        Dim intNum As Integer       '授業コマ数
        Dim strName As String
        Dim strName1 As String
        Dim strName2 As String
        Dim strsCHOOL As String     '学校名 2011/3/3 add
        Dim intRoom As Integer      '教室番号
        Dim intLEN As Integer       'レングス
        Dim iLock As Integer        'ロックフラグ
        ''' <summary>
        ''' The structure holds tbl1416 by value, but the grid inside it is an array reference.
        ''' Plain assignment of a tblClass therefore leaves both copies sharing one grid; Clones
        ''' gives the copy its own grid.
        ''' </summary>
        Dim iOPT As tbl1416         'オプション
        ''' <summary>
        ''' Copied along with every other field by MemberwiseClone in Clones; no constructor or
        ''' Initialize call in this structure sets or resets it.
        ''' </summary>
        Dim optMASK As Integer      '制約条件

        Dim strZoku1 As String      '備考1 2018/06/16 add
        Dim strZoku2 As String      '備考2 2018/06/16 add
        Dim strZoku3 As String      '備考3 2018/06/16 add
        Dim strZoku4 As String      '備考4 2018/06/16 add

        ''' <summary>
        ''' Builds a new record from a template grid. A fresh 13-by-17 array is allocated first, and
        ''' the template cells are then copied into it, so later edits to this record never reach
        ''' the template. Array.Copy flattens both grids in row-major order, so all 221 cells land
        ''' in the same positions; a template whose grid is Nothing throws here.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            ReDim iOPT.iNM(12, 16)      'OPTION
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)
            Me.strName = "新規"
            Me.strName1 = "新規"
            Me.strName2 = "新規"
            Me.intLEN = 1
            Me.intRoom = 0
            ' The school name is read from the global at construction time, so gstrGakkoFLG must
            ' be set before records are created; if it is still Nothing the record gets Nothing as
            ' well.
            Me.strsCHOOL = gstrGakkoFLG : '学校名をコピー 2012/03/22 add
        End Sub
        ''' <summary>
        ''' Blank counterpart of the template constructor: empty names, length 1, room 0, the
        ''' current school name and an all-zero grid.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            Me.strName = ""
            Me.strName1 = ""
            Me.strName2 = ""
            Me.intLEN = 1
            Me.intRoom = 0
            Me.strsCHOOL = gstrGakkoFLG : '学校名をコピー 2012/03/22 add
            ReDim iOPT.iNM(12, 16)      'OPTION
        End Sub
        ''' <summary>
        ''' Keeps existing names but unconditionally resets intLEN to 1, intRoom to 0 and the school
        ''' name to the current global, so calling it on a loaded record overwrites those three
        ''' fields. InitTbClass only calls it for records whose grid is missing.
        ''' </summary>
        Public Sub Initialize()
            ' In Visual Basic string comparison Nothing equals the empty string, so this test
            ' matches both Nothing and "" and turns either into "".
            If Me.strName = Nothing Then Me.strName = ""
            If Me.strName1 = Nothing Then Me.strName1 = ""
            If Me.strName2 = Nothing Then Me.strName2 = ""
            Me.intLEN = 1
            Me.intRoom = 0
            Me.strsCHOOL = gstrGakkoFLG : '学校名をコピー 2012/03/22 add
            Me.iOPT.Initialize()
        End Sub
        ''' <summary>
        ''' MemberwiseClone boxes the structure and copies every field; strings are immutable and
        ''' can be shared, so only the option grid needs a new array.
        ''' </summary>
        Public Function Clones() As tblClass
            Dim o As Object = Me.MemberwiseClone
            Clones = CType(o, tblClass)
            ' Integer(,).Clone returns a new array with the same 13-by-17 shape and the same 221
            ' values, so edits to the clone's grid leave the original untouched.
            If Not (Me.iOPT.iNM Is Nothing) Then
                Clones.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Else
                Me.iOPT.Initialize()
            End If
        End Function
    End Structure
    '教室
    Structure tblLesson
        '型宣言
        Dim lngColor As Integer     '文字色 2018/06/07 add
        ''' <summary>
        ''' Print order value; it is copied by Clones and not touched by any constructor or
        ''' Initialize in this structure.
        ''' </summary>
        Dim intPRTJun As Integer    '印刷順
        ''' <summary>
        ''' Count value that, like the other integer settings below, is only carried along by
        ''' MemberwiseClone in Clones.
        ''' </summary>
        Dim intNOCount As Integer   '作成数
        Dim int2PerDay As Integer   '１日２回
        Dim int2DayRun As Integer   '連日 2015/7/29 add
        Dim int2NoAFTN As Integer   '午後禁止 2015/7/29 add
        Dim intNum As Integer       '授業コマ数
        Dim strName As String
        Dim strName1 As String      'n科目名又は教師名
        Dim strName2 As String
        Dim strsCHOOL As String     '学校名 2011/3/3 add
        Dim intRoom As Integer      '教室番号
        Dim intLEN As Integer       'レングス
        Dim iLock As Integer        'ロックフラグ
        Dim optMASK As Integer      '制約条件
        Dim iOPT As tbl1416         'オプション
        Dim strZoku1 As String      '備考1
        Dim strZoku2 As String      '備考2
        Dim strZoku3 As String

        ''' <summary>
        ''' Unlike tblClass, this constructor sets only the grid and the three names; intLEN stays 0
        ''' and strsCHOOL stays Nothing until Initialize is called.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            ReDim iOPT.iNM(12, 16)      'OPTION
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)
            Me.strName = "新規"
            Me.strName1 = "新規"
            Me.strName2 = "新規"
        End Sub
        ''' <summary>
        ''' Blank lesson with an all-zero grid and empty names; integer fields and the school name
        ''' keep their defaults.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim iOPT.iNM(12, 16)      'OPTION
            Me.strName = ""
            Me.strName1 = ""
            Me.strName2 = ""
        End Sub
        ''' <summary>
        ''' Allocates the grid when missing, turns Nothing or empty names into "", and always
        ''' overwrites the school name with the current gstrGakkoFLG. Unlike tblClass.Initialize it
        ''' leaves intLEN and intRoom unchanged.
        ''' </summary>
        Public Sub Initialize()
            iOPT.Initialize()
            If Me.strName = Nothing Then Me.strName = ""
            If Me.strName1 = Nothing Then Me.strName1 = ""                'n科目名又は教師名
            If Me.strName2 = Nothing Then Me.strName2 = ""
            Me.strsCHOOL = gstrGakkoFLG
        End Sub
        '教室オブジェクト
        Public Function Clones() As tblLesson
            ' CType関数は、既に変数に入っているインスタンスの方を変換先の
            ' 型に変更するだけなので、この場合は、定義した変数を使っている。
            Dim o As Object = Me.MemberwiseClone
            ' The box produced by MemberwiseClone is unboxed into the function result, so Clones
            ' holds a field-by-field copy before the grid is replaced.
            Clones = CType(o, tblLesson)
            ' There is no Nothing check here, so a lesson whose grid was never allocated throws on
            ' Clone; run Initialize, InitTbLesson or FixLesson on the array first.
            Clones.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
        End Function
    End Structure
    ''先生
    Structure tblTeach
        '型宣言
        Dim lngColor As Integer     '文字色 2018/06/07 add
        Dim intPRTJun As Integer    '印刷順
        Dim intNum As Integer       '授業コマ数
        Dim strName As String
        Dim strName1 As String
        Dim strName2 As String
        Dim strsCHOOL As String     '学校名 2011/3/3 add
        Dim intRoom As Integer      '教室番号
        Dim intLEN As Integer       'レングス
        Dim iLock As Integer        'ロックフラグ
        Dim iOPT As tbl1416         'オプション
        ''' <summary>
        ''' This and the following option fields are integer settings copied only through
        ''' MemberwiseClone; none of the members shown here changes them.
        ''' </summary>
        Dim optRENZOK As Integer    '連続数
        Dim optMAX As Integer       '１日最大数
        Dim optMASK As Integer      '制約条件
        Dim opt1JKN As Integer      '１時限目使用可否--5/2delete
        Dim optNJKN As Integer      '５時限授業選択可否
        Dim optONAJ As Integer      '同時限同一授業
        Dim strZoku1 As String      '備考1
        Dim strZoku2 As String      '備考2
        Dim strZoku3 As String      '備考3 2011/1/17 add
        Dim strZoku4 As String      '備考4 2011/1/17 add
        Dim strZoku5 As String      '備考5 2011/1/17 add
        Dim strZoku6 As String      '備考6 2011/1/17 add

        ''' <summary>
        ''' Inside a Structure constructor every field starts at its default, so these Is Nothing
        ''' tests are always true; names become blank strings 17, 17 and 9 characters wide and the
        ''' grid is all zero.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            If Me.strName Is Nothing Then Me.strName = New String(" "c, 17)
            If Me.strName1 Is Nothing Then Me.strName1 = New String(" "c, 17)
            If Me.strName2 Is Nothing Then Me.strName2 = New String(" "c, 9)
            ReDim iOPT.iNM(12, 16)      'OPTION
        End Sub
        ''' <summary>
        ''' Template constructor for teachers: blank names are set first, then replaced by the
        ''' literal default name, the school name and a length of 1.
        ''' </summary>
        Public Sub New(ByVal NewOpt As tbl1416)
            If Me.strName Is Nothing Then Me.strName = New String(" "c, 17)
            If Me.strName1 Is Nothing Then Me.strName1 = New String(" "c, 17)
            If Me.strName2 Is Nothing Then Me.strName2 = New String(" "c, 9)
            ' The array allocated by ReDim is immediately replaced by a clone of the template
            ' grid, so the record ends with its own copy whose shape follows the template rather
            ' than 13-by-17.
            ReDim iOPT.iNM(12, 16)      'OPTION
            Me.iOPT.iNM = NewOpt.iNM.Clone
            Me.strName = "新規"
            Me.strName1 = "新規"
            Me.strName2 = "新規"
            Me.strsCHOOL = gstrGakkoFLG : '学校名をコピー 2012/03/22 add
            Me.intLEN = 1
        End Sub
        ''' <summary>
        ''' Fills only missing names with blank strings of 17, 17 and 9 characters; empty strings
        ''' are kept as they are, because Is Nothing, unlike =, does not match "". intLEN, intRoom
        ''' and the school name are left alone.
        ''' </summary>
        Public Sub Initialize()
            If Me.strName Is Nothing Then Me.strName = New String(" "c, 17)
            If Me.strName1 Is Nothing Then Me.strName1 = New String(" "c, 17)
            If Me.strName2 Is Nothing Then Me.strName2 = New String(" "c, 9)
            iOPT.Initialize()
        End Sub

        ''' <summary>
        ''' Same deep copy as the other records: all fields by MemberwiseClone, then a cloned grid,
        ''' which again requires the source grid to exist.
        ''' </summary>
        Public Function Clones() As tblTeach
            Dim o As Object = Me.MemberwiseClone
            Clones = CType(o, tblTeach)
            Clones.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
        End Function
    End Structure

    ''' <summary>
    ''' Row record of four integer indices and a 33-slot flag array (indices 0..32), used for each
    ''' row of a group record and inside each lesson entry.
    ''' </summary>
    Structure tblCRLT
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        ''' <summary>
        ''' Holds '○' marks per slot; JFlgCount reads the position of the last mark and ConvertMax
        ''' blanks slots from a limit onward with the full-width space.
        ''' </summary>
        Dim jFlg() As Char    '曜時
        Dim intSQ As Integer    '「選択された教師科目や教室、科目の人数」
        Public Sub New(ByVal reNew As Boolean)
            ' Allocates 33 slots, all holding Char 0 until a caller writes marks.
            ReDim Me.jFlg(32)       '曜時
        End Sub
        Public Sub Initialize()
            ' Keeps existing marks when jFlg already exists, and creates 33 empty slots when it is
            ' Nothing.
            ReDim Preserve Me.jFlg(32)       '曜時
        End Sub
        ''' <summary>
        ''' Returns the index of the last '○' plus one, not the number of marks. With marks at slots
        ''' 0, 1 and 4 the result is 5; with no mark FindLastIndex gives -1 and the result is 0. A
        ''' jFlg that is Nothing makes FindLastIndex throw.
        ''' </summary>
        Public Function JFlgCount() As Integer
            JFlgCount = Array.FindLastIndex(Me.jFlg, Function(cc As Char) cc = "○") + 1
        End Function

        ''' <summary>
        ''' Blanks every slot whose index is at or above Maximum with a full-width space and leaves
        ''' lower slots as they are. With Maximum 30 only slots 30, 31 and 32 change; with Maximum 0
        ''' all 33 are blanked; with Maximum 33 or more nothing changes.
        ''' </summary>
        Public Sub ConvertMax(ByVal Maximum As Integer)
            ' The array must exist, must not compare equal to "" when converted to a string, and
            ' must hold at least 32 elements; otherwise the else branch replaces it with 33 fresh
            ' empty slots and every previous mark is lost.
            If (Me.jFlg IsNot Nothing AndAlso Me.jFlg <> "") AndAlso Me.jFlg.Length >= 32 Then
                For i = 0 To 32 : If (i >= Maximum) Then Me.jFlg(i) = "　"c
                Next
            Else
                ReDim Me.jFlg(32)       '曜時
            End If
        End Sub

        ''' <summary>
        ''' Copies the four indices by MemberwiseClone and gives the copy its own flag array; a jFlg
        ''' that is Nothing throws here.
        ''' </summary>
        Public Function Clones() As tblCRLT

            Dim o As Object = Me.MemberwiseClone()
            Clones = CType(o, tblCRLT)
            Clones.jFlg = CType(Me.jFlg.Clone, Char())

        End Function

    End Structure

    ''' <summary>
    ''' Five parallel Short arrays of 33 slots each plus a count numMAX; ConvertToJyugyo fills slots
    ''' 1..numMAX of three of them, leaving slot 0 untouched.
    ''' </summary>
    Structure tblJYU        '授業簡単設定子構造体定義

        Dim numMAX As Integer
        Dim intJnum() As Short    '			教師数
        Dim intDnum() As Short
        Dim intHnum() As Short
        Dim intHOPT() As Short
        Dim intKnum() As Short    '			教室数

        ''' <summary>
        ''' The argument is ignored; all five arrays get 33 zeroed slots.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim intJnum(32)
            ReDim intDnum(32)
            ReDim intHnum(32)
            ReDim intHOPT(32)
            ReDim intKnum(32)
        End Sub
        ''' <summary>
        ''' Leaves existing arrays and their values in place and creates 33-slot arrays for any that
        ''' are Nothing.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve intJnum(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intHOPT(32)
            ReDim Preserve intKnum(32)
        End Sub

        ''' <summary>
        ''' Despite its name, target is the source: its count and array contents are copied element
        ''' by element into this instance's existing arrays. Those arrays must already exist and be
        ''' at least as long as the source ones, otherwise Array.Copy throws. As a Structure method,
        ''' the changes land only in the variable COPY is called on.
        ''' </summary>
        Sub COPY(ByVal target As tblJYU)
            Me.numMAX = target.numMAX
            Array.Copy(target.intJnum, 0, Me.intJnum, 0, target.intJnum.Length)
            Array.Copy(target.intDnum, 0, Me.intDnum, 0, target.intDnum.Length)
            Array.Copy(target.intHnum, 0, Me.intHnum, 0, target.intHnum.Length)
            Array.Copy(target.intHOPT, 0, Me.intHOPT, 0, target.intHOPT.Length)
            Array.Copy(target.intKnum, 0, Me.intKnum, 0, target.intKnum.Length)
        End Sub

    End Structure

    ''' <summary>
    ''' Group record that bundles up to 51 rows (indices 0..50), each a tblCRLT with three parallel
    ''' name columns, plus its own option grid and tblJYU. Row 0 is skipped by the conversion
    ''' methods, which start at row 1, and adding rows is refused once the used count would pass 50.
    ''' </summary>
    Structure tblGOUDO
        '型宣言
        Dim lngColor As Integer     '文字色 2018/06/07 add
        Dim intPRTJun As Integer    '印刷順
        Dim intNum As Integer       '授業コマ数
        Dim strName As String
        Dim strName1 As String      'n科目名又は教師名
        Dim strName2 As String
        Dim iLock As Integer        'ロックフラグ
        Dim iOPT As tbl1416         'オプション
        ''' <summary>
        ''' Used-row count; InsertRange adds to it, RemoveRange subtracts from it, and
        ''' ConvertFromJyugyo raises it when rows are written past the current end.
        ''' </summary>
        Dim intCRLTMAX As Integer
        ''' <summary>
        ''' Row array parallel to JName, JName1 and JName2: the same index in all four arrays
        ''' describes the same row, so every method that moves rows moves all four together.
        ''' </summary>
        Dim CRLT() As tblCRLT
        Dim JName() As String
        Dim JName1() As String
        Dim JName2() As String         'n科目名又は教師名
        Dim JYU As tblJYU           '授業簡単設定子構造体定義

        ''' <summary>
        ''' Builds 51 independent rows, each with its own 33-slot flag array, and fills the three
        ''' name columns with 16-space strings.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            Me.iOPT = New tbl1416(True)
            Me.CRLT = New tblCRLT() {
                New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True), New tblCRLT(True),
                New tblCRLT(True)}
            ReDim Me.JName(50)
            ReDim Me.JName1(50)
            ReDim Me.JName2(50)
            ' ConvertAll ignores each input element and returns a new 16-space string, so every
            ' slot of JName ends up blank.
            Me.JName = Array.ConvertAll(Of String, String)(Me.JName, Function(str As String) New String(" "c, 16))
            ' The other two columns receive the same string references; strings are immutable, so
            ' this sharing cannot leak changes between columns.
            Call Array.Copy(Me.JName, Me.JName1, Me.JName.Length)
            Call Array.Copy(Me.JName, Me.JName2, Me.JName.Length)
            Me.JYU = New tblJYU(True)
        End Sub

        ''' <summary>
        ''' Inserts one row per element of JArray at FromIndex, shifts the later rows down, then
        ''' drops the same number of rows from the end, so all four arrays keep their length.
        ''' Example: 10 used rows, 3 inserted at index 4: the new rows occupy 4..6, old rows 4..10
        ''' move to 7..13, the last three slots are dropped and intCRLTMAX becomes 13.
        ''' </summary>
        Public Function InsertRange(ByVal FromIndex As Short, ByVal JArray As tblJYUGYO()) As Boolean
            Try
                ' Refuses the change when the used count plus the new rows would exceed 50: a
                ' message box is shown and False is returned before anything is modified.
                If (Me.intCRLTMAX + JArray.Length > 50) Then MsgBox("選択授業は50行までしか登録できません。選択授業の変更を中止します。", , "カナタのＡＩ時間割 2019 Pro 体験版　") : Return False
                Dim tam As New ArrayList(Me.CRLT)
                Dim nam0 As New ArrayList(Me.JName)
                Dim nam1 As New ArrayList(Me.JName1)
                Dim nam2 As New ArrayList(Me.JName2)
                Dim kosu = CType(JArray.Length, Short)
                ' The four lists start empty and collect the new rows and names in JArray order,
                ' so InsertRange places them in that same order.
                Dim tm1 As New ArrayList(New tblCRLT() {})
                Dim nm10 As New ArrayList(New String() {})
                Dim nm11 As New ArrayList(New String() {})
                Dim nm12 As New ArrayList(New String() {})
                ' Each tblCRLT is boxed into the list, which copies its four indices, but its flag
                ' array is the same array object as in the source entry.
                Array.ForEach(JArray, Sub(tbj As tblJYUGYO)
                                          nm10.Add(tbj.strName)
                                          nm11.Add(tbj.strName1)
                                          nm12.Add(tbj.strName2)
                                          tm1.Add(tbj.CRLT)
                                      End Sub)
                ' The used-row count grows by the number of new rows; the arrays themselves are
                ' rebuilt by the steps that follow.
                Me.intCRLTMAX += JArray.Length
                ' ArrayList.InsertRange accepts FromIndex from 0 up to the current count; any
                ' larger index throws and the Catch returns False.
                tam.InsertRange(FromIndex, tm1)
                nam0.InsertRange(FromIndex, nm10)
                nam1.InsertRange(FromIndex, nm11)
                nam2.InsertRange(FromIndex, nm12)
                ' Removes from the tail exactly as many elements as were inserted, so each list is
                ' back to its previous length. The 50-row limit above keeps the dropped tail
                ' within slots that lie beyond the used rows.
                tam.RemoveRange(tam.Count - tm1.Count, tm1.Count)
                nam0.RemoveRange(nam0.Count - nm10.Count, nm10.Count)
                nam1.RemoveRange(nam1.Count - nm11.Count, nm11.Count)
                nam2.RemoveRange(nam2.Count - nm12.Count, nm12.Count)

                ' ToArray with an explicit element type builds a typed tblCRLT array; the CType
                ' converts it back to the declared field type.
                Me.CRLT = CType(tam.ToArray(GetType(tblCRLT)), tblCRLT())
                Me.JName = CType(nam0.ToArray(GetType(String)), String())
                Me.JName1 = CType(nam1.ToArray(GetType(String)), String())
                Me.JName2 = CType(nam2.ToArray(GetType(String)), String())

                Return True

            Catch ex As Exception
                ' The fields are replaced only after all list operations have finished, so an
                ' exception raised during them leaves the four arrays as they were.
                Return False
            End Try

        End Function
        ''' <summary>
        ''' Removes rows FromIndex..ToIndex inclusive, appends the same number of blank rows so the
        ''' arrays keep their length, and lowers intCRLTMAX. ToIndex is ByRef, so a clamped value is
        ''' written back to the caller. Example: 12 used rows, From 3 To 20: To becomes 12, ten rows
        ''' are removed, ten blank rows are appended and intCRLTMAX becomes 2.
        ''' </summary>
        Public Function RemoveRange(ByVal FromIndex As Short, ByRef ToIndex As Short) As Boolean
            Try
                Dim tam As New ArrayList(Me.CRLT)
                Dim nam0 As New ArrayList(Me.JName)
                Dim nam1 As New ArrayList(Me.JName1)
                Dim nam2 As New ArrayList(Me.JName2)
                If ToIndex > Me.intCRLTMAX Then ToIndex = CType(Me.intCRLTMAX, Short)
                ' With ToIndex equal to FromIndex - 1 the count is 0 and nothing changes; a
                ' smaller ToIndex gives a negative count, which ArrayList.RemoveRange rejects, so
                ' the method returns False.
                Dim Count = CType(ToIndex - FromIndex + 1, Short)

                tam.RemoveRange(FromIndex, Count)
                nam0.RemoveRange(FromIndex, Count)
                nam1.RemoveRange(FromIndex, Count)
                nam2.RemoveRange(FromIndex, Count)

                ' ConvertAll runs over an array of Count default elements and ignores each input,
                ' returning a new blank row every time, so each filler row gets its own flag
                ' array.
                tam.AddRange(Array.ConvertAll(Of tblCRLT, tblCRLT)(New tblCRLT(Count - 1) {}, Function() New tblCRLT(True)))
                ' Filler names use the same 16-space width that New and Initialize give the name
                ' columns.
                nam0.AddRange(Array.ConvertAll(Of String, String)(New String(Count - 1) {}, Function() New String(" "c, 16)))
                nam1.AddRange(Array.ConvertAll(Of String, String)(New String(Count - 1) {}, Function() New String(" "c, 16)))
                nam2.AddRange(Array.ConvertAll(Of String, String)(New String(Count - 1) {}, Function() New String(" "c, 16)))

                Me.CRLT = CType(tam.ToArray(GetType(tblCRLT)), tblCRLT())
                Me.JName = CType(nam0.ToArray(GetType(String)), String())
                Me.JName1 = CType(nam1.ToArray(GetType(String)), String())
                Me.JName2 = CType(nam2.ToArray(GetType(String)), String())

                ' The count is lowered only after all four arrays have been rebuilt.
                Me.intCRLTMAX -= Count
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Multiplies the four indices of every row by the matching fields of tbCRLT, so a 0 field
        ''' zeroes that index in all rows and a 1 leaves it as it is. Example: tbCRLT with intC 1,
        ''' intR 0, intL 1, intT 1 zeroes only intR everywhere. Returns -1 when the work is done and
        ''' 0 when an exception occurs.
        ''' </summary>
        Public Function DeadOrAliveCRLT(ByVal tbCRLT As tblCRLT) As SByte

            Try
                If Me.CRLT IsNot Nothing Then
                    ' ConvertAll builds a new array from modified copies of the rows; the flag
                    ' arrays are carried over as references, not duplicated.
                    Me.CRLT = Array.ConvertAll(Me.CRLT, Function(tcrlt As tblCRLT) As tblCRLT
                                                            tcrlt.intC *= tbCRLT.intC
                                                            tcrlt.intR *= tbCRLT.intR
                                                            tcrlt.intL *= tbCRLT.intL
                                                            tcrlt.intT *= tbCRLT.intT
                                                            Return tcrlt
                                                        End Function)
                Else
                    ' With no row array, Initialize creates 51 rows and their flag arrays instead,
                    ' and the method still returns -1.
                    Me.Initialize()
                End If
                Return -1
            Catch ex As Exception
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Brings a loaded or default group into working shape: 51 rows, three name columns of 51
        ''' with blanks in missing slots, the tblJYU arrays at 33 slots, and a 33-slot flag array in
        ''' every row. Existing values are kept throughout, because every resize uses ReDim
        ''' Preserve.
        ''' </summary>
        Public Sub Initialize()

            Me.iOPT.Initialize()
            ' On a one-dimensional array ReDim Preserve can grow or shrink, so a longer loaded
            ' array loses every row above index 50, and Nothing becomes 51 default rows.
            ReDim Preserve Me.CRLT(50)
            ReDim Preserve Me.JName(50)
            ReDim Preserve Me.JName1(50)
            ReDim Preserve Me.JName2(50)
            Me.JName = Array.ConvertAll(Of String, String)(Me.JName, Function(strs As String) As String
                                                                         ' In Visual Basic comparison Nothing equals "", so
                                                                         ' both missing and empty names become 16 spaces, the
                                                                         ' same width New uses.
                                                                         If (strs = Nothing) Then
                                                                             strs = "                "
                                                                         End If
                                                                         Return strs
                                                                     End Function)
            Me.JName1 = Array.ConvertAll(Of String, String)(Me.JName1, Function(strs As String) As String
                                                                          If (strs = Nothing) Then
                                                                              strs = "                "
                                                                          End If
                                                                          Return strs
                                                                      End Function)
            Me.JName2 = Array.ConvertAll(Of String, String)(Me.JName2, Function(strs As String) As String
                                                                          If (strs = Nothing) Then
                                                                              strs = "                "
                                                                          End If
                                                                          Return strs
                                                                      End Function)
            ' Calling Initialize on the field itself resizes the arrays of the stored tblJYU, not
            ' of a copy.
            Me.JYU.Initialize()

            ' Each Me.CRLT(i) is an array element, so the ReDim changes the stored row rather than
            ' a copy; the Byte counter covers the 51 rows 0..50.
            For i As Byte = 0 To 50
                ReDim Preserve Me.CRLT(i).jFlg(32)
            Next
        End Sub

        ''' <summary>
        ''' Clones every row so each copy gets its own flag array, duplicates the name columns, and
        ''' copies tblJYU through tJYUClones; a missing grid or row array throws.
        ''' </summary>
        Public Function Clones() As tblGOUDO

            Dim o As Object = Me.MemberwiseClone()
            Clones = CType(o, tblGOUDO)
            Clones.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Clones.CRLT = Array.ConvertAll(Of tblCRLT, tblCRLT)(Me.CRLT, Function(fcrlt As tblCRLT) fcrlt.Clones)
            Clones.JName = CType(Me.JName.Clone, String())
            Clones.JName1 = CType(Me.JName1.Clone, String())
            Clones.JName2 = CType(Me.JName2.Clone, String())
            Clones.JYU = tJYUClones(Me.JYU)

        End Function

        ''' <summary>
        ''' Turns rows FromIndex..ToIndex into lesson entries, each holding a clone of the row, the
        ''' row's names and a tblJYU whose first numMAX slots are filled with default values.
        ''' FromIndex is ByRef, so a 0 raised to 1 is written back to the caller.
        ''' </summary>
        Public Function ConvertToJyugyo(ByRef FromIndex As Short, ByVal ToIndex As Short) As tblJYUGYO()
            ' A reversed range returns Nothing instead of an array.
            If ToIndex - FromIndex < 0 Then
                Return Nothing
            Else
                ' Row 0 is never converted. The array size is computed after this raise, so From 0
                ' To 5 yields five entries for rows 1..5, and From 0 To 0 yields an empty array
                ' because the loop 1 To 0 does not run.
                If FromIndex = 0 Then FromIndex = 1
                Dim retJYUGYO() As tblJYUGYO = Array.ConvertAll(Of tblJYUGYO, tblJYUGYO)(New tblJYUGYO(ToIndex - FromIndex) {}, Function() New tblJYUGYO(True))
                ' The output index starts at 0 by default and advances once per converted row.
                Dim nowIndex As Short
                For n = FromIndex To ToIndex
                    retJYUGYO(nowIndex).CRLT = Me.CRLT(n).Clones
                    retJYUGYO(nowIndex).JYU.numMAX = Me.JYU.numMAX
                    ' Fills slots 1..numMAX: option value 10 and the slot number itself in intJnum
                    ' and intKnum. With numMAX 3 intJnum becomes 0,1,2,3 followed by zeros. A
                    ' numMAX above 32 runs past the 33 slots and throws; 10 is one of the values
                    ' HOPTsafe accepts.
                    For ccc As Short = 1 To CType(Me.JYU.numMAX, Short)
                        retJYUGYO(nowIndex).JYU.intHOPT(ccc) = 10
                        retJYUGYO(nowIndex).JYU.intJnum(ccc) = ccc
                        retJYUGYO(nowIndex).JYU.intKnum(ccc) = ccc
                    Next
                    retJYUGYO(nowIndex).strName = Me.JName(n)
                    retJYUGYO(nowIndex).strName1 = Me.JName1(n)
                    retJYUGYO(nowIndex).strName2 = Me.JName2(n)
                    nowIndex += 1
                Next

                Return retJYUGYO
            End If
        End Function
        ''' <summary>
        ''' Writes each entry of JArray into consecutive rows starting at FromIndex (at least 1),
        ''' cloning its row and blanking flag slots at or above this group's numMAX. Example:
        ''' FromIndex 5 with three entries fills rows 5..7; intCRLTMAX becomes 7 if it was 4 and
        ''' stays 10 if it was 10.
        ''' </summary>
        Public Sub ConvertFromJyugyo(ByRef JArray() As tblJYUGYO, ByVal FromIndex As Integer)
            If FromIndex <= 0 Then
                FromIndex = 1
            End If
            ' Writing past index 50 raises IndexOutOfRangeException, which this method does not
            ' catch, so FromIndex plus the entry count minus 1 must not exceed 50.
            Dim IndexCount As Short = CType(FromIndex, Short)
            For Each item In JArray
                With item
                    Me.JName(IndexCount) = .strName
                    Me.JName1(IndexCount) = .strName1
                    Me.JName2(IndexCount) = .strName2
                    ' Each row is cloned, so later changes to the entry's flags do not reach the
                    ' group; ConvertMax then trims the clone to this group's limit.
                    Me.CRLT(IndexCount) = .CRLT.Clones
                    Me.CRLT(IndexCount).ConvertMax(Me.JYU.numMAX)
                End With
                IndexCount += 1
            Next
            ' The used count only grows here; rows written below the current end leave it
            ' unchanged.
            If Me.intCRLTMAX < FromIndex + JArray.Length - 1 Then
                Me.intCRLTMAX = FromIndex + JArray.Length - 1
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' Single lesson entry produced from, or written back into, a group row; it owns one row
    ''' record, one option grid and one tblJYU.
    ''' </summary>
    Structure tblJYUGYO      '授業簡単設定子構造体定義

        Dim lngColor As Integer
        Dim intNum As Integer       '授業コマ数
        Dim strName As String
        Dim strName1 As String      'n科目名又は教師名
        Dim strName2 As String         'n科目名又は教師名
        Dim strZoku1 As String      '備考1
        Dim iLock As Integer        'ロックフラグ
        Dim iOPT As tbl1416         'オプション
        Dim CRLT As tblCRLT

        Dim JYU As tblJYU           '授業簡単設定子構造体定義

        ''' <summary>
        ''' Allocates the grid, the tblJYU arrays and the row's 33 flag slots, and sets blank names
        ''' 16, 16 and 8 characters wide.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim Me.iOPT.iNM(12, 16)
            Me.JYU = New tblJYU(True)
            Me.CRLT = New tblCRLT(True)
            Me.strName = New String(" "c, 16)
            Me.strName1 = New String(" "c, 16)
            Me.strName2 = New String(" "c, 8)
        End Sub
        ''' <summary>
        ''' Allocates any missing arrays and pads names to their fixed widths; PadRight never
        ''' truncates, so a longer name keeps its full length.
        ''' </summary>
        Public Sub Initialize()

            iOPT.Initialize()
            JYU.Initialize()
            ' The ReDim goes through the field path, so it resizes the flag array of the stored
            ' row, not of a copy.
            ReDim Preserve Me.CRLT.jFlg(32)
            If (Me.strName Is Nothing) Then
                Me.strName = New String(" "c, 16)
            Else
                Me.strName = Me.strName.PadRight(16)
            End If
            If (Me.strName1 Is Nothing) Then
                Me.strName1 = New String(" "c, 16)
            Else
                Me.strName1 = Me.strName1.PadRight(16)
            End If
            If (Me.strName2 Is Nothing) Then
                Me.strName2 = New String(" "c, 8)
            Else
                Me.strName2 = Me.strName2.PadRight(8)
            End If


        End Sub

        ''' <summary>
        ''' Deep copy: grid cloned, row cloned through tblCRLT.Clones, and tblJYU copied into new
        ''' arrays by tJYUClones.
        ''' </summary>
        Public Function Clones() As tblJYUGYO

            Dim o As Object = Me.MemberwiseClone()
            Clones = CType(o, tblJYUGYO)
            Clones.iOPT.iNM = CType(Me.iOPT.iNM.Clone, Integer(,))
            Clones.CRLT = Me.CRLT.Clones
            Clones.JYU = tJYUClones(Me.JYU)

        End Function

    End Structure

    ''' <summary>
    ''' One cell of a placement grid: two 11-slot Short arrays (indices 0..10) and a Byte cursor.
    ''' The lookups treat index 0 specially: matches there are ignored, and INumARFind and one
    ''' INumFind read intNum(0) as the number of entries that follow.
    ''' </summary>
    Structure tblINDH
        Dim intNum() As Short
        Dim intKnum() As Short
        Dim IntNumS As Byte
        ''' <summary>
        ''' Zeroes the first 11 slots of both arrays, so both arrays must exist with at least 11
        ''' slots; IntNumS is not reset.
        ''' </summary>
        Public Sub ClearAll()
            Array.Clear(Me.intNum, 0, 11)
            Array.Clear(Me.intKnum, 0, 11)
        End Sub
        ''' <summary>
        ''' On a hit, i receives the last index (&gt;0) holding num and True is returned. On a miss,
        ''' i becomes a suggested slot derived from the last non-zero index and IntNumS, IntNumS is
        ''' updated, and False is returned. Example: intNum 3,7,9,4 then zeros, num 5, IntNumS 0:
        ''' the last non-zero index is 3, the Else branch gives i = 2, IntNumS becomes 2.
        ''' </summary>
        Public Function INumFind(ByVal num As Integer, ByRef i As Integer) As Boolean

            ' FindLastIndex searches all 11 slots; when num is 0 any trailing zero slot matches,
            ' so zero is reported as found whenever a later slot is empty.
            i = Array.FindLastIndex(Me.intNum, Function(ii As Integer) ii = num)
            If i > 0 Then

                Return True
            Else
                i = Array.FindLastIndex(Me.intNum, Function(ii As Integer) ii <> 0)

                If i > 1 Then
                    ' Worked case for a cursor already set: with IntNumS 2 and a last non-zero
                    ' index of 3 the first branch gives i = 1; with IntNumS 1 the index is kept
                    ' unchanged and then stored as the new cursor.
                    If Me.IntNumS > 1 AndAlso i > Me.IntNumS Then
                        i = Me.IntNumS - 1
                    ElseIf (Me.IntNumS = 1) Then
                    Else
                        i = i - 1
                    End If
                Else
                    i = 1
                End If
                ' Storing the result in IntNumS is a change to this structure, so it persists only
                ' for the variable or array element the method was called on.
                Me.IntNumS = CType(i, Byte)
                Return False
            End If

        End Function

        ''' <summary>
        ''' True only when num is positive, intNum(0) is positive, and num appears at index 1 or
        ''' higher; the search still covers all 11 slots rather than only the first intNum(0)
        ''' entries.
        ''' </summary>
        Public Function INumFind(ByVal num As Short) As Boolean

            If num <= 0 Then Return False
            If Me.intNum(0) <= 0 Then Return False
            Dim i = Array.FindLastIndex(Me.intNum, Function(ii As Integer) ii = num)
            If i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function
        ''' <summary>
        ''' True when any positive entry among intNum(1..intNum(0)) equals any entry among
        ''' ARnum(1..ARnum(0)); both arrays use slot 0 as their entry count. Example: intNum
        ''' 2,5,8,... and ARnum 3,1,8,4: the entry 8 matches, so the result is True.
        ''' </summary>
        Public Function INumARFind(ByVal ARnum() As Short) As Boolean

            Dim INumARG() As Short = CType(Me.intNum.Clone(), Short())
            Dim ISNumArRange As Boolean = False
            ' Counters captured by the lambdas act as running indices, because Array.ForEach
            ' supplies only the elements.
            Dim ISNumArMemberCount As Short = 0
            Dim ISNumArMemberCheck As Short = 0
            Array.ForEach(Of Short)(INumARG, Sub(EEE As Short)
                                                 ' The index must be at least 1 and at most the count
                                                 ' in slot 0, and the scan does nothing more once a
                                                 ' match has been found.
                                                 If ISNumArMemberCount > 0 AndAlso ISNumArRange = False AndAlso ISNumArMemberCount <= INumARG(0) Then
                                                     If EEE > 0 Then
                                                         ISNumArMemberCheck = 0
                                                         Array.ForEach(ARnum, Sub(EEE2 As Short)
                                                                                  If (ISNumArMemberCheck > 0) AndAlso ISNumArRange = False AndAlso (ISNumArMemberCheck <= ARnum(0)) AndAlso (EEE = EEE2) Then
                                                                                      ISNumArRange = True
                                                                                  End If
                                                                                  ISNumArMemberCheck += 1
                                                                              End Sub)
                                                     End If
                                                 End If
                                                 ISNumArMemberCount += 1
                                             End Sub)
            Return ISNumArRange

        End Function

        ''' <summary>
        ''' True when num appears at index 1 or higher of intKnum; i receives the last matching
        ''' index, or -1 when there is none. Nothing for an Integer is 0, so both tests require a
        ''' positive index.
        ''' </summary>
        Public Function IKnumFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean

            i = Array.FindLastIndex(Me.intKnum, Function(ii As Integer) ii = num)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function

        ''' <summary>
        ''' The argument is ignored; both arrays get 11 zeroed slots.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim Me.intNum(10)
            ReDim Me.intKnum(10)
        End Sub
        ''' <summary>
        ''' Creates missing arrays with 11 slots and keeps existing values; longer loaded arrays are
        ''' cut to 11.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve Me.intNum(10)
            ReDim Preserve Me.intKnum(10)

        End Sub

        ''' <summary>
        ''' Copies both arrays into a newly built cell; the source arrays must not be longer than
        ''' 11. IntNumS is not carried over, so the copy starts with 0.
        ''' </summary>
        Public Function Clones() As tblINDH

            Dim o As New tblINDH(True)
            Array.Copy(Me.intNum, o.intNum, Me.intNum.Length)
            Array.Copy(Me.intKnum, o.intKnum, Me.intKnum.Length)
            Return o

        End Function

    End Structure
    ''' <summary>
    ''' Second kind of placement cell: two 11-slot Short arrays plus a Byte count and five Byte
    ''' flags, all of which ClearAll resets.
    ''' </summary>
    Structure tblINDH2
        Dim intJnum() As Short
        Dim intHOPT() As Short
        Dim iBADCount As Byte
        Dim iBadFLG1 As Byte
        Dim iBadFLG2 As Byte
        Dim iBadFLG3 As Byte
        Dim iBadFLG4 As Byte
        Dim iBadFLG5 As Byte
        ''' <summary>
        ''' Zeroes the first 11 slots of both arrays and resets the count and all five flags; unlike
        ''' tblINDH.ClearAll it clears every field.
        ''' </summary>
        Public Sub ClearAll()
            Array.Clear(Me.intJnum, 0, 11)
            Array.Clear(Me.intHOPT, 0, 11)
            Me.iBADCount = 0
            Me.iBadFLG1 = 0
            Me.iBadFLG2 = 0
            Me.iBadFLG3 = 0
            Me.iBadFLG4 = 0
            Me.iBadFLG5 = 0

        End Sub
        Public Sub New(ByVal reNew As Boolean)
            ReDim Me.intJnum(10)
            ReDim Me.intHOPT(10)
        End Sub

        ''' <summary>
        ''' Finds the last index of intJnum whose value appears anywhere in num, slot 0 of num
        ''' included, and returns True if that index is 1 or more. Example: intJnum 0,4,6 then zeros
        ''' and num {6,9}: index 2 matches, True. If num contains 0, any empty slot after index 0
        ''' also matches.
        ''' </summary>
        Public Function JnumFind(ByVal num() As Short, Optional ByRef i As Integer = 0) As Boolean

            i = Array.FindLastIndex(Me.intJnum, Function(ii As Integer)
                                                    Return Array.Exists(num, Function(iii As Integer)
                                                                           If ii = iii Then
                                                                               Return True
                                                                           Else
                                                                               Return False
                                                                           End If
                                                                       End Function)

                                                End Function)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function
        ''' <summary>
        ''' Single-value form of the search above: True when num sits at index 1 or higher; with num
        ''' 0, any empty slot after index 0 counts as a hit.
        ''' </summary>
        Public Function JnumFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean

            i = Array.FindLastIndex(Me.intJnum, Function(ii As Integer) ii = num)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function

        ''' <summary>
        ''' Same search on intHOPT; i receives the last matching index, or -1 when there is none.
        ''' </summary>
        Public Function HOPTFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean

            i = Array.FindLastIndex(Me.intHOPT, Function(ii As Integer) ii = num)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function
        ''' <summary>
        ''' Same test as HOPTFind, but i is ByVal, so the caller never receives the index.
        ''' </summary>
        Public Function HOPTPredict(ByVal num As Integer, Optional ByVal i As Integer = 0) As Boolean

            i = Array.FindLastIndex(Me.intHOPT, Function(ii As Integer) ii = num)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False

            End If

        End Function

        ''' <summary>
        ''' False as soon as any slot holds 20..23 or 40..43; every other value, 0 and unlisted
        ''' values included, passes. Example: 10,32,0,... gives True and 10,21,... gives False. The
        ''' first Case and Case Else both return True, so only the second list affects the result.
        ''' </summary>
        Public Function HOPTsafe() As Boolean
            Return Array.TrueForAll(Me.intHOPT, Function(hpt As Short)
                                                    Select Case hpt
                                                        Case 10, 11, 12, 13, 30, 31, 32, 33, 0 : Return True
                                                        Case 20, 21, 22, 23, 40, 41, 42, 43 : Return False
                                                        Case Else : Return True
                                                    End Select
                                                End Function)
        End Function
        ''' <summary>
        ''' Same check, but also returns in LIndex the last non-zero slot of intHOPT (-1 when every
        ''' slot is zero), computed whether or not the check passes.
        ''' </summary>
        Public Function HOPTsafe(ByRef LIndex As Integer) As Boolean

            LIndex = Array.FindLastIndex(Me.intHOPT, Function(hpt As Short) hpt <> 0)
            Return Array.TrueForAll(Me.intHOPT, Function(hpt As Short)
                                                    Select Case hpt
                                                        Case 10, 11, 12, 13, 30, 31, 32, 33, 0 : Return True
                                                        Case 20, 21, 22, 23, 40, 41, 42, 43 : Return False
                                                        Case Else : Return True
                                                    End Select
                                                End Function)
        End Function
        ''' <summary>
        ''' Creates missing arrays with 11 slots and keeps existing values; the count and flags are
        ''' untouched.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve Me.intJnum(10)
            ReDim Preserve Me.intHOPT(10)

        End Sub

        ''' <summary>
        ''' MemberwiseClone copies the count and the five flags; both arrays are then cloned so the
        ''' copy is independent.
        ''' </summary>
        Public Function Clones() As tblINDH2

            Dim o As Object = Me.MemberwiseClone()
            Clones = CType(o, tblINDH2)
            Clones.intJnum = CType(Me.intJnum.Clone, Short())
            Clones.intHOPT = CType(Me.intHOPT.Clone, Short())

        End Function

    End Structure

    ''' <summary>
    ''' A 13-by-17 grid of tblINDH cells. The cells are structures, but each holds array references,
    ''' so a copied tblIN still reaches the same cell arrays through its DDHH reference.
    ''' </summary>
    Structure tblIN    '		配置表
        Dim DDHH(,) As tblINDH
        ''' <summary>
        ''' When the grid exists, the arrays of all 221 cells are zeroed in place, which reaches the
        ''' shared arrays even if this tblIN was passed by value. The returned value carries a grid
        ''' only when DDHH was Nothing; otherwise it is a default tblIN.
        ''' </summary>
        Public Function ClearAll() As tblIN
            Dim rew As tblIN
            If Me.DDHH Is Nothing Then
                rew = New tblIN(True)
            Else
                For cc = 0 To 12
                    For cnt = 0 To 16
                        Array.Clear(Me.DDHH(cc, cnt).intNum, 0, Me.DDHH(cc, cnt).intNum.Length)
                        Array.Clear(Me.DDHH(cc, cnt).intKnum, 0, Me.DDHH(cc, cnt).intKnum.Length)
                    Next
                Next
            End If
            Return rew
        End Function

        ''' <summary>
        ''' Builds 13 rows of 17 cells, each constructed separately so that no two cells share an
        ''' array.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            DDHH = New tblINDH(,) {
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)},
                {New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True), New tblINDH(True)}}
        End Sub

        ''' <summary>
        ''' Resizes the grid, then calls Initialize on each array element; a method call on an
        ''' element of a structure array acts on the stored element, so the cells' new arrays stay
        ''' in the grid.
        ''' </summary>
        Public Sub Initialize()

            ReDim Preserve Me.DDHH(12, 16)
            For i As Integer = 0 To 12
                For ii As Integer = 0 To 16
                    Me.DDHH(i, ii).Initialize()
                Next
            Next

        End Sub
        ''' <summary>
        ''' Builds a fresh grid and fills it with cloned cells; as with tblINDH.Clones, every
        ''' IntNumS in the copy is 0.
        ''' </summary>
        Public Function Clones() As tblIN

            Dim tbl As New tblIN(True)
            For cc As Byte = 0 To 12
                For i As Byte = 0 To 16
                    tbl.DDHH(cc, i) = Me.DDHH(cc, i).Clones

                Next i
            Next cc
            Return tbl

        End Function

    End Structure

    ''' <summary>
    ''' A 13-by-17 grid of tblINDH2 cells, allocated and cloned the same way as tblIN.
    ''' </summary>
    Structure tblIN2
        Dim DDHH(,) As tblINDH2
        Sub New(ByVal reNew As Boolean)
            DDHH = New tblINDH2(,) {
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)},
                {New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True), New tblINDH2(True)}}
        End Sub
        ''' <summary>
        ''' Resizes the grid and initializes each stored cell in place; the Byte counters cover
        ''' 0..12 and 0..16.
        ''' </summary>
        Sub Initialize()
            ReDim Preserve DDHH(12, 16)
            For i As Byte = 0 To 12
                For ii As Byte = 0 To 16
                    DDHH(i, ii).Initialize()
                Next ii
            Next

        End Sub
        ''' <summary>
        ''' A fresh grid filled with cloned cells, including their counts and flags.
        ''' </summary>
        Public Function Clones() As tblIN2
            Dim tbl As New tblIN2(True)
            For cc As Byte = 0 To 12
                For i As Byte = 0 To 16
                    tbl.DDHH(cc, i) = Me.DDHH(cc, i).Clones
                Next i
            Next cc
            Return tbl
        End Function
        ''' <summary>
        ''' Calls tblINDH2.ClearAll on each stored cell in place, clearing arrays, count and flags.
        ''' The returned value carries a grid only when DDHH was Nothing.
        ''' </summary>
        Public Function ClearAll() As tblIN2
            Dim rew As tblIN2
            If Me.DDHH Is Nothing Then
                rew = New tblIN2(True)
            Else
                For cc = 0 To 12
                    For cnt = 0 To 16
                        Me.DDHH(cc, cnt).ClearAll()
                    Next
                Next
            End If
            Return rew
        End Function

    End Structure
    ''' <summary>
    ''' Record whose arrays carry VBFixedArray and MarshalAs attributes; these attributes describe
    ''' the sizes to the Visual Basic file routines and to interop marshaling but allocate nothing,
    ''' so New or Initialize must create the arrays.
    ''' </summary>
    Structure tblTest
        Dim iNen As Integer
        Dim sNEN As String
        ''' <summary>
        ''' VBFixedArray(12,16) declares bounds 0..12 by 0..16, that is 221 elements, matching
        ''' SizeConst 221.
        ''' </summary>
        <VBFixedArray(12, 16)> <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=221)> Public LDDHH(,) As Integer
        ''' <summary>
        ''' Upper bound 120 means 121 elements, matching SizeConst 121; iLL and iTT below use the
        ''' same size.
        ''' </summary>
        <VBFixedArray(120)> <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=121)> Public iCC() As Integer
        <VBFixedArray(120)> <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=121)> Public iLL() As Integer
        <VBFixedArray(120)> <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=121)> Public iTT() As Integer
        Dim CC As Integer
        Dim RR As Integer

        ''' <summary>
        ''' Creates missing arrays at the declared sizes and keeps existing values; a loaded LDDHH
        ''' whose first bound is not 12 makes ReDim Preserve throw.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve Me.LDDHH(12, 16)
            ReDim Preserve Me.iCC(120)
            ReDim Preserve Me.iLL(120)
            ReDim Preserve Me.iTT(120)
        End Sub

        ''' <summary>
        ''' The argument is ignored; all four arrays are allocated at the sizes the attributes
        ''' declare.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim Me.LDDHH(12, 16)
            ReDim Me.iCC(120)
            ReDim Me.iLL(120)
            ReDim Me.iTT(120)
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies the scalar fields and the string; each array is then cloned so
        ''' the copy shares none of them.
        ''' </summary>
        Public Function Clones() As tblTest
            Dim o As Object = Me.MemberwiseClone()
            Clones = CType(o, tblTest)
            Clones.LDDHH = CType(Me.LDDHH.Clone, Integer(,))
            Clones.iCC = CType(Me.iCC.Clone, Integer())
            Clones.iLL = CType(Me.iLL.Clone, Integer())
            Clones.iTT = CType(Me.iTT.Clone, Integer())
        End Function
    End Structure

    '//////////////////////////////////////////////////////////////////////////////
    '名称：InitTb1416     機能：プロシージャの初期化
    '機能説明:   プロシージャの初期化
    'ﾊﾟﾗﾒｰﾀによる受渡し:     tbl(1416):ＴＢＬ
    'グローバル変数:    なし
    '戻り値： なし
    '
    '作成日：96/02/04 変更履歴：なし
    '
    '//（注意事項）
    Sub InitTb1416(ByRef tbl As tbl1416())
        ' Applies the grid initialization to every element of the array.
        Dim i As Integer

        ' Initialize is called on tbl(i) itself, so each stored element gets its grid; a For Each
        ' loop variable would be a copy and the new grids would be lost.
        For i = 0 To tbl.Length - 1 Step 1
            tbl(i).Initialize()
        Next i
    End Sub
    '//////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////
    '名称：InitTbClass     機能：プロシージャの初期化
    '機能説明:   プロシージャの初期化
    'ﾊﾟﾗﾒｰﾀによる受渡し:     tbl(Class):ＴＢＬ
    'グローバル変数:    なし
    '戻り値： なし
    '
    '作成日：96/02/04 変更履歴：なし
    '
    '//（注意事項）
    Sub InitTbClass(ByRef tbl As tblClass())
        ' Applies Initialize only to records that lack a grid.
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            ' Records that already have a grid are skipped, so their intLEN, intRoom and school
            ' name are not reset by tblClass.Initialize.
            If tbl(i).iOPT.iNM Is Nothing Then tbl(i).Initialize()
        Next i
    End Sub

    ''' <summary>
    ''' Allocates a zeroed grid for records that have none and changes no other field, in contrast
    ''' to InitTbClass.
    ''' </summary>
    Sub FixClass(ByRef tbl As tblClass())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next i
    End Sub

    '教室オブジェクト複製関数
    Function tClaClones(ByVal target As tblClass) As tblClass

        ' Thin wrapper over tblClass.Clones, so the copy owns its own option grid.
        Return target.Clones

    End Function
    '//////////////////////////////////////////////////////////////////////////////

    '//////////////////////////////////////////////////////////////////////////////
    '名称：InitTbLesson     機能：プロシージャの初期化
    '機能説明:   プロシージャの初期化
    'ﾊﾟﾗﾒｰﾀによる受渡し:     tbl(Lesson):ＴＢＬ
    'グローバル変数:    なし
    '戻り値： なし
    '
    '作成日：96/02/04 変更履歴：なし
    '
    '//（注意事項）
    Sub InitTbLesson(ByRef tbl As tblLesson())

        ' Initializes every lesson record, whether or not its grid already exists.
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            ' tblLesson.Initialize always writes the current gstrGakkoFLG, so this call overwrites
            ' the school name of every lesson in the array.
            tbl(i).Initialize()
        Next i
    End Sub

    ''' <summary>
    ''' Allocates a zeroed grid only where it is missing, leaving names and the school name
    ''' untouched.
    ''' </summary>
    Sub FixLesson(ByRef tbl As tblLesson())

        Dim i As Integer
        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next i

    End Sub
    '教室オブジェクト複製関数
    Function tLesClones(ByVal target As tblLesson) As tblLesson

        ' Thin wrapper over tblLesson.Clones; the source grid must exist.
        Return target.Clones


    End Function
    '//////////////////////////////////////////////////////////////////////////////
    '名称：InitTbTeach     機能：プロシージャの初期化
    '機能説明:   プロシージャの初期化
    'ﾊﾟﾗﾒｰﾀによる受渡し:     tbl(Teach:ＴＢＬ
    'グローバル変数:    なし
    '戻り値： なし
    '
    '作成日：96/02/04 変更履歴：なし
    '
    '//（注意事項）
    Sub InitTbTeach(ByRef tbl As tblTeach())
        ' Initializes only teacher records whose grid is missing.
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            ' tblTeach.Initialize only fills missing names and the grid, so the result matches
            ' InitTbClass's pattern without overwriting any set field.
            If tbl(i).iOPT.iNM Is Nothing Then tbl(i).Initialize()
        Next i
    End Sub
    ''' <summary>
    ''' Allocates a zeroed grid only where it is missing and changes nothing else.
    ''' </summary>
    Sub FixTeach(ByRef tbl As tblTeach())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next i
    End Sub
    '//////////////////////////////////////////////////////////////////////////////

    '//////////////////////////////////////////////////////////////////////////////
    '名称：InitTbJYU     機能：プロシージャの初期化
    '機能説明:   プロシージャの初期化
    'ﾊﾟﾗﾒｰﾀによる受渡し:     tbl(JYU):ＴＢＬ
    'グローバル変数:    なし
    '戻り値： なし
    '
    '作成日：96/02/04 変更履歴：なし
    '//（注意事項）
    Sub InitTbJYU(ByRef tbl As tblJYU())
        ' Initializes every element in place, creating any missing 33-slot arrays.
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            tbl(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Builds a new instance with 33-slot arrays and copies the source count and array contents
    ''' into it; a source array longer than 33 throws, and a shorter one leaves the remaining slots
    ''' at zero.
    ''' </summary>
    Function tJYUClones(ByVal target As tblJYU) As tblJYU

        Dim c As New tblJYU(True)
        c.numMAX = target.numMAX
        Array.Copy(target.intJnum, 0, c.intJnum, 0, target.intJnum.Length)
        Array.Copy(target.intDnum, 0, c.intDnum, 0, target.intDnum.Length)
        Array.Copy(target.intHnum, 0, c.intHnum, 0, target.intHnum.Length)
        Array.Copy(target.intHOPT, 0, c.intHOPT, 0, target.intHOPT.Length)
        Array.Copy(target.intKnum, 0, c.intKnum, 0, target.intKnum.Length)
        Return c

    End Function

    ''' <summary>
    ''' Brings every group record to working shape in place, including its rows' flag arrays.
    ''' </summary>
    Sub InitTbGOUDO(ByRef tbl As tblGOUDO())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            tbl(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Thin wrapper over tblGOUDO.Clones.
    ''' </summary>
    Function tblGoudoClones(ByVal target As tblGOUDO) As tblGOUDO

        Return target.Clones

    End Function
    ''' <summary>
    ''' Shifts the global JUGYO entries left by Count starting at index, cloning each moved entry;
    ''' the array length stays the same and the last Count slots keep their previous values.
    ''' Example: length 10, index 2, Count 3: slots 2..6 receive clones of 5..9 and slots 7..9 are
    ''' left as they were. Any exception, such as a Nothing JUGYO, returns False.
    ''' </summary>
    Function RemoveJYUGYO(ByVal index As Integer, ByVal Count As Integer) As Boolean
        Try

            Dim k As Integer = 0
            For ccc As Integer = index + Count To JUGYO.Length - 1
                JUGYO(index + k) = JUGYO(ccc).Clones
                k += 1
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Initializes every lesson entry in place, padding names and creating any missing arrays.
    ''' </summary>
    Sub InitTbJYUGYO(ByRef tbl As tblJYUGYO())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            tbl(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Thin wrapper over tblJYUGYO.Clones.
    ''' </summary>
    Function tJYUGYOClones(ByVal target As tblJYUGYO) As tblJYUGYO

        Return target.Clones

    End Function

    ''' <summary>
    ''' Initializes every cell in place.
    ''' </summary>
    Sub InitTbINDH(ByRef tbl As tblINDH())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            tbl(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Thin wrapper over tblINDH.Clones, so the copy's IntNumS is 0.
    ''' </summary>
    Function tinDHClones(ByVal target As tblINDH) As tblINDH

        Return target.Clones

    End Function

    ''' <summary>
    ''' Initializes only grids that are missing; existing grids are left as they are.
    ''' </summary>
    Sub InitTbIN(ByRef tbl As tblIN())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).DDHH Is Nothing Then tbl(i).Initialize()

        Next i

    End Sub

    ''' <summary>
    ''' Clears the four global tblIN tables. With more than 3 cores, Parallel.For runs iterations
    ''' 0..3 (the upper bound is exclusive), one table each; the tables do not share cells, so the
    ''' iterations never touch the same arrays.
    ''' </summary>
    Sub ReDimIN()
        If gintCores > 3 Then
            Parallel.For(0, 4, Function(i As Integer)
                                   Select Case i
                                       ' The lambda receives a copy of each tblIN, but DDHH is a
                                       ' reference to the shared grid, so clearing the first 11
                                       ' slots of each cell's arrays changes the stored data.
                                       Case 0 : Array.ForEach(Of tblIN)(定義.InClass, Function(tib As tblIN)
                                                                                          If tib.DDHH Is Nothing Then
                                                                                              Return New tblIN(True)
                                                                                          Else
                                                                                              For cc = 0 To 12
                                                                                                  For cnt = 0 To 16
                                                                                                      Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                      Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                                  Next
                                                                                              Next
                                                                                          End If
                                                                                      End Function)
                                       Case 1 : Array.ForEach(Of tblIN)(定義.InRoom, Function(tib As tblIN)
                                                                                         If tib.DDHH Is Nothing Then
                                                                                             Return New tblIN(True)
                                                                                         Else
                                                                                             For cc = 0 To 12
                                                                                                 For cnt = 0 To 16
                                                                                                     Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                     Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                                 Next
                                                                                             Next
                                                                                         End If
                                                                                     End Function)
                                       Case 2 : Array.ForEach(Of tblIN)(定義.InLesson, Function(tib As tblIN)
                                                                                           If tib.DDHH Is Nothing Then
                                                                                               Return New tblIN(True)
                                                                                           Else
                                                                                               For cc = 0 To 12
                                                                                                   For cnt = 0 To 16
                                                                                                       Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                       Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                                   Next
                                                                                               Next
                                                                                           End If
                                                                                       End Function)

                                       Case 3 : Array.ForEach(Of tblIN)(定義.InTeach, Function(tib As tblIN)
                                                                                          If tib.DDHH Is Nothing Then
                                                                                              Return New tblIN(True)
                                                                                          Else
                                                                                              For cc = 0 To 12
                                                                                                  For cnt = 0 To 16
                                                                                                      Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                      Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                                  Next
                                                                                              Next
                                                                                          End If
                                                                                      End Function)
                                       ' Only 0..3 reach the Select, so this branch is not
                                       ' reached.
                                       Case Else : Return Nothing
                                   End Select
                               End Function)
        Else
            ' The sequential path does the same clearing through tblIN.ClearAll, which also works
            ' on the shared grid through the copy's DDHH reference.
            Array.ForEach(Of tblIN)(定義.InClass, Sub(tib As tblIN) tib.ClearAll())
            Array.ForEach(Of tblIN)(定義.InRoom, Sub(tib As tblIN) tib.ClearAll())
            Array.ForEach(Of tblIN)(定義.InLesson, Sub(tib As tblIN) tib.ClearAll())
            Array.ForEach(Of tblIN)(定義.InTeach, Sub(tib As tblIN) tib.ClearAll())
        End If
    End Sub

    ''' <summary>
    ''' Clears the four global tblIN2 tables, one per Parallel.For iteration when more than 3 cores
    ''' are available; the count and flags of every cell are reset as well as the arrays.
    ''' </summary>
    Sub ReDimIN2()
        If gintCores > 3 Then
            Parallel.For(0, 4, Sub(i As Integer)
                                   Select Case i
                                       Case 0 : Array.ForEach(Of tblIN2)(定義.InClass2, Sub(tib As tblIN2) tib.ClearAll())
                                       Case 1 : Array.ForEach(Of tblIN2)(定義.InRoom2, Sub(tib As tblIN2) tib.ClearAll())
                                       Case 2 : Array.ForEach(Of tblIN2)(定義.InLesson2, Sub(tib As tblIN2) tib.ClearAll())
                                       Case 3 : Array.ForEach(Of tblIN2)(定義.InTeach2, Sub(tib As tblIN2) tib.ClearAll())
                                   End Select
                               End Sub)
        Else
            Array.ForEach(Of tblIN2)(定義.InClass2, Sub(tib As tblIN2) tib.ClearAll())
            Array.ForEach(Of tblIN2)(定義.InRoom2, Sub(tib As tblIN2) tib.ClearAll())
            Array.ForEach(Of tblIN2)(定義.InLesson2, Sub(tib As tblIN2) tib.ClearAll())
            Array.ForEach(Of tblIN2)(定義.InTeach2, Sub(tib As tblIN2) tib.ClearAll())
        End If
    End Sub

    ''' <summary>
    ''' Clears all eight global tables at once, always through Parallel.For regardless of gintCores:
    ''' iterations 0..3 handle the tblIN2 tables and 4..7 the tblIN tables.
    ''' </summary>
    Sub ReDimInAll()

        Parallel.For(0, 8, Sub(i As Integer)
                               Select Case i
                                   Case 0 : Array.ForEach(Of tblIN2)(定義.InClass2, Sub(tib As tblIN2) tib.ClearAll())
                                   Case 1 : Array.ForEach(Of tblIN2)(定義.InRoom2, Sub(tib As tblIN2) tib.ClearAll())
                                   Case 2 : Array.ForEach(Of tblIN2)(定義.InLesson2, Sub(tib As tblIN2) tib.ClearAll())
                                   Case 3 : Array.ForEach(Of tblIN2)(定義.InTeach2, Sub(tib As tblIN2) tib.ClearAll())
                                   Case 4 : Array.ForEach(Of tblIN)(定義.InClass, Function(tib As tblIN)
                                                                                      If tib.DDHH Is Nothing Then
                                                                                          Return New tblIN(True)
                                                                                      Else
                                                                                          For cc = 0 To 12
                                                                                              For cnt = 0 To 16
                                                                                                  Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                  Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                              Next
                                                                                          Next
                                                                                      End If
                                                                                  End Function)
                                   Case 5 : Array.ForEach(Of tblIN)(定義.InRoom, Function(tib As tblIN)
                                                                                     If tib.DDHH Is Nothing Then
                                                                                         Return New tblIN(True)
                                                                                     Else
                                                                                         For cc = 0 To 12
                                                                                             For cnt = 0 To 16
                                                                                                 Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                 Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                             Next
                                                                                         Next
                                                                                     End If
                                                                                 End Function)
                                   Case 6 : Array.ForEach(Of tblIN)(定義.InLesson, Function(tib As tblIN)
                                                                                       If tib.DDHH Is Nothing Then
                                                                                           Return New tblIN(True)
                                                                                       Else
                                                                                           For cc = 0 To 12
                                                                                               For cnt = 0 To 16
                                                                                                   Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                   Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                               Next
                                                                                           Next
                                                                                       End If
                                                                                   End Function)

                                   Case 7 : Array.ForEach(Of tblIN)(定義.InTeach, Function(tib As tblIN)
                                                                                      If tib.DDHH Is Nothing Then
                                                                                          Return New tblIN(True)
                                                                                      Else
                                                                                          For cc = 0 To 12
                                                                                              For cnt = 0 To 16
                                                                                                  Array.Clear(tib.DDHH(cc, cnt).intNum, 0, 11)
                                                                                                  Array.Clear(tib.DDHH(cc, cnt).intKnum, 0, 11)
                                                                                              Next
                                                                                          Next
                                                                                      End If
                                                                                  End Function)
                               End Select
                           End Sub)

    End Sub

    ''' <summary>
    ''' Initializes two arrays of grids; with equal lengths one loop handles both, otherwise each
    ''' array gets its own loop, with the same result. Unlike InitTbIN it also initializes grids
    ''' that already exist, which keeps their contents because Initialize uses ReDim Preserve.
    ''' </summary>
    Sub InitTbINand2(ByRef tbl As tblIN(), ByRef tbl2 As tblIN2())
        Dim i As Integer
        If tbl.Length = tbl2.Length Then
            For i = 0 To tbl.Length - 1 Step 1
                tbl(i).Initialize()
                tbl2(i).Initialize()
            Next i
        Else
            For i = 0 To tbl.Length - 1 Step 1
                tbl(i).Initialize()
            Next i
            For i = 0 To tbl2.Length - 1 Step 1
                tbl2(i).Initialize()
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Builds a new grid and copies both arrays of every cell; IntNumS stays 0 in the copy, and
    ''' each source array must fit the 11 slots of the new cells.
    ''' </summary>
    Function tINClones(ByVal target As tblIN) As tblIN

        Dim tbl As New tblIN(True)
        For cc As Byte = 0 To 12
            For i As Byte = 0 To 16
                Array.Copy(target.DDHH(cc, i).intNum, tbl.DDHH(cc, i).intNum, target.DDHH(cc, i).intNum.Length)
                Array.Copy(target.DDHH(cc, i).intKnum, tbl.DDHH(cc, i).intKnum, target.DDHH(cc, i).intKnum.Length)
            Next i
        Next cc
        Return tbl

    End Function
    ''' <summary>
    ''' Copies the source arrays into the target grid's existing cell arrays. Although target is
    ''' passed ByVal, its DDHH is a reference, so the caller's grid is overwritten; the copy length
    ''' comes from the target arrays, so the source arrays must be at least as long.
    ''' </summary>
    Sub tINClones(ByVal source As tblIN, ByVal target As tblIN)
        For cc As Byte = 0 To 12
            For i As Byte = 0 To 16
                Array.Copy(source.DDHH(cc, i).intNum, target.DDHH(cc, i).intNum, target.DDHH(cc, i).intNum.Length)
                Array.Copy(source.DDHH(cc, i).intKnum, target.DDHH(cc, i).intKnum, target.DDHH(cc, i).intKnum.Length)
            Next i
        Next cc
    End Sub

    ''' <summary>
    ''' Initializes only grids that are missing.
    ''' </summary>
    Sub InitTbIN2(ByRef tbl As tblIN2())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).DDHH Is Nothing Then tbl(i).Initialize()

        Next i

    End Sub
    ''' <summary>
    ''' Thin wrapper over tblIN2.Clones.
    ''' </summary>
    Function tIN2Clones(ByVal target As tblIN2) As tblIN2

        Return target.Clones

    End Function
    ''' <summary>
    ''' Overwrites the target grid with the source cells: each assignment goes through
    ''' target.DDHH(cc, i), an element of the shared grid array, so the count, flags and array
    ''' contents reach the caller's grid even though target is passed ByVal.
    ''' </summary>
    Sub tIN2Clones(ByVal source As tblIN2, ByVal target As tblIN2)
        For cc As Byte = 0 To 12
            For i As Byte = 0 To 16
                target.DDHH(cc, i).iBADCount = source.DDHH(cc, i).iBADCount
                target.DDHH(cc, i).iBadFLG1 = source.DDHH(cc, i).iBadFLG1
                target.DDHH(cc, i).iBadFLG2 = source.DDHH(cc, i).iBadFLG2
                target.DDHH(cc, i).iBadFLG3 = source.DDHH(cc, i).iBadFLG3
                target.DDHH(cc, i).iBadFLG4 = source.DDHH(cc, i).iBadFLG4
                target.DDHH(cc, i).iBadFLG5 = source.DDHH(cc, i).iBadFLG5
                Array.Copy(source.DDHH(cc, i).intJnum, target.DDHH(cc, i).intJnum, target.DDHH(cc, i).intJnum.Length)
                Array.Copy(source.DDHH(cc, i).intHOPT, target.DDHH(cc, i).intHOPT, target.DDHH(cc, i).intHOPT.Length)
            Next i
        Next cc
    End Sub

    ''' <summary>
    ''' Initializes only records whose LDDHH array is missing; the other arrays are assumed present
    ''' whenever LDDHH is.
    ''' </summary>
    Sub InitTbTest(ByRef tbl As tblTest())
        Dim i As Integer

        For i = 0 To tbl.Length - 1 Step 1
            If tbl(i).LDDHH Is Nothing Then tbl(i).Initialize()

        Next i

    End Sub
    ''' <summary>
    ''' Thin wrapper over tblTest.Clones.
    ''' </summary>
    Function tTestClones(ByVal target As tblTest) As tblTest
        Return target.Clones
    End Function

    '//////////////////////////////////////////////////////////////////////////////
    Structure tblSSJJ
        ''' <summary>
        ''' Flag stored together with the counts below; the record is held in the global sjEditFlg.
        ''' </summary>
        Dim iSJFlg As Integer
        Dim iSS As Integer      '時数
        Dim iJJ As Integer      '人数
        Dim iRFlg As Integer
    End Structure
    ''' <summary>
    ''' Module-wide flag, False at load, shared by every piece of code that reads or sets it.
    ''' </summary>
    Public DRGflg As Boolean = False

    ''' <summary>
    ''' Cursors shared across the program; they stay Nothing until assigned.
    ''' </summary>
    Public PictIcnMou As Cursor
    Public PictIcnDrg As Cursor
    Public PictIcnDrg2 As Cursor
    Public PRCHelp As Process
    Public PINFHelp As ProcessStartInfo
    Public GstrNameOfHelpP As String
    ''' <summary>
    ''' Help file name, which the fields above can combine with a path to start help.
    ''' </summary>
    Public Const gcsHelpFileName As String = "nordalix.hlp"

    ''' <summary>
    ''' The filter strings use the standard "description|pattern" form and can be joined with "|"
    ''' when several file types are offered in one dialog.
    ''' </summary>
    Public Const gconstFileoutFilter0 As String = "すべてのファイル (*.*)|*.*"
    Public Const gconstFileoutFilter1 As String = "以前の時間割データ (*.idd)|*.idd"
    Public Const gconstFileoutFilter2 As String = "時間割データ (*.ide)|*.ide"
    Public Const gconstFileoutFilter3 As String = "授業簡単設定データ (*.idx)|*.idx"
    Public Const gconstFileoutFilter4 As String = "テキストデータ (*.txt)|*.txt"
    Public Const gconstFileoutFilter8 As String = "CSV形式データ (*.csv)|*.csv"
    Public Const gconstFileoutFilter9 As String = "教室テキストデータ (*.dat)|*.dat"
    Public Const gconstFileoutFilter15 As String = "HTML形式データ (*.htm)|*.htm"
    Public Const gconstFileoutFilter16 As String = "HTML形式データ (*.html)|*.html"
    Public gstrHTMLSize As String
    Public gstrHTMLHome As String
    ''' <summary>
    ''' Shared integers named for a maximum and a current value; nothing here sets them.
    ''' </summary>
    Public GintThrMax As Integer
    Public GintThrCur As Integer

    Public gintGuideNum As Integer
    Public gintGuideFLG As Integer
    Public gintTeaOptsel As Integer
    Public gintLesOptsel As Integer
    ''' <summary>
    ''' These integer fields start at 0 and are plain shared state with no logic attached here.
    ''' </summary>
    Public MESfrmLessonOPTSel As Integer
    Public MESfrmTeachOPTSel As Integer
    Public MESfrmTeachOPTSet As Integer
    Public MESfrmLessonOPTSet As Integer
    Public MESfmdcPrnFrm1 As Integer
    Public MESfmdcPrnFrm12 As Integer
    Public MESfmdcPrnFrm2 As Integer
    Public MESfmdcPrnFrm3 As Integer
    Public MESfmdcPrnFrm5 As Integer
    Public MESfmdcPrnFrm6 As Integer
    Public MESfmdcPrinSettei As Integer
    Public MESfmdcPrinSettei1 As Integer
    Public MESfmdcPrinSettei2 As Integer
    Public MESfmdcPrinSettei3 As Integer
    Public MESfmdcPrinSetteiT As Integer
    Public MESfrmClassA As Integer
    Public MESfrmRoomA As Integer
    Public MESfrmLessonA As Integer
    Public MESfrmTeachA As Integer
    Public MESfrmTeachKA As Integer
    Public MESfrmClassS As Integer
    Public MESfrmRoomS As Integer
    Public MESfrmLessonS As Integer
    Public MESfrmTeachS As Integer
    Public MESfrmClassJSA As Integer
    Public MESfrmClassJA As Integer
    Public MESfrmRoomJA As Integer
    Public MESfrmLessonJA As Integer
    Public MESfrmTeachJA As Integer
    Public MESfrmClassJS As Integer
    Public MESfrmRoomJS As Integer
    Public MESfrmLessonJS As Integer
    Public MESfrmTeachJS As Integer
    Public MESfrmTenall As Integer
    Public MESfrmTenav2 As Integer
    Public MESfrmTenav3 As Integer
    Public MESfrmSetteiWZ As Integer
    Public MESfrmSetteiWZ1a As Integer
    Public MESfrmSetteiWZ1b As Integer
    Public MESfrmSetteiWZ2 As Integer
    Public MESfrmsinki As Integer
    Public MESfrmJyugyo As Integer
    Public MESfrmSJyugyo As Integer
    Public MESfrmOption As Integer
    Public MESfrmOptionSP As Integer
    Public MESfrmOptionV As Integer
    Public MESfrmPreView As Integer
    Public MESfrmJID As Integer
    Public MESfrmTEIAN As Integer
    Public MESfrmKMKakikae As Integer
    Public MESfrmColor As Integer
    Public MESfrmSetteiWZ3 As Integer

    ''' <summary>
    ''' Twelve strings, indices 0..11.
    ''' </summary>
    Public gstrGuideMES(11) As String
    Public GYOJIFLG As Integer
    ''' <summary>
    ''' Shared tblCRLT; as a default value its flag array is Nothing until New(True) or Initialize
    ''' is applied.
    ''' </summary>
    Public sjCRLT As tblCRLT
    Public BolAKorNot As Boolean

    Public giJIDJS As Integer
    Public giJIDJJ As Integer
    Public giJIDSS As Integer
    Public gSPFlg As Integer                                     'Set次処理項目(J)から一時処理項目(B) GET次変数(S)へ一時処理へ飛んできたか？
    Public gSPFlg2 As Integer                                    'Set次処理項目(J)から一時処理項目(B) GET次変数(S)へ一時処理へ飛んできたか？
    Public gSPFlgS As Integer                                    'Set次処理項目(J)から一時処理項目(B) GET次変数(S)へ一時処理へ飛んできたか？
    Public gSPFlgDG As Integer

    ''' <summary>
    ''' Shared instance of the four-integer record defined above.
    ''' </summary>
    Public sjEditFlg As tblSSJJ
    Public gintFRAME As Integer
    Public gintEnableFLG As Integer
    Public gintShiteFLG As Integer
    Public gintKaigiCNT As Integer
    Public intTjunMaxMAX As Integer                                         '印刷項目数(授業)

    Public gstrAplPath As String
    ''' <summary>
    ''' Read by the constructors of tblClass and tblTeach and by the Initialize methods of tblClass
    ''' and tblLesson, so it must be set before those records are built or initialized.
    ''' </summary>
    Public gstrGakkoFLG As String                                      '学校名（省略形）
    Public gintCNO As Integer                                      '学校№
    Public gintRNO As Integer                                      '一覧№
    Public gintLNO As Integer                                      '選択№
    Public gintTNO As Integer                                      '修正№
    ''' <summary>
    ''' ReDimIN and ReDimIN2 switch to Parallel.For only when this value is greater than 3; at 0
    ''' they take the sequential path.
    ''' </summary>
    Public gintCores As Integer '         スレッド処理○
    Public GSngSysFntHRatio As Single 'フォントサイズ(高さの比以外設定ケース1)

    Public gintResolution As Integer '解像度(1440,1080の時１：1024,768の時２：3840,2160の時3)
    Public gintFontRatio As Integer                                       'ガイドフォントの比
    Public gintFontRatiov2 As Integer
    Public gintFontRatioS As Integer
    Public gintFontRatioT As Integer
    Public gintFontRatioL As Integer
    Public gintFontRatioC As Integer
    Public gintFontRatioR As Integer
    Public gTeachAFLG As Integer                                       'テキスト出力フラグ
    Public gClassAFLG As Integer                                       'テキスト出力フラグ
    Public gLessonAFLG As Integer                                       'テキスト出力フラグ
    Public gRoomAFLG As Integer                                       'テキスト出力フラグ

    Public gintCColorFlg As Integer                                     ' 2018/06/07 add
    Public gintRColorFlg As Integer                          '2018/06/07 add
    Public gintLColorFlg As Integer                          '2018/06/17 add
    Public gintTColorFlg As Integer                          '2018/06/07 add
    Public gintSColorFlg As Integer                          '2018/06/07 add
    Public gintJColorFlg As Integer                          '2018/06/07 add

    Public TCHGFlg3 As Integer
    Public CCHGFlg3 As Integer
    Public LCHGFlg3 As Integer
    Public RCHGFlg3 As Integer
    Public frmAutoReportFLG As Boolean
    Public gintOPTKamMAX As Integer
    Public gintTeachMASK As Integer
    Public gintClassMASK As Integer
    Public gintLessonMASK As Integer
    Public gintSMASK As Integer
    Public gintSIKO As Integer                                           '時間数
    Public gintABC As Integer                                           'ABCクリック
    Public gintONAJI As Integer                                           '同時限同一科目ペナルティ
    Public gintONAJIJS As Integer                                           '同時限同一科目ペナルティ
    Public gintNoTndm As Integer
    Public gintONAJIJSEN As Integer                                           '同時限同一科目ペナルティ
    Public gintOPTMAX As Integer                                           '先生の上限
    Public gintOPTREN As Integer                                           '先生の連続
    Public gintOPTRENBRK As Integer                                           '先生の連続時限ブレーク
    Public gintOPTDBLV As Integer                                           '先生の連続時限ブレーク
    Public gintOPTGOZEN As Integer                                           '先生の連続時限ブレーク
    Public gintOPTYOKO As Integer                                           '先生の連続時限ブレーク

    Public gintRENDO As Integer                                           '時間連動
    Public gintAIRENDO As Integer                                           'AI時間連動

    Public gintTEIAN As Integer      '優先フラグ
    Public gintTEIANColor As Integer      '優先フラグ
    Public gintLCNT As Integer                                           'AI優先数
    Public gintOPTCHO As Integer                                           '授業調整
    Public gintTryLIMIT As Integer                                           '試行数上限
    Public gintTEIANV As Integer                                           '提案の見方
    Public gintOSIDASI As Integer                                           'ABCクリック
    Public gintOSIDASIRoom As Integer                                           '2013/9/10 add
    Public gintSINTYOK As Integer                                         '数による調節
    Public gintOPT1JKN As Integer                                          '１時限目
    Public gintOPT1JKI As Integer                                          '１時間
    Public gintJOHOV As Integer                                          '情報活用Ver
    Public gintAutoNUM As Integer                                          '自動作成した時間割数
    Public gintSSName As Integer
    Public gintGuideMSG As Integer
    Public gintGuideMSGB As Integer                                          '＊ガイドをクリックした処理対象に応じた行先表示色
    Public gintTCLSRen As Integer

    Public gintClass As Integer
    Public gintLesson As Integer
    Public gintRoom As Integer
    Public gintTeach As Integer
    Public gintSJyugyo As Integer
    Public gintJyugyo As Integer
    Public gintKOMA As Integer
    Public gintNOKORI As Integer
    Public gintNOKORISJ As Integer
    Public gintMatteFLG As Integer
    Public gSavedDate As Date
    Public gSavedTime As Date
    ''' <summary>
    ''' Class_Renamed and Room share the tblClass type, so InitTbClass, FixClass and tClaClones
    ''' serve both lists.
    ''' </summary>
    Public Class_Renamed() As tblClass                   '         クラス構造体定義
    Public wkClass() As tblClass                   '         クラス構造体定義
    Public wkClass2() As tblClass                   '         クラス構造体定義
    Public Room() As tblClass                   '         クラス構造体定義
    Public wkRoom() As tblClass                   '         クラス構造体定義
    Public wkRoom2() As tblClass                   '         クラス構造体定義
    Public Lesson() As tblLesson
    Public wkLesson() As tblLesson
    Public wkLesson2() As tblLesson
    Public Teach() As tblTeach
    Public wkTeach() As tblTeach
    Public wkTeach2() As tblTeach
    ''' <summary>
    ''' Group records; the ones created with New(True) or passed through InitTbGOUDO hold 51 rows
    ''' each.
    ''' </summary>
    Public Sentaku() As tblGOUDO
    Public HnSENTAKU() As tblGOUDO
    Public PwkSENTAKU() As tblGOUDO
    Public WKSentak2() As tblGOUDO
    ''' <summary>
    ''' The global lesson-entry array that RemoveJYUGYO shifts in place.
    ''' </summary>
    Public JUGYO() As tblJYUGYO
    Public HnJUGYO() As tblJYUGYO
    ''' <summary>
    ''' The four tblIN tables and four tblIN2 tables that ReDimIN, ReDimIN2 and ReDimInAll clear,
    ''' each of whose elements holds a 13-by-17 grid once initialized.
    ''' </summary>
    Public InClass() As tblIN
    Public InClass2() As tblIN2
    Public InRoom() As tblIN
    Public InRoom2() As tblIN2
    Public InLesson() As tblIN
    Public InLesson2() As tblIN2
    Public InTeach() As tblIN
    Public InTeach2() As tblIN2

    ''' <summary>
    ''' Further tables of the same two grid types, with integer fields below; none of the routines
    ''' above clears them.
    ''' </summary>
    Public HnClass() As tblIN
    Public HnClass2() As tblIN2
    Public HnRoom() As tblIN
    Public HnRoom2() As tblIN2
    Public HnTeach() As tblIN
    Public HnTeach2() As tblIN2
    Public intHnClass As Integer
    Public intHnRoom As Integer
    Public intHnTeach As Integer

    ''' <summary>
    ''' Two-dimensional array left unallocated until code elsewhere sizes it.
    ''' </summary>
    Public Tjikan(,) As Integer
    Public TenaVFLGT As Integer
    Public TenaVFLGC As Integer
    Public TenaVFLGR As Integer
    Public TenaVFLGL As Integer
    Public JisyuCC As Integer                     '時数変更クラス
    Public JisyuRR As Integer                     '時数変更クラス
    Public JisyuLL As Integer                     '時数変更クラス
    Public JisyuTT As Integer                     '時数変更クラス
    Public JisyuTTH As Integer                     '時数変更クラス
    Public JisyuHH As Integer                     '時数変更クラス
    Public JisyuDD As Integer                     '時数変更クラス
    Public JisyuFLG As Integer                     '時数変更クラス
    Public JisyuSJ As Integer                     '時数変更クラス
    Public JisyuJNO As Integer                     '時数変更クラス
    Public JisyuJJ As Integer
    Public JisyuJnum As Integer
    Public JisyuKnum As Integer
    Public JisyuHOPT As Integer
    Public TeianYSize As Integer
    Public JyugyoYSize As Integer
    ''' <summary>
    ''' Declared as Object, so any value can be stored and access to it is late-bound.
    ''' </summary>
    Public SentakYSize As Object
    Public gstrDataFileName As String
    Public gstrDataPathName As String
    Public gstrGetFile As String
    Public gstrGetPath As String
    Public gstrDESTPATH As String
    Public gstrGName As String
    Public gintHiruyasumi As Integer
    Public gstrJName As String
    Public gintDAME As Integer
    Public gintDay As Integer
    Public gintHour As Integer                                               '★中
    Public gintMAX As Integer
    Public gintSaveAuto As Integer
    Public gstrSavePath As String
    Public gstrUsrID As String
    Public gintAtoBMAX As Integer
    Public gintIdoSel As Integer
    Public gintSPv3 As Integer
    Public gintSWide As Integer
    Public fCNTitle As String
    Public fCNOldName As String
    Public fCNNewName As String
    Public fCNWidth As Integer
    Public gstrOptReg As String
    Public gstrOptionSettei As String

    Public BackFLG As Integer
    Public sinkiMODE As Integer
    Public giSChoiceFLG As Integer
    Public giRecentNumber As Integer
    Public giRecentNumMAX As Integer
    Public gintModeFLG As Integer
    Public gintModeBAK As Integer
    Public gintUpdateFlg As Integer
    Public gintCHUDAN As Integer
    Public iCHUDAN As Integer
    Public gflgDO As Integer

    ''' <summary>
    ''' Eight bitmaps each (indices 0..7), Nothing until loaded.
    ''' </summary>
    Public SinG(7) As Bitmap
    Public SinK(7) As Bitmap

    ''' <summary>
    ''' 64 bitmaps, indices 0..63.
    ''' </summary>
    Public ClsO(63) As Bitmap

    ''' <summary>
    ''' 21 tblTest records created at module load with all their arrays allocated, the same count as
    ''' the 21-entry gstrNEN and glngNENColor arrays.
    ''' </summary>
    Public tNen() As tblTest = {New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True),
                                New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True),
                                New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True), New tblTest(True)}
    Public sintNum As Integer
    Public ViewXFC As Integer
    Public ViewYFC As Integer
    Public ViewXFC2 As Integer
    Public ViewYFC2 As Integer
    Public ViewXFR As Integer
    Public ViewYFR As Integer
    Public ViewXFR2 As Integer
    Public ViewYFR2 As Integer
    Public ViewXFL As Integer
    Public ViewYFL As Integer
    Public ViewXFL2 As Integer
    Public ViewYFL2 As Integer
    Public ViewXFT As Integer
    Public ViewYFT As Integer
    Public ViewXFT2 As Integer
    Public ViewYFT2 As Integer
    Public ViewXFTK As Integer
    Public ViewYFTK As Integer
    Public ViewXFTV As Integer
    Public ViewYFTV As Integer
    Public ViewXFV As Integer
    Public ViewYFV As Integer
    Public ViewXFVT As Integer
    Public ViewYFVT As Integer
    Public ViewXFS As Integer
    Public ViewYFS As Integer
    Public ViewXFT3 As Integer
    Public ViewYFT3 As Integer
    Public ViewXFT3V As Integer
    Public ViewYFT3V As Integer

    Public ViewXpC As Integer
    Public ViewYpC As Integer
    Public ViewXpC2 As Integer
    Public ViewYpC2 As Integer
    Public ViewXpR As Integer
    Public ViewYpR As Integer
    Public ViewXpR2 As Integer
    Public ViewYpR2 As Integer
    Public ViewXpL As Integer
    Public ViewYpL As Integer
    Public ViewXpL2 As Integer
    Public ViewYpL2 As Integer
    Public ViewXpT As Integer
    Public ViewYpT As Integer
    Public ViewXpT2 As Integer
    Public ViewYpT2 As Integer
    Public ViewXpTK As Integer
    Public ViewYpTK As Integer
    Public ViewXpTV As Integer
    Public ViewYpTV As Integer
    Public ViewXpV As Integer
    Public ViewYpV As Integer
    Public ViewXpVT As Integer
    Public ViewYpVT As Integer
    Public ViewXpS As Integer
    Public ViewYpS As Integer
    Public ViewYpT3 As Integer
    Public ViewXpT3V As Integer
    Public ViewYpT3V As Integer '2011/02/16 add
    Public ViewSXPic As Integer
    Public ViewSYPic As Integer
    Public ViewNFont As Integer
    Public SViewFLG As Integer
    Public SelSentaku As Integer
    Public gintShikenCC As Integer
    Public MojFLGC As Integer
    Public MojFLGR As Integer
    Public MojFLGL As Integer
    Public MojFLGT As Integer
    Public RyakFLGC As Integer
    Public RyakFLGR As Integer
    Public RyakFLGL As Integer
    Public RyakFLGT As Integer

    ''' <summary>
    ''' Seven integers, indices 0..6; gintGakko below has the same size.
    ''' </summary>
    Public SAViewFLG(6) As Integer

    Public gintGakko(6) As Integer

    ''' <summary>
    ''' Fifteen strings (0..14); gstrHour has 17 (0..16), the same count as the second dimension of
    ''' the 13-by-17 grids.
    ''' </summary>
    Public gstrDay(14) As String
    Public gstrHour(16) As String
    Public gstrNEN(20) As String
    Public glngNENColor(20) As Integer
    ''' <summary>
    ''' Color values and names stored side by side, 33 entries each.
    ''' </summary>
    Public glngColorTBL(32) As Integer
    Public gstrColor(32) As String
    ''' <summary>
    ''' Both grids are allocated when the module loads, so either can serve as a ready template for
    ''' a New(NewOpt) constructor without a prior Initialize.
    ''' </summary>
    Public gintKihon As tbl1416 = New tbl1416(True)
    Public gintMASK As tbl1416 = New tbl1416(True)
    ''' <summary>
    ''' Integer table of 4 by 101 entries.
    ''' </summary>
    Public gintOPTKam(3, 100) As Integer
    Public gstrYOUBI(14) As String
    Public gstrNumNM(26) As String
    Public gstrNumGN(26) As String
    Public gstrNumAB(26) As String
    Public gstrItiranSettei(4) As String
    Public gstrItiranSetteiv2(4) As String
    ''' <summary>
    ''' String table of 42 rows by 3 columns.
    ''' </summary>
    Public gstrAtoB(41, 2) As String
End Module
