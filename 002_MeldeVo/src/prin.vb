' Holds the shared print and CSV output settings as module-level globals and loads them from the
' per-user registry store, along with helpers used at print time. subGetReg fills the CSV-side
' fields from the "CSVOUT" section and the print-side fields from the "Print" section. Each
' section name carries a suffix held in a global set elsewhere, so the suffixes must be set before
' subGetReg runs, and subGetReg must run before any output code reads these globals. fstrMoji cuts
' one wrapped line out of a text, using a width of one unit per full-width character and 0.567 per
' single-byte one. subTeaJyuPRN and subClsJyuPRN count how many lesson entries, plain and
' selective, refer to a given teacher or class number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Module prin
	
	''' <summary>
	''' Entry type of the ordering tables declared below; by the field notes, FLG 0 marks an empty
	''' slot, 1 a teacher number and 2 a class, with iNum holding that number and iJUN the position
	''' in the class table.
	''' </summary>
	Public Structure tprnTBL
		Dim iNum As Short 'FLG=0「空き」「1=教師番号」2=クラス
		Dim iJUN As Short 'クラス表の順番
		Dim FLG As Short '0:空き 1:教師NO：2クラス
		Dim iCNT As Short
	End Structure
	
	Public gintPrnDmax As Short
	Public gintPrnTjunMax As Short
	Public gintPrnCjunMax As Short
	Public gintPrnHmax As Short
    Public gintPrnBANGO As Short               '回数
    ''' <summary>
    ''' Five-slot flag tables indexed 0 to 4; subGetReg fills the P-named ones from the Print
    ''' section and the C-named ones from the CSV section.
    ''' </summary>
    Public gintTPflg(4) As Short
    Public gintCPflg(4) As Short
    Public gintRPflg(4) As Short
    Public gintLPflg(4) As Short
    Public gintTCflg(4) As Short
    Public gintCCflg(4) As Short
    Public gintRCflg(4) As Short
    Public gintLCflg(4) As Short
	Public gintPrnOptTeach() As tprnTBL
	Public gintPrnOptTeach2() As tprnTBL
	Public WKintPrnOptTeach() As tprnTBL
    Public gintPrnOptLesson() As tprnTBL  '教科出力順
    Public WKintPrnOptLesson() As tprnTBL '教科出力順
    Public gintPrnOptClass() As tprnTBL
	Public gintPrnOptClass2() As tprnTBL
	Public WKintPrnOptClass() As tprnTBL
	Public gintPrnOptRoom() As tprnTBL
	Public WKintPrnOptRoom() As tprnTBL
	Public gintPrnOptSentaku() As Short
	Public gintPrnOptSen() As tprnTBL
	Public gintHutoSen() As Short
	
	Public gstrNDestName As String
    Public gstrRDevName As Object
    Public gstrPrnCapName As String
    Public gstrComCapName As String
    Public gstrTitles As String
    Public gintRPaperSize As PaperKind
    Public gintROrientation As Short
    Public gintRPaperBin As Short
	Public gstrRFontName As String
	Public gintRFontSize As Single
	Public gintIFontSize As Single
    Public gBakFontSize As Single
    Public gHEADFontSize As Single
    Public gstrRFontBold As Boolean
    Public gstrRFontItalic As Boolean
    Public gstrRFontStrike As Boolean
    Public gstrRFontLine As Boolean
	Public gintRPriterTateyo As Short
	Public gintRPriterYokoyo As Short
    Public gstrGoTitle As String
	Public gintprnRowALL As Short
	Public gintzahyoX As Short
	Public gintzahyoY As Short
	Public gintPrnMojiNum As Short
    Public gintSenTeach() As tprnTBL
    Public gintSenLesson() As tprnTBL
    Public gintSenClass() As tprnTBL
    Public gintSenRoom() As tprnTBL
    Public gintSELClass() As tprnTBL
    Public gintSELRoom() As tprnTBL
    Public gintSELLesson() As tprnTBL
    Public gintSELTeach() As tprnTBL
	Public gintGakujiOpt(20) As tprnTBL
    ''' <summary>
    ''' Indexed 0 to 16 on both sides, with the first index horizontal and the second vertical as
    ''' the note says.
    ''' </summary>
    Public gintobiNum(16, 16) As Short  'H,V
    Public gintPageYobiSu As Short
    Public gintPageTeaSu As Short
    Public gintPageClsSu As Short
	Public gintOBIFLG As Short
	Public gintNIDOBI As Short
	Public gintFileflg As Short
    Public gstrFileMoji As String
    Public sPH As String
    Public gintFileMoji As Short
	Public gintCSVKome As Short
	Public gintSenflg As Short
	Public gintCSVSenflg As Short
	Public gintSenClsflg As Short
	Public gintCSVSenClsflg As Short
	Public gintSenMeiflg As Short
	Public gintCSVSenMeiflg As Short
	Public gintTateFlg As Short
	Public gintCSVTateFlg As Short
	Public gintPRNALLFLG As Short
	Public gintCSVALLFLG As Short
	Public gintPRNStarFLG As Short
	Public gintPageSizeFlg As Short
	Public gintPageSizeFlg2 As Short
	Public gintWidthSizeFlg As Short
	Public gintCMTFlg As Short
	Public gstrCMT As String
	Public gintNNoPage As Short
	Public gintNNoPageN As Short
	Public gintNNoPageP As Short
	Public gintNNoPageT As Short
	Public gintViewPage As Short
    Public gintMAXPage As Short
	Public gintPrintPage As Short
	Public gintPrintEView As Short
    Public gintPrintEViewZoom As Short
    Public gintPrintNaname As Short
	Public gintIttePrintFLG As Short
	Public gintPrintKei As Short
	Public gintPrintKeiMulti As Short
    Public gintPrintKeiN As Short
    Public gintPrintKeiL As Short
    Public gintPrintDATE As Short
    Public gintCSVDATE As Short
    ''' <summary>
    ''' subGetReg fills only slots 1 to 14 of both date arrays, so slot 0 is never loaded from the
    ''' registry.
    ''' </summary>
    Public gstrPrintDATE(14) As String
    Public gstrCSVDATE(14) As String
	Public gintPCDateFlg As Short
    Public gintPrintNPP As Short
    Public gintprnRYAKU As Short
    Public gintCSVRYAKU As Short
	Public gintLetters As Short
	Public gintCLetters As Short
	Public gintObiMax As Short


    Public printErr As String
    Public printEnd As String
    Public printErr2 As String
	Public intLetters As Short
	Public intCLetters As Short
    ''' <summary>
    ''' Module-private; subGetReg stores the upper-cased device name here.
    ''' </summary>
    Dim cl As String
    Public gintKekaFont As Short
    Public gstrKekaYOBI As String
    Public gintKekaJIKAN As Short
    Public gintKekaBANGO As Short
	Public gintUndoFlg As Short
	Public gstrUndoMemo As String
    Public gintPrinter As Boolean
    Public AddWidth As Short

    Public Const constFileItem As Short = 8               'ﾌｧｲﾙﾒﾆｭｰ
    Public Const constEditItem As Short = 4               '編集ﾒﾆｭｰ
    Public Const constOptItem As Short = 6                '選択ﾒﾆｭｰ
    Public Const constGOItem As Short = 2                 '校時ﾒﾆｭｰ
    Public Const constDispItem As Short = 2               '表示項目ﾒﾆｭｰ
    Public gstrCSVSettei As String
    Public gstrPrintSettei As String
    ''' <summary>
    ''' Bounds come from constFileItem, so this is an array of Short with indices 0 to 7 by 0 to 8.
    ''' </summary>
    Public menuMdi(constFileItem - 1, constFileItem) As Short 'Mdiメニュー
	
	''' <summary>
	''' Reads every saved output setting into the globals above. Under On Error Resume Next, a
	''' stored value that cannot be converted to the target type skips only that assignment, so the
	''' field keeps whatever it held before and loading goes on with the next key.
	''' </summary>
	Public Sub subGetReg(ByVal isPrintSet As Short)
        
        '---< レジストリ 'CSV出力'の処理　>---
        On Error Resume Next


        ' CSV keys live under "CSVOUT" plus the gstrCSVReg suffix, so each suffix value keeps its
        ' own independent set of saved CSV settings.
        gstrCSVSettei = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "SetteiName", "")
        ' The five slots default to 4, 1, 2, 4 and 3 when a key is missing; every C and P flag
        ' table below uses this same default pattern.
        gintTCflg(0) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "TCFlg0", 4)
        gintTCflg(1) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "TCFlg1", 1)
        gintTCflg(2) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "TCFlg2", 2)
        gintTCflg(3) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "TCFlg3", 4)
        gintTCflg(4) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "TCFlg4", 3)
        ' Called only after all five slots of the table have been read, so it receives the
        ' complete set as loaded from the registry.
        sDBLCheck(gintTCflg)

        gintCCflg(0) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CCFlg0", 4)
        gintCCflg(1) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CCFlg1", 1)
        gintCCflg(2) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CCFlg2", 2)
        gintCCflg(3) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CCFlg3", 4)
        gintCCflg(4) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CCFlg4", 3)
        sDBLCheck(gintCCflg)

        gintRCflg(0) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "RCFlg0", 4)
        gintRCflg(1) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "RCFlg1", 1)
        gintRCflg(2) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "RCFlg2", 2)
        gintRCflg(3) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "RCFlg3", 4)
        gintRCflg(4) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "RCFlg4", 3)
        sDBLCheck(gintRCflg)

        gintLCflg(0) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "LCFlg0", 4)
        gintLCflg(1) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "LCFlg1", 1)
        gintLCflg(2) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "LCFlg2", 2)
        gintLCflg(3) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "LCFlg3", 4)
        gintLCflg(4) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "LCFlg4", 3)
        sDBLCheck(gintLCflg)

        ' Keys such as Ryaku, Senflg and Tateflg exist in both sections, so CSV output and
        ' printing keep separate values, for example gintCSVRYAKU here and gintprnRYAKU below.
        gintCSVRYAKU = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "Ryaku", 0)
        ' 選択授業を出力するかを保持します
        gintCSVSenflg = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "Senflg", 0)
        ' 選択科目に選択クラスフルネームを表示するかを保持します
        gintCSVSenClsflg = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "SenClsflg", 0)
        gintCSVSenMeiflg = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "SenMeiflg", 0)
        gintCSVTateFlg = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "Tateflg", 0)
        gintCSVALLFLG = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CSVALL", 0)

        gintCLetters = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "Letters", 3)
        ' A stored count of zero or less is replaced by 3, the same value used when the key is
        ' missing, so later width calculations always get a positive count.
        If gintCLetters <= 0 Then
            gintCLetters = 3
        End If
        gintCSVKome = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "CSVKOME", 0)
        ' The separator text defaults to a single space when nothing is stored.
        gstrFileMoji = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "FMOJIS", " ")
        gintFileMoji = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "FMOJIFLG", 1)
        gintCSVDATE = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE", 0)
        ' Date keys use two-digit suffixes DATE01 to DATE14, and each one defaults to an empty
        ' string.
        gstrCSVDATE(1) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE01", "")
        gstrCSVDATE(2) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE02", "")
        gstrCSVDATE(3) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE03", "")
        gstrCSVDATE(4) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE04", "")
        gstrCSVDATE(5) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE05", "")
        gstrCSVDATE(6) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE06", "")
        gstrCSVDATE(7) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE07", "")
        gstrCSVDATE(8) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE08", "")
        gstrCSVDATE(9) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE09", "")
        gstrCSVDATE(10) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE10", "")
        gstrCSVDATE(11) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE11", "")
        gstrCSVDATE(12) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE12", "")
        gstrCSVDATE(13) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE13", "")
        gstrCSVDATE(14) = GetSetting(gconstRegName, "CSVOUT" & gstrCSVReg, "DATE14", "")
        '---< レジストリ 'Print'の処理　>---

        gstrPrintSettei = GetSetting(gconstRegName, "Print" & gstrPrtReg, "SetteiName", "")
        ' 出力先のデフォルト
        If gintPrnBANGO = 0 Then
            ' A zero value is treated as unset and becomes 4; a nonzero value already in memory is
            ' kept as the default instead, and a stored registry value overrides either one. With
            ' nothing saved and the field at 0, the result is 4.
            gintPrnBANGO = 4
        End If
        ' The default is passed as text through CStr, and the returned string is converted back to
        ' Short on assignment.
        gintPrnBANGO = GetSetting(gconstRegName, "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
        ' gstrRDevName is declared as Object, so UCase reaches it through the late binding that
        ' Option Strict Off permits.
        cl = UCase(gstrRDevName)
        ' Read from the fixed "USER" section rather than a suffixed one, so this value is shared
        ' across every print setting set.
        gstrLastFile = GetSetting(gconstRegName, "USER", "LastFile", "")
        gstrRFontName = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontName", "ＭＳ Ｐゴシック")
        gintRFontSize = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontSize", 10)
        ' A size of zero or less falls back to 10, matching the default for a missing key.
        If gintRFontSize <= 0 Then
            gintRFontSize = 10
        End If
        ' The Boolean default goes to GetSetting as text, and the returned string is converted
        ' back to Boolean on assignment.
        gstrRFontBold = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontBold", False)
        gstrRFontItalic = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontItalic", False)
        gstrRFontStrike = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontStrike", False)
        gstrRFontLine = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FontLine", False)
        gintRPriterTateyo = GetSetting(gconstRegName, "Print" & gstrPrtReg, "YOffset", 10)
        gintRPriterYokoyo = GetSetting(gconstRegName, "Print" & gstrPrtReg, "XOffset", 15)

        ' Print-side flag tables follow the same five-slot default pattern as the CSV ones, but
        ' under the Print section with the gstrPrtReg suffix.
        gintTPflg(0) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "TPFlg0", 4)
        gintTPflg(1) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "TPFlg1", 1)
        gintTPflg(2) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "TPFlg2", 2)
        gintTPflg(3) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "TPFlg3", 4)
        gintTPflg(4) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "TPFlg4", 3)
        sDBLCheck(gintTPflg)

        gintCPflg(0) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CPFlg0", 4)
        gintCPflg(1) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CPFlg1", 1)
        gintCPflg(2) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CPFlg2", 2)
        gintCPflg(3) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CPFlg3", 4)
        gintCPflg(4) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CPFlg4", 3)
        sDBLCheck(gintCPflg)

        gintRPflg(0) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "RPFlg0", 4)
        gintRPflg(1) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "RPFlg1", 1)
        gintRPflg(2) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "RPFlg2", 2)
        gintRPflg(3) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "RPFlg3", 4)
        gintRPflg(4) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "RPFlg4", 3)
        sDBLCheck(gintRPflg)

        gintLPflg(0) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "LPFlg0", 4)
        gintLPflg(1) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "LPFlg1", 1)
        gintLPflg(2) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "LPFlg2", 2)
        gintLPflg(3) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "LPFlg3", 4)
        gintLPflg(4) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "LPFlg4", 3)
        sDBLCheck(gintLPflg)

        gintprnRYAKU = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Ryaku", 0)
        ' 選択授業を出力するかを保持します
        gintSenflg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Senflg", 0)
        ' 選択科目に選択クラスフルネームを表示するかを保持します
        gintSenClsflg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "SenClsflg", 0)
        gintSenMeiflg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "SenMeiflg", 0)
        gintTateFlg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Tateflg", 0)
        ' Unlike most neighbouring flags, this one defaults to 1 rather than 0.
        gintPrintEView = GetSetting(gconstRegName, "Print" & gstrPrtReg, "EView", 1)
        gintPrintEViewZoom = GetSetting(gconstRegName, "Print" & gstrPrtReg, "EViewZ", 0)

        gintPRNALLFLG = GetSetting(gconstRegName, "Print" & gstrPrtReg, "PrnALL", 0)

        gintPRNStarFLG = GetSetting(gconstRegName, "Print" & gstrPrtReg, "PRNStar", 0)
        gintPageSizeFlg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Pagesizeflg", 0)
        gintPageSizeFlg2 = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Pagesizeflg2", 0)
        gintPrintNPP = GetSetting(gconstRegName, "Print" & gstrPrtReg, "NumPerPage", 1)

        gintWidthSizeFlg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Widthsizeflg", 0)
        ' コメント追加
        gintCMTFlg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CMTFlg", 0)
        gstrCMT = GetSetting(gconstRegName, "Print" & gstrPrtReg, "CMTTEXT", "")
        ' ページ（○ページ）表示　＋総ページ数表示
        gintNNoPage = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintNNoPage", 0)
        gintNNoPageN = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintNNoPageN", 0)
        gintNNoPageP = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintNNoPageP", 0)
        gintNNoPageT = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintNNoPageT", 0)
        gintIttePrintFLG = GetSetting(gconstRegName, "Print" & gstrPrtReg, "IttePrint", 0)

        gintLetters = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Letters", 3)
        ' Same rule as the CSV letter count: zero or less becomes 3.
        If gintLetters <= 0 Then
            gintLetters = 3
        End If
        gintPrintKei = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintPrintKei", 0)
        ' Defaults to 1, while its sibling Kei settings default to 0.
        gintPrintKeiMulti = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintPrintKeiMulti", 1)
        gintPrintKeiN = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintPrintKeiN", 0)
        gintPrintKeiL = GetSetting(gconstRegName, "Print" & gstrPrtReg, "gintPrintKeiL", 0)

        ' HTML settings come from a fixed "HTML" section with no suffix; the size defaults to "+0"
        ' and the home file name to "index.html".
        gstrHTMLSize = GetSetting(gconstRegName, "HTML", "Size", "+0")
        gstrHTMLHome = GetSetting(gconstRegName, "HTML", "home", "index.html")

        ' 罫線移動
        gintPrintNaname = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Naname", 0)
        ' 日付
        gintPrintDATE = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE", 0)

        gstrPrintDATE(1) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE01", "")
        gstrPrintDATE(2) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE02", "")
        gstrPrintDATE(3) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE03", "")
        gstrPrintDATE(4) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE04", "")
        gstrPrintDATE(5) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE05", "")
        gstrPrintDATE(6) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE06", "")
        gstrPrintDATE(7) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE07", "")
        gstrPrintDATE(8) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE08", "")
        gstrPrintDATE(9) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE09", "")
        gstrPrintDATE(10) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE10", "")
        gstrPrintDATE(11) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE11", "")
        gstrPrintDATE(12) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE12", "")
        gstrPrintDATE(13) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE13", "")
        gstrPrintDATE(14) = GetSetting(gconstRegName, "Print" & gstrPrtReg, "DATE14", "")

    End Sub
	Public Function fstrMoji(ByRef strSr As String, ByRef intLetters As Short, ByRef intLines As Short) As String
		
		Dim strMoji As String
		
		Dim strWork As String
		
		' Single because single-byte characters add fractional widths.
		Dim intWkLetters As Single
		
		Dim intCntLines, i As Short
		
		' Leading and trailing spaces are removed first, so a string made only of spaces counts as
		' empty and returns an empty string.
		strWork = Trim(strSr)
		fstrMoji = ""
		
		If strWork = "" Then
			Exit Function
		End If
		
		intWkLetters = 0
		' Line counting starts at 1, so intLines is 1-based and intLines 1 asks for the first
		' wrapped line.
		intCntLines = 1
        '２バイト、１バイトの判断を行いながら、文字幅取得、改行処理等を行う。
        For i = 1 To Len(strWork) Step 1
            strMoji = VB.Mid(strWork, i, 1)
            ' A character code outside 0 to 255 is treated as full-width and costs one whole unit.
            If Asc(strMoji) < 0 Or Asc(strMoji) > 255 Then
                ' Checked before adding, so a full-width character that would overflow moves whole
                ' to the next line instead of being split. The text gathered so far is cleared
                ' because only the target line is returned.
                If intWkLetters + 1 > intLetters Then
                    If intCntLines = intLines Then
                        ' On the requested line, an overflow ends the scan, and the text collected
                        ' so far becomes the result.
                        Exit For
                    Else
                        intCntLines = intCntLines + 1
                        intWkLetters = 0
                        fstrMoji = ""
                    End If
                End If
                intWkLetters = intWkLetters + 1
            Else
                ' Single-byte characters cost 0.567 of a unit, so three of them (1.701) fit in two
                ' units but a fourth (2.268) does not.
                intWkLetters = intWkLetters + 0.567
            End If
            ' Reached after either width step; for a single-byte character this is the only
            ' overflow check.
            If intWkLetters > intLetters Then
                If intCntLines = intLines Then
                    Exit For
                Else
                    intCntLines = intCntLines + 1
                    ' The new line starts with the overflowing single-byte character already
                    ' counted at 0.567 and kept as its first text.
                    intWkLetters = 0.567
                    fstrMoji = strMoji
                End If
            Else
                fstrMoji = fstrMoji & strMoji
            End If
        Next i
        ' If wrapping stopped before reaching intLines, the collected text belongs to an earlier
        ' line and is discarded. For example, "AB" with intLetters 2 and intLines 2 never wraps,
        ' so an empty string comes back.
        If intCntLines = intLines Then
            Exit Function
        Else
            fstrMoji = ""
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Counts the timetable entries that name teacher Teanum. Each plain lesson whose CRLT.intT
    ''' matches adds 1, and each matching CRLT slot of each selective lesson adds 1, so one
    ''' selective lesson can add several. Teacher number 0 always yields 0.
    ''' </summary>
    Public Function subTeaJyuPRN(ByRef Teanum As Short) As Short
		
		'プリントプレビュー、印刷時に担当者の科目数を取得
		
		Dim wcrlct As Short
        Dim wjug As Short
        Dim j As Short
        Dim k As Short
		
		wcrlct = 0
        ' The empty branch acts as a guard: number 0 or no plain lessons skips the scan. Lessons
        ' are walked from index 1, so index 0 is not counted.
        If Teanum = 0 Or gintJyugyo = 0 Then

        Else
            For wjug = 1 To gintJyugyo
                If JUGYO(wjug).CRLT.intT = Teanum Then
                    wcrlct = wcrlct + 1
                End If
            Next
        End If
        If Teanum = 0 Or gintSJyugyo = 0 Then

        Else
            For k = 1 To gintSJyugyo
                ' Each selective lesson carries its own slot count in intCRLTMAX; a count of 0
                ' makes this inner loop do nothing.
                For j = 1 To Sentaku(k).intCRLTMAX

                    If Sentaku(k).CRLT(j).intT = Teanum Then
                        wcrlct = wcrlct + 1
                    End If


                Next j
            Next k
        End If
        ' The result is the sum of the plain and selective scans.
        Return wcrlct
    End Function

    ''' <summary>
    ''' Same counting as subTeaJyuPRN but matched on CRLT.intC. A class adds 1 per matching plain
    ''' lesson and 1 per matching slot inside each selective lesson, and class number 0 yields 0.
    ''' </summary>
    Public Function subClsJyuPRN(ByRef Clsnum As Short) As Short

        'プリントプレビュー、印刷時にクラスの科目数を取得

        Dim wcrlct As Short
        Dim wjug As Short
        Dim j As Short
        Dim k As Short

        wcrlct = 0
        ' Class number 0 or an empty plain-lesson list skips this scan through the empty branch.
        If Clsnum = 0 Or gintJyugyo = 0 Then

        Else
            For wjug = 1 To gintJyugyo
                If JUGYO(wjug).CRLT.intC = Clsnum Then
                    wcrlct = wcrlct + 1
                End If
            Next
        End If

        ' The selective scan is guarded separately, so plain matches are still counted when
        ' gintSJyugyo is 0.
        If Clsnum = 0 Or gintSJyugyo = 0 Then
        Else
            For k = 1 To gintSJyugyo
                ' 選択科目のクラス配列をループ
                For j = 1 To Sentaku(k).intCRLTMAX
                    If Sentaku(k).CRLT(j).intC = Clsnum Then
                        wcrlct = wcrlct + 1
                    End If
                Next j
            Next k
        End If

        ' The returned Short totals both scans; a class that appears nowhere returns 0.
        Return wcrlct

    End Function

End Module
