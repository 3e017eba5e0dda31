''' <summary>
''' Turns a colon-separated lesson list file into the tKantan row table and writes it back. While
''' loading, it looks up grades, subjects, teachers and elective groups in the shared program
''' tables, and appends subjects, teachers and groups it does not find. Loading counts and matches
''' classes by their strZoku1 grade string, so the grade strings that subClassNenSet derives from
''' class names need to be in place first. fKantanClass normalizes each loaded row's split string
''' and also rebuilds the shared TWake table and iWkNum, so after a load those hold the last row's
''' split. subJyugyoPut writes rows in the field order subJyugyoGet reads, sJSCheck clears
''' placements of lessons whose references fall outside the current table counts, and fsNenUP
''' advances the first digit of a grade label.
''' </summary>
Module JKantan
    Public strNenS() As String                  '学年表示用（数字）2016.06.21
    Public strNenD() As String                  '学年表示用（漢字）2016.06.21
    ''' <summary>
    ''' One lesson row of the simple-input table: iGakunen indexes gstrNEN (16 when the grade field
    ''' is empty, 0 when it matches nothing), iKamoku and iSensei index Lesson and Teach, iSen
    ''' indexes strKSEN with 0 meaning no elective group, iTanni is the numeric credit while sTanni
    ''' keeps the text as read, sWake is the split string as normalized by fKantanClass, and Iflg is
    ''' 1 when a required part is missing.
    ''' </summary>
    Public Structure tblKantan
        Public iGakunen As Short
        Public iKamoku As Short
        Public iSensei As Short
        Public iTanni As Short
        Public sTanni As String
        Public iREN As Short
        Public iSen As Short
        Public sWake As String
        Public JyugyoID As String
        Public Iflg As Short
    End Structure
    ''' <summary>
    ''' Rows are 1-based up to intKantanMAX; loading keeps the array one slot longer than the count,
    ''' and index 0 is never filled.
    ''' </summary>
    Public tKantan() As tblKantan
    Public wKantan() As tblKantan
    Public intKantanMAX As Short
    Public wkKantanMAX As Short
    ''' <summary>
    ''' Elective group names live in strKSEN from 1 to intKsenMAX, a name being appended the first
    ''' time it appears; index 0 is never assigned.
    ''' </summary>
    Public intKsenMAX As Short
    Public strKSEN() As String
    ''' <summary>
    ''' Counts rows whose teacher entry is exactly 担任, and DummyFLG rows with ダミー; both are reset at
    ''' the start of every load.
    ''' </summary>
    Public TaninFLG As Short                    '担任フラグ 2018.06.18
    Public DummyFLG As Short                    'ダミーフラグ 2018.06.18
    Public strKNEN As String                    '学年保存
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
    Public Structure tblWake
        ''' <summary>
        ''' Element 0 holds the member count of one split entry (in TWake(0) it holds the entry
        ''' count), and elements 1 to 32 hold class positions within the grade; the 33 elements
        ''' match the 32-piece limit fKantanClass uses when splitting an entry on hyphens.
        ''' </summary>
        <VBFixedArray(32)> Public iWakeCLS() As Short  '学級数 = 0:7組 = 0,1:1-2,2-5
        ''' <summary>
        ''' Array fields of a structure start as Nothing, so each element needs this call before
        ''' iWakeCLS is written; fKantanClass calls it on every TWake element after resizing.
        ''' </summary>
        Public Sub Initialize()
            ReDim iWakeCLS(32)
        End Sub
    End Structure
    '-----変数 ----------------
    Public iWkNum As Short                            '区分数
    ''' <summary>
    ''' Rebuilt by each fKantanClass call: element 0 carries the entry count in iWakeCLS(0), and
    ''' elements 1 to iWkNum describe one comma-separated entry each.
    ''' </summary>
    Public TWake() As tblWake                         '分配テーブル
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
    Public KYomuFlg As Short        '1=担任読込
    '-------------------------------------------
    ' 学級名から学年を設定
    '-------------------------------------------
    Public Sub subClassNenSet()
        Dim i As Short
        Dim sYOMI2 As String                    '読みの２バイト文字
        Dim sYOMI1 As String                    '読みの１バイト文字
        Dim sYOMIN As String                    '読みの名前３文字目
        ' Only classes with an empty grade string and a non-empty name are touched, so grades
        ' already set are kept. The first character picks the level: a bare digit 1 to 6 maps
        ' straight to gstrNEN(1..6), while a letter or kanji prefix takes the year from the second
        ' character. For example 1A gets gstrNEN(1) and M2-1 gets gstrNEN(8).
        For i = 1 To gintClass
            If Trim(Class_Renamed(i).strZoku1) = "" And Trim(Class_Renamed(i).strName) <> "" Then
                sYOMI2 = Left(Trim(Class_Renamed(i).strName), 1)
                sYOMI1 = Right(Trim(Class_Renamed(i).strName), 1)
                Select Case sYOMI2
                    Case "1", "１", "Ⅰ"
                        Class_Renamed(i).strZoku1 = gstrNEN(1)
                    Case "2", "２", "Ⅱ"
                        Class_Renamed(i).strZoku1 = gstrNEN(2)
                    Case "3", "３", "Ⅲ"
                        Class_Renamed(i).strZoku1 = gstrNEN(3)
                    Case "4", "４", "Ⅳ"
                        Class_Renamed(i).strZoku1 = gstrNEN(4)
                    Case "5", "５", "Ⅴ"
                        Class_Renamed(i).strZoku1 = gstrNEN(5)
                    Case "6", "６", "Ⅵ"
                        Class_Renamed(i).strZoku1 = gstrNEN(6)
                    ' Prefixed names need more than two characters after trimming; a two-character
                    ' name such as M2, or a second character outside the listed years, leaves
                    ' strZoku1 empty instead of falling to gstrNEN(16).
                    Case "M", "Ｍ", "m", "ｍ", "中", "Ｊ", "ｊ", "J", "j"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            sYOMIN = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case sYOMIN
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(7)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(8)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(9)
                            End Select
                        End If
                    Case "H", "Ｈ", "h", "ｈ", "高", "普", "農", "工", _
                         "電", "情", "機", "土", "建", "化", "商", "水", _
                         "家", "看", "福", "理", "体", "音", "美", "英", _
                         "環", "食", "衛"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            sYOMIN = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case sYOMIN
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(10)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(11)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(12)
                                Case "4", "４", "Ⅳ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(13)
                            End Select
                        End If
                    Case "T", "Ｔ", "t", "ｔ", "短", "S", "Ｓ", "s", "ｓ"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            sYOMIN = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case sYOMIN
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(14)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(15)
                            End Select
                        End If
                    ' Any other first character, including 0 or an unlisted kanji, files the class
                    ' under gstrNEN(16), the same index an empty grade field gets when loading.
                    Case Else
                        Class_Renamed(i).strZoku1 = gstrNEN(16)
                End Select
            End If
        Next
    End Sub
    '-----------------------------
    ' 簡単入力　知識読込
    ' 2011.08.09
    '-----------------------------
    Public Sub subJyugyoGet(sFilename As String)
        Dim sPATH As String
        Dim nFILENO As Short
        Dim strRec1 As String
        ' The current directory is captured here and restored on both the normal and the error
        ' exit.
        sPATH = CurDir()
        Dim i, j, k As Short
        Dim iMAX(3) As String
        Dim intCHK As Short
        Dim intCHK1 As Short
        '変数の初期化
        i = 0                       '授業リストの番号
        TaninFLG = 0                '担任フラグ 2018.06.18
        DummyFLG = 0                'ダミーフラグ 2018.06.18
        ' Each load starts from empty row and elective group tables, while subjects and teachers
        ' appended to Lesson and Teach by earlier loads remain.
        intKantanMAX = 0
        ReDim tKantan(intKantanMAX + 1)
        intKsenMAX = 0
        ReDim strKSEN(intKsenMAX + 1)
        '----------------------------
        '       データの読込
        '----------------------------
        On Error GoTo L1
        Dim sTmp1 As String, sTmp2 As String
        sTmp1 = sFilename
        '-------------------------------------------------
        Dim iTEXT As String
        Dim iSENSU As Short
        Dim isen As String
        Dim sTANNI() As String
        Dim jTANNI As String
        Dim uTANNI As String
        Dim vTANNI As String
        Dim iMAX0 As Short
        Dim iMY() As String
        Dim iMXUB As Short
        nFILENO = (FreeFile())
        FileOpen(nFILENO, sTmp1, OpenMode.Input)
        ' After the file opens, failures go to L0 instead of L1, so the message tells an
        ' unreadable file apart from one that could not be opened; rows appended before the
        ' failure stay in tKantan.
        On Error GoTo L0
        Do Until EOF(nFILENO)
            ' データを１行読み込む
            strRec1 = LineInput(nFILENO)
            ' Join without a delimiter uses a space, so each tab becomes a space, as do the double
            ' quotes on the next line; Trim only clears the ends, which is why each field is
            ' trimmed again where it is used.
            jTANNI = Trim(Join(Split(strRec1, vbTab)))
            uTANNI = Trim(Join(Split(jTANNI, Chr(&H22))))   '"を除く
            ' Replacing the ideographic comma lets lists typed with either comma split on ','
            ' below.
            vTANNI = Trim(Join(Split(uTANNI, "、"), ","))      '、を,に置換
            ' The limit of 7 keeps any further colons inside the ID field. The fields are grade,
            ' subjects, teachers, credits, elective group, split and ID. A line with fewer than
            ' two colons, including an empty line, leaves the missing fields unread below.
            sTANNI = Split(vTANNI, ":", 7, CompareMethod.Text) ' リスト分離
            ' iMAX(3) holds the index of the last field, so field n exists exactly when iMAX(3) >=
            ' n.
            iMAX(3) = UBound(sTANNI)
            ' iMAX0 becomes the number of rows this line expands to: the longer of the subject and
            ' teacher lists, at least 1. For 1年:国語,数学:A,B,C:2 it becomes 3.
            iMAX0 = 1
            If iMAX(3) > 0 AndAlso sTANNI(1) <> "" Then
                iMY = Split(sTANNI(1), ",", -1, CompareMethod.Text)    '科目リスト
                iMXUB = UBound(iMY)
                If iMXUB + 1 > iMAX0 Then iMAX0 = iMXUB + 1
            End If
            If iMAX(3) > 1 AndAlso sTANNI(2) <> "" Then
                iMY = Split(sTANNI(2), ",", -1, CompareMethod.Text)    '教師リスト
                iMXUB = UBound(iMY)
                If iMXUB + 1 > iMAX0 Then iMAX0 = iMXUB + 1
            End If
            If iMAX(3) >= 0 Then
                '情報追加
                intKantanMAX = intKantanMAX + iMAX0
                ReDim Preserve tKantan(intKantanMAX + 1)
                For j = intKantanMAX - iMAX0 + 1 To intKantanMAX
                    tKantan(j).iGakunen = 0
                    tKantan(j).iKamoku = 0
                    tKantan(j).iSen = 0
                    tKantan(j).iSensei = 0
                    tKantan(j).iTanni = 0
                    tKantan(j).sTanni = "０"
                    tKantan(j).sWake = ""
                    tKantan(j).JyugyoID = "" '2020.04.16
                    ' sTanni(0) = 学年
                    ' sTanni(1) = 科目
                    ' sTanni(2) = 教師
                    ' sTanni(3) = 単位
                    If Trim(sTANNI(0)) <> "" Then       ' 学年
                        intCHK = 1
                        ' The grade text must equal one of gstrNEN(1) to gstrNEN(16) exactly after
                        ' trimming; with no match iGakunen stays 0 and the row is flagged further
                        ' down.
                        Do
                            If gstrNEN(intCHK) = Trim(sTANNI(0)) Then
                                tKantan(j).iGakunen = intCHK
                                Exit Do
                            End If
                            intCHK = intCHK + 1
                        Loop Until intCHK > 16
                    Else
                        tKantan(j).iGakunen = 16
                    End If
                Next
                '------------------------------------
                '対象適用して分配テーブル作成
                '------------------------------------
                iSENSU = 0
                ' 学年の該当クラス数の算出
                For intCHK1 = 1 To gintClass
                    ' All rows of a line share one grade, so the last new row stands for them;
                    ' iSENSU becomes the grade's class count used for the default split, and a
                    ' grade of 0 compares against gstrNEN(0).
                    If Class_Renamed(intCHK1).strZoku1 = gstrNEN(tKantan(intKantanMAX).iGakunen) Then _
                        iSENSU = iSENSU + 1
                Next intCHK1
                '科目の設定
                If iMAX(3) > 0 Then
                    If Trim(sTANNI(1)) <> "" Then       ' 科目
                        iMY = Split(sTANNI(1), ",", -1, CompareMethod.Text) '科目リスト
                        Dim iuUB As Short
                        iuUB = UBound(iMY)
                        For i = intKantanMAX - iMAX0 + 1 To intKantanMAX
                            ' i - intKantanMAX + iMAX0 is the row's 1-based position p within the
                            ' line, and position p takes list item p - 1. When the teacher list is
                            ' longer, rows past the last subject reuse the previous row's subject:
                            ' with 国語 and teachers A,B, row 2 also gets 国語.
                            If i - intKantanMAX + iMAX0 <= iuUB + 1 Then
                                For j = 1 To gintLesson
                                    ' A name is matched first against strName, then strName1, and
                                    ' is appended as a new lesson only if both miss and the text
                                    ' is non-empty.
                                    If Trim(Lesson(j).strName) = Trim(iMY(i - intKantanMAX + iMAX0 - 1)) Then
                                        tKantan(i).iKamoku = j
                                        Exit For
                                    End If
                                Next j
                                If tKantan(i).iKamoku = 0 And Trim(iMY(i - intKantanMAX + iMAX0 - 1)) <> "" Then
                                    For j = 1 To gintLesson
                                        If Trim(Lesson(j).strName1) = Trim(iMY(i - intKantanMAX + iMAX0 - 1)) Then
                                            tKantan(i).iKamoku = j
                                            Exit For
                                        End If
                                    Next j
                                    If tKantan(i).iKamoku = 0 And Trim(iMY(i - intKantanMAX + iMAX0 - 1)) <> "" Then
                                        ' Lesson, InLesson and InLesson2 grow together and the new
                                        ' entries are reset, so the three tables keep the same
                                        ' length; the new lesson takes the list text as all three
                                        ' names and a Clone of gintKihon.iNM.
                                        gintLesson = gintLesson + 1
                                        tKantan(i).iKamoku = gintLesson
                                        j = j + 1
                                        sTmp2 = "科目を追加"
                                        ReDim Preserve Lesson(gintLesson + 1)
                                        ReDim Preserve InLesson(gintLesson + 1)
                                        ReDim Preserve InLesson2(gintLesson + 1)
                                        '----
                                        Lesson(gintLesson) = NullLesson         ' データの初期化
                                        Lesson(gintLesson).intNum = gintLesson  ' 登録していくので種類数を増加させる
                                        Lesson(gintLesson).strName = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Lesson(gintLesson).strName1 = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Lesson(gintLesson).strName2 = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
                                        Lesson(gintLesson).intLEN = 1
                                        Lesson(gintLesson).iOPT.iNM = gintKihon.iNM.Clone()
                                        InLesson(gintLesson) = NulltblIN
                                        InLesson2(gintLesson) = NulltblIN2
                                        '-----------------------------------
                                    End If
                                End If
                            Else
                                ' Reached only for positions past the list end, which are at least
                                ' the line's second row, so i - 1 is a row of the same line.
                                tKantan(i).iKamoku = tKantan(i - 1).iKamoku
                            End If
                        Next i
                    End If
                End If
                '先生の設定
                If iMAX(3) > 1 Then
                    If Trim(sTANNI(2)) <> "" Then       ' 教師名
                        iMY = Split(sTANNI(2), ",", -1, CompareMethod.Text) '教師リスト
                        Dim iuUB As Short
                        iuUB = UBound(iMY)
                        For i = intKantanMAX - iMAX0 + 1 To intKantanMAX
                            If i - intKantanMAX + iMAX0 <= iuUB + 1 Then
                                ' These counts are kept per row, and the 担任 and ダミー entries are
                                ' then matched or appended as teachers like any other name.
                                If Trim(iMY(i - intKantanMAX + iMAX0 - 1)) = "担任" Then
                                    TaninFLG = TaninFLG + 1
                                Else
                                    If Trim(iMY(i - intKantanMAX + iMAX0 - 1)) = "ダミー" Then
                                        DummyFLG = DummyFLG + 1
                                    End If
                                End If
                                For j = 1 To gintTeach
                                    If Trim(Teach(j).strName) = Trim(iMY(i - intKantanMAX + iMAX0 - 1)) Then
                                        tKantan(i).iSensei = j
                                        Exit For
                                    End If
                                Next j
                                If tKantan(i).iSensei = 0 And Trim(iMY(i - intKantanMAX + iMAX0 - 1)) <> "" Then
                                    For j = 1 To gintTeach
                                        If Trim(Teach(j).strName1) = Trim(iMY(i - intKantanMAX + iMAX0 - 1)) Then
                                            tKantan(i).iSensei = j
                                            Exit For
                                        End If
                                    Next j
                                    If tKantan(i).iSensei = 0 And Trim(iMY(i - intKantanMAX + iMAX0 - 1)) <> "" Then
                                        ' Mirrors the subject append: Teach, InTeach and InTeach2
                                        ' grow together, and the new teacher carries the list text
                                        ' in all three name fields.
                                        gintTeach = gintTeach + 1
                                        tKantan(i).iSensei = gintTeach
                                        j = j + 1
                                        sTmp2 = "先生を追加"
                                        ReDim Preserve Teach(gintTeach + 1)
                                        ReDim Preserve InTeach(gintTeach + 1)
                                        ReDim Preserve InTeach2(gintTeach + 1)
                                        '----
                                        Teach(gintTeach) = NullTeach            ' データの初期化
                                        Teach(gintTeach).intNum = gintTeach     ' 登録していくので種類数を増加させる
                                        Teach(gintTeach).strName = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Teach(gintTeach).strName1 = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Teach(gintTeach).strName2 = Trim(iMY(i - intKantanMAX + iMAX0 - 1))
                                        Teach(gintTeach).strsCHOOL = gstrGakkoFLG
                                        Teach(gintTeach).intLEN = 1
                                        Teach(gintTeach).iOPT.iNM = gintKihon.iNM.Clone() '' コピーする(ルームも同じ)
                                        InTeach(gintTeach) = NulltblIN
                                        InTeach2(gintTeach) = NulltblIN2
                                        '-----------------------------------
                                    End If
                                End If
                            Else
                                tKantan(i).iSensei = tKantan(i - 1).iSensei
                            End If
                        Next i
                    End If
                End If
                If iMAX(3) > 2 Then
                    '単位の設定
                    If Trim(sTANNI(3)) <> "" Then
                        For i = intKantanMAX - iMAX0 + 1 To intKantanMAX
                            ' Every row of the line gets the same credit. Val reads leading
                            ' digits, so 2 gives 2; a circled ② or ③ gives 0 from Val and is then
                            ' set to 2 or 3, and any other text leaves 0, which flags the row.
                            ' sTanni keeps the text unchanged so writing reproduces it.
                            tKantan(i).iTanni = Val(Trim(sTANNI(3))) '2021.07.27
                            If Trim(sTANNI(3)) = "②" Then
                                tKantan(i).iTanni = 2
                            Else
                                If Trim(sTANNI(3)) = "③" Then
                                    tKantan(i).iTanni = 3
                                End If 'If ~ Then~
                            End If 'If ~ Then~ Else
                            tKantan(i).sTanni = Trim(sTANNI(3))
                        Next i
                    End If
                End If
                '---
                isen = ""
                If iMAX(3) > 3 Then
                    If Trim(sTANNI(4)) <> "" Then ' 選択科目(手動選択可能なクラス)
                        For i = intKantanMAX - iMAX0 + 1 To intKantanMAX
                            ' Group names are matched by exact trimmed text; a name not yet listed
                            ' is appended to strKSEN and takes the next index.
                            For intCHK = 1 To intKsenMAX
                                If Trim(strKSEN(intCHK)) = Trim(sTANNI(4)) Then
                                    tKantan(i).iSen = intCHK
                                    Exit For
                                End If
                            Next intCHK
                            If tKantan(i).iSen = 0 And Trim(sTANNI(4)) <> "" Then
                                intKsenMAX = intKsenMAX + 1
                                ReDim Preserve strKSEN(intKsenMAX + 1)
                                strKSEN(intKsenMAX) = Trim(sTANNI(4))
                                tKantan(i).iSen = intKsenMAX
                            Else
                                ' For a known group, the first earlier row with the same grade and
                                ' group lends its split and credits. If the group was first seen
                                ' on this line, that match is this line's own first row, whose
                                ' split is still empty, so isen only picks up a split set on an
                                ' earlier line.
                                If i > 1 Then
                                    For j = 1 To i - 1
                                        If tKantan(j).iGakunen = tKantan(i).iGakunen And tKantan(j).iSen = tKantan(i).iSen Then
                                            isen = tKantan(j).sWake
                                            tKantan(i).iTanni = tKantan(j).iTanni    '##add 2022/02/09
                                            tKantan(i).sTanni = tKantan(j).sTanni    '##add 2022/02/09
                                            Exit For
                                        End If
                                    Next j
                                End If
                            End If
                        Next i
                    End If
                End If
                For i = intKantanMAX - iMAX0 + 1 To intKantanMAX
                    ' Elective rows inherit the split found above; otherwise field 5 is used, and
                    ' a split that is still empty defaults to every class of the grade, for
                    ' example 1,2,3 when iSENSU is 3, or an empty string when the grade has no
                    ' classes.
                    If tKantan(i).iSen <> 0 And isen <> "" Then
                        tKantan(i).sWake = isen
                    Else
                        If iMAX(3) > 4 Then         ' 2009.04.27
                            If Trim(sTANNI(5)) <> "" Then
                                tKantan(i).sWake = Trim(sTANNI(5))
                            End If
                        Else
                            If tKantan(i).iSen <> 0 And isen <> "" Then
                                tKantan(i).sWake = isen
                            End If
                        End If
                        If tKantan(i).sWake = "" Then
                            iTEXT = ""
                            For j = 1 To iSENSU
                                If iTEXT = "" Then
                                    iTEXT = Trim(Str(j))
                                Else
                                    iTEXT = iTEXT & "," & Trim(Str(j))
                                End If
                            Next j
                            tKantan(i).sWake = iTEXT
                        End If
                    End If
                    ' The ID falls back to the subject name, so rows without a seventh field still
                    ' get one; with iKamoku 0 this reads Lesson(0).
                    If iMAX(3) > 5 Then
                        If Trim(sTANNI(6)) <> "" Then '2020.04.16
                            tKantan(i).JyugyoID = Trim(sTANNI(6))
                        Else
                            tKantan(i).JyugyoID = Trim(Lesson(tKantan(i).iKamoku).strName)
                        End If
                    Else
                        tKantan(i).JyugyoID = Trim(Lesson(tKantan(i).iKamoku).strName)
                    End If
                    '空白のエラー表示
                    If tKantan(i).iGakunen = 0 Or tKantan(i).iKamoku = 0 _
                                    Or tKantan(i).iSensei = 0 Or tKantan(i).iTanni = 0 _
                                    Or tKantan(i).sWake = "" Then
                        ' Iflg is only ever set here, never cleared, and marks a row lacking a
                        ' grade, subject, teacher, non-zero credit or split.
                        tKantan(i).Iflg = 1
                    End If
                    ' sWake is passed by reference, so fKantanClass writes the normalized split
                    ' back into the row, and each call also replaces TWake and iWkNum.
                    k = fKantanClass( _
                                    tKantan(i).sWake, _
                                    tKantan(i).iGakunen, _
                                    tKantan(i).iSen _
                                    )
                Next i
            End If
        Loop
        FileClose(nFILENO)
        ChDir(sPATH)    'カレントパスの設定
        On Error GoTo 0
        Exit Sub
L0:
        Err.Clear()
        MsgBox("授業設定データファイルが読み込めません。ファイルの内容が壊れているか、違う形式のファイルが指定されています", MsgBoxStyle.Critical, "ファイル読み込みエラー")
        ' Both handlers resume at L2, which closes the file and restores the directory saved at
        ' entry.
        Resume L2
L1:
        Err.Clear()
        MsgBox(sTmp1 & "ファイルが開けません。", MsgBoxStyle.Critical, "ファイルオープンエラー")
        Resume L2
L2:
        FileClose(nFILENO)
        ChDir(sPATH)    'カレントパスの設定
        On Error GoTo 0
    End Sub
    '-----------------------------
    ' 簡単入力　知識書き込み  エラー先
    ' 2011.08.09
    '-----------------------------
    ' 学年:科目:教師:単位:選択科目:分配:ID
    '-----------------------------
    Private iPutnow As Boolean
    ''' <summary>
    ''' Returns 0 after writing every row, or the runtime error number when saving fails and no
    ''' retry is chosen; OpenMode.Output empties the file before the first row is written.
    ''' </summary>
    Public Function subJyugyoPut(sFilename As String) As Short
        Dim sPATH As String
        Dim nFILENO As Short
        Dim i As Short
        Dim rSen(3) As String                        ' 項目
        '処理の中断(2013.05.17)
        If iPutnow = True Then
            ' iPutnow blocks a second save while one is running; such a call returns 0 without
            ' writing anything, so the return value alone does not show that nothing was saved.
            Exit Function
        End If
        iPutnow = True
        subJyugyoPut = 0
        sPATH = CurDir()
        On Error GoTo L0
        nFILENO = FreeFile()
        FileOpen(nFILENO, sFilename, OpenMode.Output)
        Dim strJugyoOutData As String   '学年:科目:教師:単位:選択科目:分配:ID　リスト
        ' Each row writes the seven fields subJyugyoGet reads, in the same order, using names from
        ' the lookup tables rather than indexes, so reading the file back looks them up again.
        For i = 1 To intKantanMAX
            strJugyoOutData = ""
            strJugyoOutData = strJugyoOutData & gstrNEN(tKantan(i).iGakunen)
            strJugyoOutData = strJugyoOutData & ":" & Trim(Lesson(tKantan(i).iKamoku).strName)
            strJugyoOutData = strJugyoOutData & ":" & Trim(Teach(tKantan(i).iSensei).strName)
            ' The credit goes out as its original text, so ② is still ② after a reload.
            strJugyoOutData = strJugyoOutData & ":" & Trim(tKantan(i).sTanni)       '2021/07/26
            ' With no group, iSen is 0 and strKSEN(0) was never assigned, which concatenates as an
            ' empty string, so the field reads back as no group.
            strJugyoOutData = strJugyoOutData & ":" & strKSEN(tKantan(i).iSen)
            strJugyoOutData = strJugyoOutData & ":" & tKantan(i).sWake
            strJugyoOutData = strJugyoOutData & ":" & tKantan(i).JyugyoID
            PrintLine(nFILENO, strJugyoOutData)
        Next i
        FileClose(nFILENO)
        ChDir(sPATH)    'カレントパスの設定
        On Error GoTo 0
        iPutnow = False
        Exit Function
L0:
        SetMousePtr(gintMOUSE_DEFAULT)          '標準マウスに戻す定義
        ' The error number is stored before Err.Clear so the caller still receives it; every
        ' branch also sets gstrDESTPATH to gstrDataFileName.
        subJyugyoPut = Err.Number
        Select Case Err.Number
            Case 53                             '指定されたファイルが見つかりませんでした
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", vbExclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 55                             '指定されたファイルは既に使用中です
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", vbExclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 57                             'ディスク I/O エラーです
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", vbExclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 61                             'ディスクの容量が足りません
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", vbExclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 70  'アクセスは拒否されました。
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") _
                = MsgBoxResult.Retry Then
                    subJyugyoPut = 0    '----依存
                    Err.Clear()                 'エラーのクリア
                    ' Resume runs the failed statement again, with the return value reset to 0 in
                    ' case the retry succeeds; Cancel falls through to close the file and return
                    ' the error number.
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 68, 71  '要求されたデバイスが準備できていません
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel, "エラー") _
                = MsgBoxResult.Retry Then
                    subJyugyoPut = 0    '----依存
                    Err.Clear()                 'エラーのクリア
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case 75 To 76  'パスが見つからない場合　フォルダ名が無効
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", vbExclamation, "エラー")
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", vbExclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()                     'エラーのクリア
        End Select
        ' Reached after any error that is not retried; clearing iPutnow here lets the next save
        ' run.
        FileClose(nFILENO)
        iPutnow = False
    End Function
    '-----------------------------
    ' 授業・選択授業の設定チェック
    '-----------------------------
    Public Sub sJSCheck()
        Dim i As Short
        Dim j, jj As Short
        ' Out-of-range class, room, lesson or teacher references become 0 first, so the checks
        ' below treat them the same as references that were already 0.
        For i = 1 To gintJyugyo
            If JUGYO(i).CRLT.intC > gintClass Then JUGYO(i).CRLT.intC = 0
            If JUGYO(i).CRLT.intR > gintRoom Then JUGYO(i).CRLT.intR = 0
            If JUGYO(i).CRLT.intL > gintLesson Then JUGYO(i).CRLT.intL = 0
            If JUGYO(i).CRLT.intT > gintTeach Then JUGYO(i).CRLT.intT = 0
            ' When any of the four references is 0, every placement slot of the lesson is emptied
            ' by zeroing intDnum and intHnum, and an intHOPT above 19 is also lowered by 10, so 25
            ' becomes 15.
            If JUGYO(i).JYU.numMAX > 0 Then
                For j = 1 To JUGYO(i).JYU.numMAX           'Add 2019/06/16
                    If JUGYO(i).JYU.intHOPT(j) > 19 Then
                        If JUGYO(i).CRLT.intC = 0 Or JUGYO(i).CRLT.intR = 0 Or _
                        JUGYO(i).CRLT.intL = 0 Or JUGYO(i).CRLT.intT = 0 Then
                            JUGYO(i).JYU.intDnum(j) = 0
                            JUGYO(i).JYU.intHnum(j) = 0
                            JUGYO(i).JYU.intHOPT(j) = JUGYO(i).JYU.intHOPT(j) - 10
                        End If
                    Else
                        If JUGYO(i).CRLT.intC = 0 Or JUGYO(i).CRLT.intR = 0 Or _
                        JUGYO(i).CRLT.intL = 0 Or JUGYO(i).CRLT.intT = 0 Then
                            JUGYO(i).JYU.intDnum(j) = 0
                            JUGYO(i).JYU.intHnum(j) = 0
                        End If
                    End If
                Next j
            End If
        Next i
        ' Each CRLT entry of a selected lesson is checked, and both a reference of 0 and one past
        ' the table count set jj; jj is reset for every selected lesson.
        For j = 1 To gintSJyugyo
            jj = 0
            If Sentaku(j).intCRLTMAX > 0 Then
                For i = 1 To Sentaku(j).intCRLTMAX
                    If Sentaku(j).CRLT(i).intC > gintClass Or Sentaku(j).CRLT(i).intC = 0 Then
                        Sentaku(j).CRLT(i).intC = 0
                        jj = 1
                    End If
                    If Sentaku(j).CRLT(i).intR > gintRoom Or Sentaku(j).CRLT(i).intR = 0 Then
                        Sentaku(j).CRLT(i).intR = 0
                        jj = 1
                    End If
                    If Sentaku(j).CRLT(i).intL > gintLesson Or Sentaku(j).CRLT(i).intL = 0 Then
                        Sentaku(j).CRLT(i).intL = 0
                        jj = 1
                    End If
                    If Sentaku(j).CRLT(i).intT > gintTeach Or Sentaku(j).CRLT(i).intT = 0 Then
                        Sentaku(j).CRLT(i).intT = 0
                        jj = 1
                    End If
                Next i
            End If
            ' Any flagged entry empties every placement slot of that selected lesson, and here
            ' intHOPT values above 39 drop by 10, so 45 becomes 35.
            If jj = 1 And Sentaku(j).JYU.numMAX > 0 Then
                Dim jMAX As Short
                jMAX = CShort(Sentaku(j).JYU.numMAX)        'Add 2021/07/17
                For i = 1 To jMAX
                    If Sentaku(j).JYU.intHOPT(i) > 39 Then
                        Sentaku(j).JYU.intDnum(i) = 0
                        Sentaku(j).JYU.intHnum(i) = 0
                        Sentaku(j).JYU.intHOPT(i) = Sentaku(j).JYU.intHOPT(i) - 10
                    Else
                        Sentaku(j).JYU.intDnum(i) = 0
                        Sentaku(j).JYU.intHnum(i) = 0
                    End If
                Next i
            End If
        Next j
    End Sub
    '-----------------------------
    ' 学年更新　戻値：先頭の数字を１つ進めた文字列
    '-----------------------------
    Public Function fsNenUP(ByVal instrA As String) As String
        Dim strA As String
        Dim i As Short
        Dim c As String
        Dim stemp As String
        Dim iflg As Short
        '課題　学年更新
        fsNenUP = ""
        iflg = 0
        ' An empty input returns an empty string, as does the function value set just above.
        If instrA = "" Then Exit Function '2021.07.23
        strA = instrA
        ' Scans left to right and changes only the first character found among half-width 1 to 9,
        ' full-width １ to ９ and Roman Ⅰ to Ⅸ, then stops; 0, ０ and Ⅹ are not matched and are
        ' passed over. For example 1年 becomes 2年, 中3 becomes 中4 and 10組 becomes 20組.
        For i = 1 To Len(strA)
            c = Mid(strA, i, 1)
            Select Case c
                Case "1"
                    stemp = "2"
                    iflg = 1
                Case "2"
                    stemp = "3"
                    iflg = 1
                Case "3"
                    stemp = "4"
                    iflg = 1
                Case "4"
                    stemp = "5"
                    iflg = 1
                Case "5"
                    stemp = "6"
                    iflg = 1
                Case "6"
                    stemp = "7"
                    iflg = 1
                Case "7"
                    stemp = "8"
                    iflg = 1
                Case "8"
                    stemp = "9"
                    iflg = 1
                ' 9 wraps to 0 with no carry into the character before it, so 9組 becomes 0組; the
                ' full-width ９ wraps the same way.
                Case "9"
                    stemp = "0"     '2021.07.22
                    iflg = 1
                Case "１"
                    stemp = "２"
                    iflg = 1
                Case "２"
                    stemp = "３"
                    iflg = 1
                Case "３"
                    stemp = "４"
                    iflg = 1
                Case "４"
                    stemp = "５"
                    iflg = 1
                Case "５"
                    stemp = "６"
                    iflg = 1
                Case "６"
                    stemp = "７"
                    iflg = 1
                Case "７"
                    stemp = "８"
                    iflg = 1
                Case "８"
                    stemp = "９"
                    iflg = 1
                Case "９"
                    stemp = "０"    '2021.07.22
                    iflg = 1
                Case "Ⅰ"
                    stemp = "Ⅱ"
                    iflg = 1
                Case "Ⅱ"
                    stemp = "Ⅲ"
                    iflg = 1
                Case "Ⅲ"
                    stemp = "Ⅳ"
                    iflg = 1
                Case "Ⅳ"
                    stemp = "Ⅴ"
                    iflg = 1
                Case "Ⅴ"
                    stemp = "Ⅵ"
                    iflg = 1
                Case "Ⅵ"
                    stemp = "Ⅶ"
                    iflg = 1
                Case "Ⅶ"
                    stemp = "Ⅷ"
                    iflg = 1
                Case "Ⅷ"
                    stemp = "Ⅸ"
                    iflg = 1
                Case "Ⅸ"
                    stemp = "Ⅹ"
                    iflg = 1
                Case Else
                    stemp = c
            End Select
            ' The Mid statement swaps one character for one character, so the length never
            ' changes.
            Mid(strA, i, 1) = stemp
            If iflg > 0 Then
                Exit For
            End If
        Next
        fsNenUP = strA
    End Function
    '------------------------------------
    ' 関数名：fKantanClass
    '
    ' 処理概要：簡単入力用の分配文字列を配列に展開
    '
    ' 引数    ：strWake 入力時の分配文字列を入力
    '         ：igNen   対象学年グループ番号
    '         ：SenFlg  選択クラスの場合は１
    ' 戻り値  ：分析文字列エラー番号 9=エラー
    '------------------------------------
    Private wkClsTbl() As Short                         '学年下の学級ナンバー保存
    ''' <summary>
    ''' Normalizes strWake in place and fills TWake from it, checking class numbers against the
    ''' classes of grade igNen.
    ''' </summary>
    Public Function fKantanClass(ByRef strWake As String, ByVal igNen As Short, SenFlg As Short) As Short
        Dim str() As Object         '文字列を格納（その1）
        Dim strMAX As Short         '最大範囲(その1）
        Dim i, j, k As Short
        Dim min5 As Short
        Dim iMWAKE() As Object          '--分割文字列（２学級の組合せ）２学級のクラス番号（バイナリー」
        ' Return codes: 9 when the split is or becomes empty, 2 when hyphens were folded or a
        ' member was dropped, and otherwise 0, the value the function starts with.
        If strWake = "" Then
            fKantanClass = 9
            Exit Function
        End If
        '----------------------------------------------------------
        '   全学年の場合から始まる。
        '-------------------------------------------------------
        If SenFlg = 0 Then                          ' 選択科目の時は単純に化石文字列
            ' Callers pass the elective group index, so any non-zero value keeps hyphen groups;
            ' for a non-elective row every hyphen becomes a comma, turning 1-2,3 into 1,2,3 and
            ' returning 2.
            str = Split(strWake, "-", 100, CompareMethod.Text)      '-分割で配列処理
            strMAX = UBound(str)
            If strMAX > 0 Then
                fKantanClass = 2
            End If
            strWake = Join(str, ",")
        End If
        ' An out-of-range grade falls back to gstrNEN(0).
        If igNen < 0 Or igNen > 16 Then igNen = 0
        ' j ends as the number of classes in the grade, and wkClsTbl(p) holds the global class
        ' index of the grade's p-th class; members are checked against j, so numbers in a split
        ' are positions within the grade.
        ReDim wkClsTbl(gintClass)
        j = 0
        For i = 1 To gintClass
            If Trim(Class_Renamed(i).strZoku1) = gstrNEN(igNen) Then
                j = j + 1
                wkClsTbl(j) = i
            End If
        Next i
        '------------------
        ' 分配文字列の展開
        '-----------------
        str = Split(strWake, ",", 100, CompareMethod.Text)      ' 配列ふんりの→学級対クラス数変換　文字列変換
        ' The 100-piece limit leaves anything past the 99th comma inside the last entry.
        strMAX = UBound(str)
        ' TWake is laid out from the split as written, before the compaction below, so an entry
        ' that is dropped later still has its slot and member count, with zero members.
        iWkNum = strMAX + 1                                     ' 分配された組合せ数
        ReDim TWake(iWkNum + 1)
        For i = 0 To iWkNum + 1
            TWake(i).Initialize()
        Next i
        TWake(0).iWakeCLS(0) = iWkNum                           ' 数をここに入れる
        For i = 0 To strMAX
            '(1) 各要素の項目個数をカウント
            iMWAKE = Split(str(i), "-", 32, CompareMethod.Text)
            min5 = UBound(iMWAKE)
            TWake(i + 1).iWakeCLS(0) = min5 + 1
            ' A member is kept when it is numeric and not above the grade's class count; otherwise
            ' the function returns 2, the member's TWake slot stays 0 and its text is blanked so
            ' the rebuilt string drops it. With 3 classes, 2-x-3 becomes 2--3 here and 2-3 after
            ' compaction.
            For k = 0 To min5
                If IsNumeric(iMWAKE(k)) = True Then  ' 正常な数字
                    If Val(iMWAKE(k)) <= j Then
                        TWake(i + 1).iWakeCLS(k + 1) = CShort(Val(iMWAKE(k)))
                    Else
                        fKantanClass = 2
                        iMWAKE(k) = ""
                    End If
                Else
                    fKantanClass = 2
                    iMWAKE(k) = ""
                End If
            Next k
            ' An entry whose members were all blanked becomes empty, which leaves a doubled comma
            ' in the joined string.
            If Join(iMWAKE, "") = "" Then   '要素なし
                str(i) = Join(iMWAKE, "")
            Else
                str(i) = Join(iMWAKE, "-")
            End If
        Next
        strWake = Join(str, ",")
        '------------------------
        '  空の組合せ（,,）を詰める
        '------------------------
        If strWake = "" Then
            fKantanClass = 9
            Exit Function
        End If
        ' Repeats until no ,, remains, since one pass over ,,, leaves ,, behind. With 3 classes
        ' and a non-zero SenFlg, 1,5,2-x-3 arrives here as 1,,2--3 and leaves as 1,2--3.
        str = Split(strWake, ",,", 32, CompareMethod.Text)
        Do While str(0) <> strWake
            strWake = Join(str, ",")
            str = Split(strWake, ",,", 32, CompareMethod.Text)
        Loop
        ' Only a trailing separator is cut; a leading one stays, so a dropped first entry leaves
        ' the string starting with a comma, and a lone comma becomes empty, which the next check
        ' returns 9 for.
        If Right(strWake, 1) = "," Then
            If Len(strWake) > 1 Then
                strWake = Left(strWake, Len(strWake) - 1)
            Else
                strWake = ""
            End If
        End If
        '-------------------------------------------------------------------
        ' 空の項目（--）を詰める
        '-------------------------------------------------------------------
        If strWake = "" Then
            fKantanClass = 9
            Exit Function
        End If
        ' The same folding for empty members: 2--3 becomes 2-3 and a trailing hyphen is cut,
        ' giving 1,2-3 for the example above.
        str = Split(strWake, "--", 32, CompareMethod.Text)
        Do While str(0) <> strWake
            strWake = Join(str, "-")
            str = Split(strWake, "--", 32, CompareMethod.Text)
        Loop
        If Right(strWake, 1) = "-" Then
            If Len(strWake) > 1 Then
                strWake = Left(strWake, Len(strWake) - 1)
            Else
                strWake = ""
            End If
        End If
    End Function
End Module
