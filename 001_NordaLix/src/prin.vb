' Holds the shared print and export settings as public fields, plus helpers that build the text
' for one timetable cell. fstrKakuStar picks a star marker from an option code, and subPrnStar
' draws that marker smaller at the shared PrintXY and moves X past it. fstrJC and fstrJR join the
' class or room names of every entry in a cell, and fstrJCH does the same for class names with
' optional colour tags from fstrRGBbColor. All three choose among strName, strName1 and strName2
' by gintprnRYAKU. fintLjikanT finds a cell's lesson and reports 1 or 2 from that lesson's
' intNOCount, or 0 for an empty cell.
Option Explicit On
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Partial Module prin
    ' File-name mode and default file name handed to fstrGetPathName by the list exports.
    Public CSVMODE As Integer
    Public strFilePAth As String = "教室一覧.txt"
    Public gintPrnDmax As Integer
    Public gintPrnHmax As Integer
    Public gstrNDestName As String
    Public gstrTitles As String
    Public gintOBIFLG As Integer '帯確認用Width計算
    Public gintNIDOBI As Integer '帯確認用Width計算
    Public gintFileflg As Integer '／＝\
    Public gintFileMoji As Integer '／＝\
    Public gstrFileMoji As String
    Public sPH As String '／＝\
    Public gintCSVKome As Integer
    Public gintCSVSenflg As Integer
    Public gintSenClsflg As Integer
    Public gintCSVSenClsflg As Integer
    Public gintCSVSenUchiflg As Integer
    Public gintSenMeiflg As Integer
    Public gintCSVSenMeiflg As Integer
    Public gintTateFlg As Integer
    Public gintCSVTateFlg As Integer
    Public gintPRNALLFLG As Integer
    Public gintCSVALLFLG As Integer
    Public gintPRNStarFLG As Integer
    Public gintPageSizeFlg2 As Integer
    Public gintNNoPage As Integer
    Public gintNNoPageN As Integer
    Public gintNNoPageP As Integer
    Public gintNNoPageT As Integer
    Public gintViewPage As Integer
    Public gintPrintEView As Integer '／＝\
    Public gintPrintEViewZoom As Integer '／＝\
    Public gDblPrintVZoom As Double '／＝\
    Public gintIttePrintFLG As Integer '／＝\
    Public gintPrintKei As Integer '／＝\
    Public gintPrintKeiMulti As Integer '／＝\
    Public gintPrintKeiN As Integer '／＝\
    Public gintPrintKeiL As Integer '／＝\
    Public gintPrintDATE As Integer '／＝\
    Public gintCSVDATE As Integer '／＝\
    Public gintPCDateFlg As Integer '／＝\
    Public gintPrintNPP As Integer '／＝\
    Public gintPrintSNPP As Integer '／＝\
    Public GBolPrinterSet As Boolean
    Public gintPrintFrPage As Integer '／＝\
    Public gintPrintCopies As Short '／＝\
    Public gintCSVRYAKU As Integer '／＝\
    Public gintCLetters As Integer '／＝\
    Public gintObiMax As Integer '／＝\
    Public gintprnRowALL As Integer
    Public gintPageClsSu As Integer
    Public gintPrnMojiNum As Integer
    Public printEnd As String
    Public printErr2 As String

    Public intLetters As Integer
    Public intCLetters As Integer
    Public gintKekaFont As Integer '／＝\ 
    Public gstrKekaYOBI As String '／＝\
    Public gintKekaJIKAN As Integer '／＝\
    Public gintKekaBANGO As Integer '／＝\ 
    Public AddWidth As Single
    'Color
    Public PrEndXY As PointF
    Public GSngThickL As Single
    Public GSngThinL As Single
    ''' <summary>
    ''' Starts as a zero width and height SizeF until code assigns a measured size.
    ''' </summary>
    Public kaishiSNG As SizeF = New SizeF
    ''' <summary>
    ''' Starts out holding the dialog font's reference. subPrnStar draws with a temporary Font and
    ''' leaves this variable pointing at the same font.
    ''' </summary>
    Public PFont As Font = mdi2019.CmnDialogFont.Font
    Public PDWid As Single
    'op  ALL
    Public gintPrnTjunMax As Integer
    Public gintPrnCjunMax As Integer
    Public gintPrnBANGO As Integer
    Public gintCSVBANGO As Integer
    ''' <summary>
    ''' These arrays are declared without bounds, so each one is Nothing until it is sized with
    ''' ReDim.
    ''' </summary>
    Public gintPrnOptTeach() As tprnTBL
    Public gintPrnOptTeach2() As tprnTBL
    Public gintPrnOptLesson() As tprnTBL
    Public WKintPrnOptLesson() As tprnTBL
    Public gintPrnOptClass() As tprnTBL
    Public gintPrnOptClass2() As tprnTBL
    Public WKintPrnOptClass() As tprnTBL
    Public gintPrnOptRoom() As tprnTBL
    Public WKintPrnOptRoom() As tprnTBL
    Public gintPrnOptSentaku() As Integer
    Public gintPrnOptSen() As tprnTBL
    Public gintHutoSen() As Integer
    Public gintPrnChoice As Integer
    'op Name 
    Public gstrPrnCapName As String
    Public gstrComCapName As String
    Public gstrGoTitle As String

    'colorback
    Public gintGakujiOpt(22) As tprnTBL

    Public gintSenTeach() As tprnTBL
    Public gintSenLesson() As tprnTBL
    Public gintSenClass() As tprnTBL
    Public gintSenRoom() As tprnTBL
    Public gintSELClass() As tprnTBL
    Public gintSELRoom() As tprnTBL
    Public gintSELLesson() As tprnTBL
    Public gintSELTeach() As tprnTBL
    ''' <summary>
    ''' Fixed item counts shared by code that sizes or loops over option groups.
    ''' </summary>
    Public Const constFileItem As Integer = 8
    Public Const constEditItem As Integer = 4
    Public Const constOptItem As Integer = 6
    Public Const constGOItem As Integer = 2
    Public Const constDispItem As Integer = 2

    ''' <summary>
    ''' Each flag array has bound 4, so it holds five elements, indexed 0 to 4.
    ''' </summary>
    Public gintCPflg(4) As Integer
    Public gintTPflg(4) As Integer
    Public gintRPflg(4) As Integer
    Public gintLPflg(4) As Integer
    Public gintCCflg(4) As Integer
    Public gintTCflg(4) As Integer
    Public gintRCflg(4) As Integer
    Public gintLCflg(4) As Integer
    ''' <summary>
    ''' A 17 by 17 grid, indexed 0 to 16 in both dimensions.
    ''' </summary>
    Public gintobiNum(16, 16) As Integer
    Public gintPrintCols As Integer = 2
    Public gintPrintRows As Integer = 2
    ''' <summary>
    ''' An 8 by 9 table, indexed 0 to 7 by 0 to 8.
    ''' </summary>
    Public menuMdi(7, 8) As Integer
    'Copy Ver
    Public gstrPrintDATE(14) As String
    Public gstrCSVDATE(14) As String
    Public gstrCSVSettei As String
    Public gstrPrintSettei As String
    'Copy Ver
    Public gstrRDevName
    Public GObjTextWriter As System.IO.TextWriter
    Public GObjTextReader As System.IO.TextReader
    Public gintRPaperSize As Printing.PaperKind
    Public gintROrientation As Boolean
    Public gintRPaperBin As Integer
    Public gstrRFontName As String
    Public gBakFontSize As Single
    Public gHEADFontSize As Single
    Public gstrRFontStrike As Boolean
    Public gstrRFontLine As Boolean
    Public gintRPriterTateyo As Integer
    Public gintRPriterYokoyo As Integer
    Public gintUndoFlg As Integer
    Public gstrUndoMemo As String

    ''' <summary>
    ''' Starts True, and TempFileN starts as an empty string rather than Nothing.
    ''' </summary>
    Public GBolTextFile As Boolean = True
    Public TempFileN As String = ""

    ''' <summary>
    ''' Returns the star only when gintPRNStarFLG is non-zero and iOPT is one of 20 to 23 or 40 to
    ''' 43; every other combination returns an empty string. For example, flag 1 with iOPT 41 gives
    ''' the star, and flag 1 with iOPT 24 gives "".
    ''' </summary>
    Public Function fstrKakuStar(ByRef iOPT As Byte) As String
        fstrKakuStar = ""
        If gintPRNStarFLG = 0 Then
            Exit Function
        End If
        If iOPT = 20 Or iOPT = 21 Or iOPT = 22 Or iOPT = 23 Or iOPT = 40 Or iOPT = 41 Or iOPT = 42 Or iOPT = 43 Then
            fstrKakuStar = "☆"
        End If
    End Function

    ''' <summary>
    ''' Draws the marker at the current print position in a font 2.25 times smaller. PFont itself
    ''' stays at the full size so that text drawn after it is not shrunk.
    ''' </summary>
    Public Sub subPrnStar(ByRef prnOBJ As Graphics, ByRef strStar As String)
        ' The Single size is boxed in an Object, so the division below is late-bound and yields a
        ' Double, which CSng narrows back. For a 9-point PFont, the star is drawn at 4 points.
        Dim objSize As Object = PFont.Size
        Using starFont As New Font(PFont.FontFamily, CSng(objSize / 2.25F), PFont.Style)
            prnOBJ.DrawString(strStar, starFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End Using
        ' X advances only for the star string, by the same size/2.25 figure, which is 4 for a
        ' 9-point font. Because strStar is ByRef, clearing it also empties the caller's variable,
        ' so a second call with the same variable draws nothing.
        If strStar = "☆" Then PrintXY.X = CSng(PrintXY.X + objSize / 2.25F)
        strStar = ""
    End Sub

    ''' <summary>
    ''' The integer is formatted as six hex digits, BBGGRR, and regrouped into RRGGBB between a
    ''' leading quote-and-"!" and a closing quote. For example, 255 gives "0000FF" and returns
    ''' "!FF0000" with its quotes. A value with more than six hex digits keeps only its last six.
    ''' </summary>
    Public Function fstrRGBbColor(ByRef Incolor As Integer) As String
        Dim strB, strG, strR As String
        fstrRGBbColor = """!"
        Dim strHex As String = Right("000000" & Hex(Incolor), 6)
        strR = Mid(strHex, 5, 2)
        strG = Mid(strHex, 3, 2)
        strB = Left(strHex, 2)
        fstrRGBbColor = fstrRGBbColor & strR & strG & strB & """"
    End Function

    ''' <summary>
    ''' Returns 0 when the cell has no entries (intNum(0) = 0). Otherwise it returns 1 when the
    ''' cell's lesson has intNOCount = 0 and 2 for any other count.
    ''' </summary>
    Public Function fintLjikanT(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer) As Integer
        Dim intL As Integer
        fintLjikanT = 0
        If InNK.intNum(0) = 0 Then
            Exit Function
        End If
        Dim intJ As Integer
        ' An intHOPT(1) above 29 marks a Sentaku entry. Its CRLT list is searched for the row
        ' whose intT equals cntT. If no row matches, intL stays 0 and Lesson(0) decides the
        ' result.
        If InNK2.intHOPT(1) > 29 Then
            intJ = InNK.intNum(1)
            Dim intK As Integer = InNK.intKnum(1)
            Dim intS As Integer
            For intS = 1 To 定義.Sentaku(intJ).intCRLTMAX
                If 定義.Sentaku(intJ).CRLT(intS).intT = cntT Then
                    intL = 定義.Sentaku(intJ).CRLT(intS).intL
                    Exit For
                End If
            Next
        Else
            ' Any other entry takes its lesson straight from the first JUGYO record's CRLT.
            intJ = InNK.intNum(1)
            intL = 定義.JUGYO(intJ).CRLT.intL
        End If
        If 定義.Lesson(intL).intNOCount = 0 Then
            fintLjikanT = 1
        Else
            fintLjikanT = 2
        End If
    End Function

    Public Function fstrJC(ByRef InNK As 定義.tblINDH) As String
        ' If a statement raises an error, such as an index out of range, execution moves on to the
        ' next statement, so the result keeps whatever text was built before it.
        On Error Resume Next
        Dim strMae As String
        Dim intCnt As Integer
        fstrJC = ""
        strMae = ""
        ' gintprnRYAKU 0, 1 or 2 picks strName, strName1 or strName2. Any other value leaves the
        ' result empty.
        Select Case gintprnRYAKU
            Case 0
                ' The first entry's class name is prefixed with sPH. Later entries are appended
                ' with a space only when their trimmed name differs from the last name kept, so
                ' only adjacent repeats are dropped. For example, names A, A, B, A produce sPH &
                ' "A B A".
                fstrJC = sPH & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName, intLetters, 1)
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName) <> strMae Then
                            fstrJC = fstrJC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName, intLetters, 1)
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName)
                        End If
                    Next
                End If
            Case 1
                fstrJC = sPH & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName1, intLetters, 1)
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName1)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1) <> strMae Then
                            fstrJC = fstrJC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1, intLetters, 1)
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1)
                        End If
                    Next
                End If
            Case 2
                fstrJC = sPH & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName2, intLetters, 1)
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName2)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2) <> strMae Then
                            fstrJC = fstrJC & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2, intLetters, 1)
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2)
                        End If
                    Next
                End If
        End Select
        ' When the first name formats to nothing and no other name is added, the result is just
        ' sPH, which is turned into an empty string.
        If fstrJC = sPH Then
            fstrJC = ""
        End If
    End Function

    ''' <summary>
    ''' Works like fstrJC but starts with a space instead of sPH. When 定義.gintCColorFlg = 1, each
    ''' name is wrapped in a font tag whose colour comes from the class's lngColor through
    ''' fstrRGBbColor. There is no final check, so an all-empty cell can return a lone space.
    ''' </summary>
    Public Function fstrJCH(ByRef InNK As 定義.tblINDH) As String
        On Error Resume Next
        Dim strMae As String
        Dim intCnt As Integer
        fstrJCH = ""
        strMae = ""
        Select Case gintprnRYAKU
            Case 0
                If 定義.gintCColorFlg = 1 Then
                    ' With colour on, a class whose lngColor is 255 gives the text " <font
                    ' color="!FF0000">", then the name, then "</font>".
                    fstrJCH = " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName, intLetters, 1) & "</font>"
                Else
                    fstrJCH = " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName, intLetters, 1)
                End If
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        ' Duplicate checks use the plain trimmed name, not the tagged text, so
                        ' colour has no effect on which names are skipped.
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName) <> strMae Then
                            If 定義.gintCColorFlg = 1 Then
                                fstrJCH = fstrJCH & " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName, intLetters, 1) & "</font>"
                            Else
                                fstrJCH = fstrJCH & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName, intLetters, 1)
                            End If
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName)
                        End If
                    Next
                End If
            Case 1
                If 定義.gintCColorFlg = 1 Then
                    fstrJCH = " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName1, intLetters, 1) & "</font>"
                Else
                    fstrJCH = " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName1, intLetters, 1)
                End If
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName1)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1) <> strMae Then
                            If 定義.gintCColorFlg = 1 Then
                                fstrJCH = fstrJCH & " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1, intLetters, 1) & "</font>"
                            Else
                                fstrJCH = fstrJCH & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1, intLetters, 1)
                            End If
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName1)
                        End If
                    Next
                End If
            Case 2
                If 定義.gintCColorFlg = 1 Then
                    fstrJCH = " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName2, intLetters, 1) & "</font>"
                Else
                    fstrJCH = " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName2, intLetters, 1)
                End If
                strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(1)).CRLT.intC).strName2)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2) <> strMae Then
                            If 定義.gintCColorFlg = 1 Then
                                fstrJCH = fstrJCH & " <font color=" & fstrRGBbColor(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).lngColor) & ">" & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2, intLetters, 1) & "</font>"
                            Else
                                fstrJCH = fstrJCH & " " & fstrMoji(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2, intLetters, 1)
                            End If
                            strMae = Trim(定義.Class_Renamed(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intC).strName2)
                        End If
                    Next
                End If
        End Select
    End Function

    ''' <summary>
    ''' Mirrors fstrJC but reads room names through each JUGYO record's CRLT.intR. It follows the
    ''' same rules: sPH prefix, the name variant chosen by gintprnRYAKU, and adjacent repeats
    ''' skipped.
    ''' </summary>
    Public Function fstrJR(ByRef InNK As 定義.tblINDH) As String
        On Error Resume Next
        Dim strMae As String
        Dim intCnt As Integer
        fstrJR = ""
        strMae = ""
        Select Case gintprnRYAKU
            Case 0
                fstrJR = sPH & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName, intLetters, 1)
                strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName) <> strMae Then
                            fstrJR = fstrJR & " " & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName, intLetters, 1)
                            strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName)
                        End If
                    Next
                End If
            Case 1
                fstrJR = sPH & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName1, intLetters, 1)
                strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName1)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName1) <> strMae Then
                            fstrJR = fstrJR & " " & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName1, intLetters, 1)
                            strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName1)
                        End If
                    Next
                End If
            Case 2
                fstrJR = sPH & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName2, intLetters, 1)
                strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(1)).CRLT.intR).strName2)
                If InNK.intNum(0) > 1 Then
                    For intCnt = 2 To InNK.intNum(0)
                        If Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName2) <> strMae Then
                            fstrJR = fstrJR & " " & fstrMoji(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName2, intLetters, 1)
                            strMae = Trim(定義.Room(定義.JUGYO(InNK.intNum(intCnt)).CRLT.intR).strName2)
                        End If
                    Next
                End If
        End Select
        ' A result that is only sPH becomes "", which matches the empty result produced when
        ' gintprnRYAKU is outside 0 to 2.
        If fstrJR = sPH Then
            fstrJR = ""
        End If
    End Function

End Module
