' Declares the shared record layouts and global state used by the program's class, lesson and
' teacher code. It holds fixed-length structures for class, roster and slot records, unsized
' module-level arrays of those structures, and many Short counters, maxima and flags. Any code in
' the project can read or write these public members. The VBFixedString and VBFixedArray
' attributes give the records fixed sizes for VB file I/O, and the MarshalAs attributes fix the
' character-array lengths for marshalling. Values persist between forms and calls, so each reader
' sees whatever was last assigned.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module filedefine
#Region "フィールド定義"
    ''' <summary>
    ''' Holds four Short arrays declared with VBFixedArray(30), plus a 12-character name and a
    ''' 97-character option field. The attribute only sizes the arrays for file I/O, so they stay
    ''' Nothing until Initialize allocates them.
    ''' </summary>
    Structure tblGOUDOidd
        <VBFixedArray(30)> Public intHnum() As Short
        <VBFixedArray(30)> Public intCnum() As Short
        <VBFixedArray(30)> Public intLnum() As Short
        <VBFixedArray(30)> Public intTnum() As Short
        Dim intCLTMAX As Short
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strName() As Char
        <VBFixedString(97), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=97)> Public strOPT() As Char
        Dim intNum As Short
        Dim intCount As Short
        Dim intTimes As Short

        '配列の初期化が必要な Structure には以下のような初期化関数を定義する
        Public Sub Initialize()
            ReDim intHnum(30)
            ReDim intCnum(30)
            ReDim intLnum(30)
            ReDim intTnum(30)
        End Sub
    End Structure

    Structure TeacherLessonEntry
        ''' <summary>
        ''' MemberwiseClone copies the Short fields, but the three Char arrays are references shared
        ''' by the copy and the original. Changing a character in place shows in both, while
        ''' assigning a new array to one side does not affect the other.
        ''' </summary>
        Public Function Clones() As TeacherLessonEntry
            Return Me.MemberwiseClone()
        End Function

        Public intType As Short
        Public intSnum As Short
        Public intLnum As Short
        Public intCnum As Short '0:名称なし, 9:休講
        Public intCount As Short
        ''' <summary>
        ''' Stored in tenths, so a value of 35 stands for 3.5.
        ''' </summary>
        Public intTimes As Short '回数10分の1
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strSname() As Char
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strLname() As Char
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strCname() As Char
    End Structure
    Structure ClassLessonRecord
        ''' <summary>
        ''' Same shallow copy as TeacherLessonEntry.Clones, so the four 30-character arrays stay
        ''' shared with the original.
        ''' </summary>
        Public Function Clones() As ClassLessonRecord
            Return Me.MemberwiseClone()
        End Function

        Public intType As Short
        Public intSnum As Short
        Public intTnum As Short
        Public intLnum As Short
        Public intHnum As Short
        ''' <summary>
        ''' Held in tenths like intTimes, so a value of 15 stands for 1.5.
        ''' </summary>
        Public intKaisu As Short '10分の1
        Public intCount As Short
        Public intTimes As Short '回数10分の1
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public strSname() As Char
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public strDayHour() As Char
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public strLname() As Char
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public strTname() As Char
    End Structure

    ''' <summary>
    ''' One numbered entry with a 12-character name and 97-character option text. The same layout
    ''' backs the four arrays ClassCLTR, LessonCLTR, TeachCLTR and WorkCLTR.
    ''' </summary>
    Structure ClassRoster
        Dim intNum As Short 'ｸﾗｽ･教室番号
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public strName() As Char '名称
        <VBFixedString(97), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=97)> Public strOPT() As Char
        Dim intCount As Short '行ｶｳﾝﾄ
        Dim intEXR As Short '外国人
    End Structure

    ''' <summary>
    ''' intNum is a 4-byte Integer while every other field is a 2-byte Short, which affects the
    ''' record's size in file I/O.
    ''' </summary>
    Structure LessonSlotId
        Dim intType As Short '行ｶｳﾝﾄ
        Dim intNum As Integer '休講区分
        Dim intCount As Short 'Cnt     '行ｶｳﾝﾄ

        Dim intErrCNT As Short 'ｴﾗｰ個数
        Dim intCnum As Short '中分類
        Dim intLnum As Short 'レベル
        Dim intTnum As Short '先生
        Dim intHnum As Short '曜日時限
    End Structure

    ''' <summary>
    ''' These arrays are declared without bounds and stay Nothing until some code ReDims them.
    ''' </summary>
    Public ClassCLTR() As ClassRoster
    Public LessonCLTR() As ClassRoster
    Public TeachCLTR() As ClassRoster
    Public WorkCLTR() As ClassRoster
    Public Sentakuidd() As tblGOUDOidd
    Public KOMA() As LessonSlotId
    Public gintDAME As Short
    Public gintCMAX As Short
    Public gintLMAX As Short
    Public gintTMAX As Short
    Public gintSMAX As Short
    Public gintTENA As Short
    Public gintTimeCNT As Short

    'オプション設定
    Public gintLesOptFlg As Short
    Public gintClsOptFlg As Short
    Public gintTeaOptFlg As Short

    ''' <summary>
    ''' Three distinct option codes; unlike the gint...OptFlg variables above, these are constants
    ''' and cannot change at run time.
    ''' </summary>
    Public Const constoptClass As Short = 1
    Public Const constoptLesson As Short = 2
    Public Const constoptTeach As Short = 3

    Public gintDONE As Short
    Public gintCOUNT As Short
    Public gstrTAN As String
    Public gintWkMAX As Short
    Public gintWkNumMAX As Short
    Public IDEFLG As Short
    Public gintCNumMAX As Short

    Public gintLNumMAX As Short
    Public gintTNumMAX As Short
    Public gintSNumMAX As Short
    Public gintKNumMAX As Short
    Public gintHMAX As Short
    Public gintDMAX As Short
    Public gintWKHMAX As Short
    Public gintWKDMAX As Short

    'インデックス
    Public gintJMAX As Short
    Public gintKMAX As Short
    Public gintNOKORI As Short
    Public gintJIKAN As Short
    Public gintKEKKA As Short
    Public gintUpdateFlg As Short
    Public gintNEWFlg As Short
    Public gintMdiNow As Short
    ''' <summary>
    ''' Upper bound 12 gives 13 elements each, indexes 0 to 12.
    ''' </summary>
    Public gintYOBI(12) As Short
    Public gintwkYOBI(12) As Short

    ''' <summary>
    ''' Bounds (2, 20) give a 3 by 21 grid of Shorts, and the wk array below has the same shape.
    ''' </summary>
    Public gintOptSetKamoku(2, 20) As Short
    Public wkintOptSetKamoku(2, 20) As Short
    Public gstrUserID As String

    Public gintCHUDAN As Short
    Public gintRiyuFLG As Short
#End Region
#Region "KOMAclear"
    Public wkStrOpt() As String

    Public gintTeajyuMAX As Short
    Public Teajyu() As TeacherLessonEntry
    Public gintTeajyuIndex As Short
    Public gintTeaKhnMAX As Short
    Public TeajyuKhn() As TeacherLessonEntry
#End Region
#Region "teacherhour"
    Public clsttbl() As Short
    Public clsltbl() As Short
    Public tealtbl() As Short
    Public teactbl() As Short
#End Region
#Region "getukyuu"
    ''' <summary>
    ''' Fixed at 19; it is the only constant in this region, so it cannot change at run time.
    ''' </summary>
    Public Const gconsGETUyou As Short = 19
    Public gintShiko As Short
    Public gintOption1 As Short
    Public gintOption2 As Short
    Public gintOption3 As Short
    Public gintOption4 As Short
    Public wkintShiko As Short
    Public wkintOption1 As Short
#End Region

    Public gflgHyoji As Short
    Public gflgKyositu As Short
    Public gflgSentaku As Short
    Public Clsjyu() As ClassLessonRecord
    Public gintClsjyuMAX As Short

End Module
