' Loads the program's saved CSV-export, print and HTML options from the per-user VB settings store
' into shared module-level variables. It then matches the stored printer against the installed
' ones and applies paper bin, orientation and paper size to the print dialog's document. Settings
' come from the "nordaLixT" application, in sections whose names end with gstrCSVReg or
' gstrPrtReg, so those suffixes must be set before subGetReg runs. Printer work happens only when
' at least one printer is installed, and any exception ends the load quietly, keeping the values
' read so far.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module prin
    ' The chosen printer's name in upper case.
    Private printerNameUpper As String

    ''' <summary>
    ''' A nonzero isPrintSet adds a final check of the stored paper size against the sizes the
    ''' chosen printer offers. With Option Strict Off, each GetSetting string is converted
    ''' implicitly on assignment, so stored text that does not convert raises an exception that the
    ''' Catch below swallows, leaving the later variables at their previous values.
    ''' </summary>
    Public Sub subGetReg(ByVal isPrintSet As Integer)
        Try
            Dim printers As System.Drawing.Printing.PrinterSettings.StringCollection
            Dim objPS As System.Drawing.Printing.PrinterSettings
            Dim isAvailabal_orig As Boolean
            Dim firstName_orig As String
            printers = System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' objPS is taken from the dialog once, before any printer name is changed below.
            objPS = mdi2019.CmnDialogPrint.PrinterSettings
            ' GBolPrinterSet is True when at least one printer is installed; it is set even if the
            ' printer block later leaves early.
            GBolPrinterSet = (printers.Count > 0)
            ' The section name is "CSVOUT" plus the gstrCSVReg suffix; for example a suffix of "2"
            ' reads section "CSVOUT2", and an empty suffix reads plain "CSVOUT".
            gstrCSVSettei = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SetteiName", "")
            ' Each five-slot flag set defaults to 4, 1, 2, 4, 3 when its keys are missing; CShort
            ' throws on non-numeric stored text, which ends the load through the Catch.
            gintTCflg(0) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg0", CStr(4)))
            gintTCflg(1) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg1", CStr(1)))
            gintTCflg(2) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg2", CStr(2)))
            gintTCflg(3) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg3", CStr(4)))
            gintTCflg(4) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg4", CStr(3)))
            ' sDBLCheck receives the whole set only after all five slots are read; the same
            ' read-then-check order is kept for the CC, RC and LC sets and for the four print
            ' sets.
            sDBLCheck(gintTCflg)
            gintCCflg(0) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg0", CStr(4)))
            gintCCflg(1) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg1", CStr(1)))
            gintCCflg(2) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg2", CStr(2)))
            gintCCflg(3) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg3", CStr(4)))
            gintCCflg(4) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg4", CStr(3)))
            sDBLCheck(gintCCflg)
            gintRCflg(0) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg0", CStr(4)))
            gintRCflg(1) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg1", CStr(1)))
            gintRCflg(2) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg2", CStr(2)))
            gintRCflg(3) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg3", CStr(4)))
            gintRCflg(4) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg4", CStr(3)))
            sDBLCheck(gintRCflg)

            gintLCflg(0) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg0", CStr(4)))
            gintLCflg(1) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg1", CStr(1)))
            gintLCflg(2) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg2", CStr(2)))
            gintLCflg(3) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg3", CStr(4)))
            gintLCflg(4) = CShort(GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg4", CStr(3)))
            sDBLCheck(gintLCflg)

            gintCSVRYAKU = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Ryaku", 0)
            gintCSVSenflg = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Senflg", 0)
            gintCSVSenClsflg = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenClsflg", 0)
            gintCSVSenUchiflg = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenUchiflg", 0)
            gintCSVSenMeiflg = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenMeiflg", 0)
            gintCSVTateFlg = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Tateflg", 0)
            gintCSVALLFLG = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVALL", 0)
            gintCLetters = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Letters", 3)
            ' A stored zero or negative count falls back to 3, the same as the missing-key
            ' default.
            If gintCLetters <= 0 Then gintCLetters = 3
            gintCSVKome = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVKOME", 0)
            ' The default here is a single space, not an empty string.
            gstrFileMoji = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "FMOJIS", " ")
            gintFileMoji = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "FMOJIFLG", 1)
            gintCSVDATE = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE", 0)
            ' Date slots 1 to 14 each default to an empty string and slot 0 is not read; reading
            ' 14 before 13 has no effect because each key is read on its own.
            gstrCSVDATE(1) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE01", "")
            gstrCSVDATE(2) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE02", "")
            gstrCSVDATE(3) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE03", "")
            gstrCSVDATE(4) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE04", "")
            gstrCSVDATE(5) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE05", "")
            gstrCSVDATE(6) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE06", "")
            gstrCSVDATE(7) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE07", "")
            gstrCSVDATE(8) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE08", "")
            gstrCSVDATE(9) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE09", "")
            gstrCSVDATE(10) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE10", "")
            gstrCSVDATE(11) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE11", "")
            gstrCSVDATE(12) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE12", "")
            gstrCSVDATE(14) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE14", "")
            gstrCSVDATE(13) = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE13", "")
            ' The value already in memory acts as the default for the read: zero becomes 5 first,
            ' so a missing key gives 5 on a first run, while a nonzero value already held is kept
            ' when the key is absent.
            If gintCSVBANGO = 0 Then gintCSVBANGO = 5
            gintCSVBANGO = GetSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVBANGO", gintCSVBANGO)

            ' The print sections use gstrPrtReg as their suffix, independent of the CSV suffix.
            gstrPrintSettei = GetSetting("nordaLixT", "Print" & gstrPrtReg, "SetteiName", "")
            If gintPrnBANGO = 0 Then gintPrnBANGO = 4
            ' Same pattern as the CSV number: zero becomes 4, otherwise the current value is the
            ' fallback.
            gintPrnBANGO = GetSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
            ' The last-file entry lives in the fixed "USER" section, shared by every settings
            ' suffix.
            gstrLastFile = GetSetting("nordaLixT", "USER", "LastFile", "")

            gstrRFontName = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontName", "ＭＳ Ｐゴシック")
            gintRFontSize = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontSize", "10")
            ' A font size below 1 falls back to 10.
            If gintRFontSize <= 0 Then gintRFontSize = 10
            ' The font style flags are kept as the stored strings, with "False" as the default,
            ' and are not converted here.
            gstrRFontBold = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontBold", "False")
            gstrRFontItalic = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontItalic", "False")
            gstrRFontStrike = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontStrike", "False")
            gstrRFontLine = GetSetting("nordaLixT", "Print" & gstrPrtReg, "FontLine", "False")
            ' YOffset defaults to 10 and XOffset to 15 when absent.
            gintRPriterTateyo = GetSetting("nordaLixT", "Print" & gstrPrtReg, "YOffset", "10")
            gintRPriterYokoyo = GetSetting("nordaLixT", "Print" & gstrPrtReg, "XOffset", "15")

            '印刷項目の状態
            gintTPflg(0) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg0", CStr(4)))
            gintTPflg(1) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg1", CStr(1)))
            gintTPflg(2) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg2", CStr(2)))
            gintTPflg(3) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg3", CStr(4)))
            gintTPflg(4) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg4", CStr(3)))
            sDBLCheck(gintTPflg)
            gintCPflg(0) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg0", CStr(4)))
            gintCPflg(1) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg1", CStr(1)))
            gintCPflg(2) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg2", CStr(2)))
            gintCPflg(3) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg3", CStr(4)))
            gintCPflg(4) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg4", CStr(3)))
            sDBLCheck(gintCPflg)
            gintRPflg(0) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg0", CStr(4)))
            gintRPflg(1) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg1", CStr(1)))
            gintRPflg(2) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg2", CStr(2)))
            gintRPflg(3) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg3", CStr(4)))
            gintRPflg(4) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg4", CStr(3)))
            sDBLCheck(gintRPflg)

            gintLPflg(0) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg0", CStr(4)))
            gintLPflg(1) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg1", CStr(1)))
            gintLPflg(2) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg2", CStr(2)))
            gintLPflg(3) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg3", CStr(4)))
            gintLPflg(4) = CShort(GetSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg4", CStr(3)))
            sDBLCheck(gintLPflg)

            gintprnRYAKU = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Ryaku", 0)
            gintprnRYAKUM = GetSetting("nordaLixT", "Print" & gstrPrtReg, "RyakuM", 0)
            gintSenflg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Senflg", 0)
            gintSenClsflg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "SenClsflg", 0)
            gintSenMeiflg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "SenMeiflg", 0)
            gintTateFlg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Tateflg", 0)
            gintPrintEView = GetSetting("nordaLixT", "Print" & gstrPrtReg, "EView", 1)
            gintPrintEViewZoom = GetSetting("nordaLixT", "Print" & gstrPrtReg, "EViewZ", 0)
            gDblPrintVZoom = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DBLZoom", 1)
            gintPRNALLFLG = GetSetting("nordaLixT", "Print" & gstrPrtReg, "PrnALL", 0)
            gintPRNStarFLG = GetSetting("nordaLixT", "Print" & gstrPrtReg, "PRNStar", 0)
            gintPageSizeFlg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Pagesizeflg", 0)
            gintPageSizeFlg2 = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Pagesizeflg2", 0)
            gintPrintSNPP = GetSetting("nordaLixT", "Print" & gstrPrtReg, "NumPerPage", 1)
            gintWidthSizeFlg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Widthsizeflg", 0)
            gintCMTFlg = GetSetting("nordaLixT", "Print" & gstrPrtReg, "CMTFlg", 0)
            gstrCMT = GetSetting("nordaLixT", "Print" & gstrPrtReg, "CMTTEXT", "")
            gintKobetu = GetSetting("nordaLixT", "Print" & gstrPrtReg, "KOBETU", 0)
            gintNNoPage = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPage", 0)
            gintNNoPageN = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageN", 0)
            gintNNoPageP = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageP", 0)
            gintNNoPageT = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageT", 0)
            gintIttePrintFLG = GetSetting("nordaLixT", "Print" & gstrPrtReg, "IttePrint", 0)
            ' As with the CSV count, zero or negative falls back to 3.
            gintLetters = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Letters", 3)
            If gintLetters <= 0 Then gintLetters = 3
            gintPrintKei = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKei", 0)
            gintPrintKeiMulti = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiMulti", 1)
            gintPrintKeiN = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiN", 0)
            gintPrintKeiL = GetSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiL", 0)
            ' HTML options come from a fixed "HTML" section, not from the print suffix; the size
            ' defaults to the text "+0".
            gstrHTMLSize = GetSetting("nordaLixT", "HTML", "Size", "+0")
            gstrHTMLHome = GetSetting("nordaLixT", "HTML", "home", "index.html")
            gintPrintNaname = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Naname", 0)
            gintPrintDATE = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE", 0)
            gstrPrintDATE(1) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE01", "")
            gstrPrintDATE(2) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE02", "")
            gstrPrintDATE(3) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE03", "")
            gstrPrintDATE(4) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE04", "")
            gstrPrintDATE(5) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE05", "")
            gstrPrintDATE(6) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE06", "")
            gstrPrintDATE(7) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE07", "")
            gstrPrintDATE(8) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE08", "")
            gstrPrintDATE(9) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE09", "")
            gstrPrintDATE(10) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE10", "")
            gstrPrintDATE(11) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE11", "")
            gstrPrintDATE(12) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE12", "")
            gstrPrintDATE(13) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE13", "")
            gstrPrintDATE(14) = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DATE14", "")
            ' With no installed printers, the stored device name, paper size, orientation and bin
            ' are not read, and the dialog is left as it is.
            If printers.Count > 0 Then
                isAvailabal_orig = False
                firstName_orig = ""
                For Each printername As String In printers
                    ' A match needs both names non-empty, so an empty stored gstrRDevName never
                    ' matches and always leads to the fallback.
                    If printername = gstrRDevName AndAlso printername <> "" AndAlso gstrRDevName <> "" Then
                        mdi2019.CmnDialogPrint.PrinterSettings.PrinterName = gstrRDevName
                        isAvailabal_orig = True
                        Exit For
                    Else
                        ' The first non-empty name is kept, for a blank stored device or one
                        ' that is no longer installed.
                        If printername <> "" AndAlso firstName_orig = "" Then
                            firstName_orig = printername
                        End If
                    End If
                Next printername
                ' Falls back to the first listed printer when the stored one is not found.
                If Not isAvailabal_orig AndAlso firstName_orig <> Nothing AndAlso firstName_orig <> "" Then
                    mdi2019.CmnDialogPrint.PrinterSettings.PrinterName = firstName_orig
                    gstrRDevName = firstName_orig
                    objPS.PrinterName = firstName_orig
                ElseIf Not isAvailabal_orig Then
                    Exit Sub
                End If
                ' Keeps gstrRDevName in line with the dialog's printer name after either branch
                ' above.
                If mdi2019.CmnDialogPrint.PrinterSettings.PrinterName = objPS.PrinterName Then
                    gstrRDevName = objPS.PrinterName
                End If
                ' Paper size defaults to the A4 kind, and a stored zero or negative value also
                ' becomes A4.
                gintRPaperSize = GetSetting("nordaLixT", "Print" & gstrPrtReg, "PaperSize", CStr(PaperKind.A4))
                If gintRPaperSize <= 0 Then gintRPaperSize = PaperKind.A4
                ' The orientation and bin defaults come from the selected printer's own default
                ' page settings, so a missing key takes what the driver reports.
                gintROrientation = GetSetting("nordaLixT", "Print" & gstrPrtReg, "Orientation", CStr(objPS.DefaultPageSettings.Landscape))
                gintRPaperBin = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DevModeDS", CStr(objPS.DefaultPageSettings.PaperSource.RawKind))
                If Not isAvailabal_orig Then
                    ' Only after falling back to the first listed printer. The registry name
                    ' replaces gstrRDevName, but the dialog keeps the printer chosen above.
                    gstrRDevName = GetSetting("nordaLixT", "Print" & gstrPrtReg, "DevName", objPS.PrinterName)
                End If
                ' Taken after the possible registry override, so it follows that name rather than
                ' the dialog's printer when the two differ.
                printerNameUpper = UCase(gstrRDevName)
                Dim haveDefault As Boolean = False
                Dim defaultBin As PaperSource = Nothing
                ' Searches the document's paper sources for the stored RawKind. defaultBin is set
                ' after the test, so on a miss it ends as the last source listed. For example,
                ' with sources of raw kinds 1, 2 and 7 and a stored 15, nothing matches and the
                ' source with 7 is applied below. On a match, defaultBin holds the source before
                ' it and is not used.
                For Each s As PaperSource In mdi2019.CmnDialogPrint.Document.PrinterSettings.PaperSources
                    If s.RawKind = gintRPaperBin Then
                        haveDefault = True
                        mdi2019.CmnDialogPrint.Document.DefaultPageSettings.PaperSource.RawKind = gintRPaperBin
                        Exit For
                    End If
                    defaultBin = s
                Next
                ' An empty source list leaves defaultBin Nothing, so the page settings' bin stays
                ' unchanged.
                If Not haveDefault AndAlso defaultBin IsNot Nothing Then
                    mdi2019.CmnDialogPrint.Document.DefaultPageSettings.PaperSource = defaultBin
                End If
                ' gintROrientation is converted implicitly to the Boolean Landscape; a numeric
                ' zero gives portrait and any other number gives landscape.
                mdi2019.CmnDialogPrint.Document.DefaultPageSettings.Landscape = gintROrientation
                ' Only the RawKind of the current paper size is changed here, not the PaperSize
                ' object itself.
                mdi2019.CmnDialogPrint.Document.DefaultPageSettings.PaperSize.RawKind = gintRPaperSize
                ' ps_o ends as the matching size or Nothing, because every miss resets it and a
                ' hit leaves the loop.
                If isPrintSet <> 0 Then
                    Dim ps_o As System.Drawing.Printing.PaperSize = Nothing
                    If objPS.PaperSizes IsNot Nothing Then
                        For Each ps As System.Drawing.Printing.PaperSize In objPS.PaperSizes
                            If ps.Kind = gintRPaperSize Then
                                ps_o = ps : Exit For
                            Else
                                ps_o = Nothing
                            End If
                        Next ps
                        ' If the printer does not offer the stored kind, gintRPaperSize takes the
                        ' kind of the printer's default page; for example, a stored A4 on a
                        ' printer without A4 becomes that default kind. The dialog's RawKind was
                        ' already set above, so only the variable changes.
                        If ps_o Is Nothing AndAlso objPS.DefaultPageSettings.PaperSize IsNot Nothing Then
                            gintRPaperSize = objPS.DefaultPageSettings.PaperSize.Kind
                        ElseIf ps_o Is Nothing AndAlso gintRPaperSize = PaperKind.Custom Then
                            gintRPaperSize = PaperKind.Custom
                        End If
                    End If
                End If
            End If
            ' Normal end. Exceptions raised anywhere above are caught and discarded without a
            ' message, so callers cannot tell a partial load from a complete one.
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub
End Module
