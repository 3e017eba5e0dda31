''' <summary>
''' Declares shared module state and has no code of its own. It holds record arrays for classes,
''' lessons, rooms, teachers, jugyo and sentaku entries, each with a Short counter. It also holds
''' the remaining-period totals MintNOKORI and MintNOKORISJ with their per-entry MmNOKORI array, and
''' paired tblIN and tblIN2 lookup arrays for class, room, lesson and teacher. MRoom reuses the
''' tblClass record type. The Private fields, such as the day and hour name arrays with upper bounds
''' 14 and 16, are reachable only inside this module.
''' </summary>
Module ketugou

    Public gstrReport As String

    Public gstrMDataFileName As String 'F7G.EXE用仮ファイル名
    Public gstrMDataPathName As String 'F7G.EXE用仮パス名

    Friend iMODE As Short

    Friend MClass() As 定義.tblClass
    Friend MLesson() As 定義.tblLesson
    Friend MRoom() As 定義.tblClass
    Friend MTeach() As 定義.tblTeach
    Friend MJUGYO() As 定義.tblJYUGYO
    Friend MSentaku() As 定義.tblGOUDO

    Friend MintClass As Short
    Friend MintLesson As Short
    Friend MintRoom As Short
    Friend MintTeach As Short
    Friend MintSJyugyo As Short
    Friend MintJyugyo As Short
    Friend MintKOMA As Integer
    Friend MintNOKORI As Integer       '残り消化コマ数
    Friend MintNOKORISJ As Integer       '残り消化出来ない数

    Friend MmNOKORI() As AIgogo.tblNOKORI '残りコマ数
    Friend MInClass() As 定義.tblIN
    Friend MInRoom() As 定義.tblIN
    Friend MInLesson() As 定義.tblIN
    Friend MInTeach() As 定義.tblIN

    Friend MInClass2() As 定義.tblIN2
    Friend MInRoom2() As 定義.tblIN2
    Friend MInLesson2() As 定義.tblIN2
    Friend MInTeach2() As 定義.tblIN2

    Private MstrGName As String

    Private MintHiruyasumi As Short

    Private MstrJName As String
    Private MintDay As Short
    Private MintHour As Short

    Private MstrDay(14) As String
    Private MstrHour(16) As String

    Private MintKihon As 定義.tbl1416

    Private MintGakko(6) As Short

    Private MintOPTKamMAX As Short
    Private MintOPTKam(3, 100) As Short
End Module
