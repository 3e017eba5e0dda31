' Saves the program's settings through the VB SaveSetting store under the application name
' "nordaLixT", and wraps text to find the part that lands on a given line. The two save routines
' write module-level globals, so callers must set those globals before calling. Section names
' combine a fixed prefix with the globals gstrCSVReg and gstrPrtReg, so each suffix keeps a
' separate set of CSV-output or print settings. fstrMoji stands alone: it reads only its arguments
' and returns the text of the last allowed line of a width-limited wrap.
Partial Module prin
    ''' <summary>
    ''' Writes the two HTML values to the fixed "HTML" section, with no profile suffix.
    ''' </summary>
    Public Sub subSetHTMLReg()
        'e[\[̃ftHg̐U

        SaveSetting("nordaLixT", "HTML", "Size", gstrHTMLSize)
        SaveSetting("nordaLixT", "HTML", "home", gstrHTMLHome)


    End Sub

    ''' <summary>
    ''' Writes every CSV-output value, then every print value, to the current profile sections.
    ''' Numeric globals are passed where SaveSetting takes strings, so they are stored in their
    ''' string form. Key names are the only link to the stored values, so renaming a key writes a
    ''' new entry and leaves the old one in place.
    ''' </summary>
    Public Sub subSetPrinterReg()
        'Íŏo׃zȂ炩̐ݒOďɖ߂B
        '-----'17/07/05[ ĐXVꗗƐ݂() ---------
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SetteiName", gstrCSVSettei)
        ' Each flag array is stored as five keys ending in 0 to 4, matching indices 0 to 4; other
        ' indices are not saved.
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg0", gintTCflg(0))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg1", gintTCflg(1))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg2", gintTCflg(2))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg3", gintTCflg(3))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "TCFlg4", gintTCflg(4))

        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg0", gintCCflg(0))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg1", gintCCflg(1))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg2", gintCCflg(2))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg3", gintCCflg(3))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CCFlg4", gintCCflg(4))

        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg0", gintRCflg(0))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg1", gintRCflg(1))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg2", gintRCflg(2))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg3", gintRCflg(3))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "RCFlg4", gintRCflg(4))

        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg0", gintLCflg(0))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg1", gintLCflg(1))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg2", gintLCflg(2))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg3", gintLCflg(3))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "LCFlg4", gintLCflg(4))

        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Ryaku", gintCSVRYAKU)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Senflg", gintCSVSenflg)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenClsflg", gintCSVSenClsflg)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenUchiflg", gintCSVSenUchiflg)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SenMeiflg", gintCSVSenMeiflg)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Tateflg", gintCSVTateFlg)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVALL", gintCSVALLFLG)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "Letters", gintCLetters)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVKOME", gintCSVKome)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "FMOJIS", gstrFileMoji)
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "FMOJIFLG", gintFileMoji)

        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE", gintCSVDATE)
        ' The date strings are saved from index 1 to 14, so element 0 of gstrCSVDATE is never
        ' written.
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE01", gstrCSVDATE(1))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE02", gstrCSVDATE(2))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE03", gstrCSVDATE(3))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE04", gstrCSVDATE(4))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE05", gstrCSVDATE(5))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE06", gstrCSVDATE(6))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE07", gstrCSVDATE(7))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE08", gstrCSVDATE(8))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE09", gstrCSVDATE(9))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE10", gstrCSVDATE(10))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE11", gstrCSVDATE(11))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE12", gstrCSVDATE(12))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE13", gstrCSVDATE(13))
        SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "DATE14", gstrCSVDATE(14))

        '-----'17/07/05[ EĐXVꗗƐ݂() ---------
        '-----'17/07/05[ ĐXVꗗƐ݂ -----
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "SetteiName", gstrPrintSettei)
        ' An empty or Nothing device name skips this write, so the device name stored earlier for
        ' this profile stays in place.
        If gstrRDevName <> vbNullString AndAlso gstrRDevName <> "" Then SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DevName", gstrRDevName)
        ' The paper size is the only value converted with CStr here; the others rely on implicit
        ' conversion.
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PaperSize", CStr(gintRPaperSize))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Orientation", gintROrientation)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DevModeDS", gintRPaperBin)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontName", gstrRFontName)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontSize", gintRFontSize)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontBold", gstrRFontBold)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontItalic", gstrRFontItalic)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontStrike", gstrRFontStrike)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FontLine", gstrRFontLine)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "YOffset", gintRPriterTateyo)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "XOffset", gintRPriterYokoyo)

        ' The print flag arrays follow the same five-key pattern as the CSV flags, with indices 0
        ' to 4.
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg0", gintTPflg(0))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg1", gintTPflg(1))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg2", gintTPflg(2))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg3", gintTPflg(3))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "TPFlg4", gintTPflg(4))

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg0", gintCPflg(0))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg1", gintCPflg(1))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg2", gintCPflg(2))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg3", gintCPflg(3))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CPFlg4", gintCPflg(4))

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg0", gintRPflg(0))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg1", gintRPflg(1))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg2", gintRPflg(2))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg3", gintRPflg(3))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RPFlg4", gintRPflg(4))

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg0", gintLPflg(0))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg1", gintLPflg(1))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg2", gintLPflg(2))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg3", gintLPflg(3))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "LPFlg4", gintLPflg(4))

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Ryaku", gintprnRYAKU)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "RyakuM", gintprnRYAKUM)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Senflg", gintSenflg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "SenClsflg", gintSenClsflg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "SenMeiflg", gintSenMeiflg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Tateflg", gintTateFlg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "EView", gintPrintEView)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "EViewZ", gintPrintEViewZoom)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DBLZoom", gDblPrintVZoom)

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnALL", gintPRNALLFLG)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PRNStar", gintPRNStarFLG)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Pagesizeflg", gintPageSizeFlg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Pagesizeflg2", gintPageSizeFlg2)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "NumPerPage", gintPrintSNPP)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Widthsizeflg", gintWidthSizeFlg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CMTFlg", gintCMTFlg)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "CMTTEXT", gstrCMT)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "KOBETU", gintKobetu)

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPage", gintNNoPage)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageN", gintNNoPageN)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageP", gintNNoPageP)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintNNoPageT", gintNNoPageT)

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "IttePrint", gintIttePrintFLG)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Letters", gintLetters)

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKei", gintPrintKei)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiMulti", gintPrintKeiMulti)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiN", gintPrintKeiN)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "gintPrintKeiL", gintPrintKeiL)
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Naname", gintPrintNaname)

        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE", gintPrintDATE)
        ' As in the CSV block, only indices 1 to 14 of gstrPrintDATE are stored.
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE01", gstrPrintDATE(1))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE02", gstrPrintDATE(2))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE03", gstrPrintDATE(3))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE04", gstrPrintDATE(4))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE05", gstrPrintDATE(5))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE06", gstrPrintDATE(6))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE07", gstrPrintDATE(7))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE08", gstrPrintDATE(8))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE09", gstrPrintDATE(9))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE10", gstrPrintDATE(10))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE11", gstrPrintDATE(11))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE12", gstrPrintDATE(12))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE13", gstrPrintDATE(13))
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "DATE14", gstrPrintDATE(14))


        '-----'17/07/05[ EĐXVꗗƐ݂ -----
    End Sub

    ''' <summary>
    ''' Wraps strSr into lines of width intLetters and returns only the text on line intLines, or ""
    ''' if the text never reaches that line. Characters outside the single-byte Asc range count as
    ''' width 1. A single-byte character counts as 0.8 when the next character is also single-byte,
    ''' and as 1 otherwise. The ByRef arguments are only read.
    ''' </summary>
    Function fstrMoji(ByRef strSr As String, ByRef intLetters As Integer, ByRef intLines As Integer) As String

        Dim moji As String
        Dim s As String
        Dim c As String
        Dim intI, intC As Integer

        ' Leading and trailing spaces are dropped before measuring, so they take no width.
        moji = Trim(strSr)
        'sؕ
        s = ""
        ' intC is the current line number and starts at 1. sngC is the width used on that line.
        intI = 1 '^s
        intC = 1 'sUNT
        ' Empty or all-space input returns "" without entering the loop.
        If moji = "" Then
        Else
            'ɉpׂĔƂ
            Dim sngC As Single
            sngC = 0
            For intI = 1 To Len(moji) '2Byte͂P
                c = Mid(moji, intI, 1)
                ' Multi-byte characters are checked before they are counted, so a character that
                ' would overflow the line moves whole to the next line. On the last line it ends
                ' the scan and is not appended.
                If Asc(c) < 0 Or Asc(c) > 255 Then
                    If sngC + 1 > intLetters Then
                        If intC = intLines Then
                            Exit For
                        Else
                            intC = intC + 1
                            sngC = 0 'CJEg
                            s = ""
                        End If
                    End If
                    'CJ
                    sngC = sngC + 1
                Else
                    '񂷌炷
                    If Len(moji) > intI Then
                        ' A single-byte character followed by another single-byte character adds
                        ' 0.8. One that is last or is followed by a multi-byte character adds a
                        ' full 1.
                        If Asc(Mid(moji, intI + 1, 1)) >= 0 Then
                            If Asc(Mid(moji, intI + 1, 1)) <= 255 Then
                                sngC = sngC + 0.8
                                GoTo p_40
                            End If
                        End If
                    End If
                    '1o
                    sngC = sngC + 1
p_40:
                End If
                ' Single-byte characters have no check before counting, so this check catches the
                ' one that reaches or passes the width. That character closes the current line.
                If sngC >= intLetters Then
                    If intC = intLines Then
                        ' On the last allowed line the closing character is still kept, so that
                        ' line can end slightly over intLetters.
                        s = s + c
                        Exit For
                    Else
                        ' Starting a new line clears s, because only the text of the newest line
                        ' is ever returned. The character that closed the previous line goes away
                        ' with it.
                        intC = intC + 1
                        sngC = 0 'CJEg
                        s = ""
                    End If
                Else
                    s = s + c
                End If
            Next
            If intC = intLines Then
            Else
                s = ""
            End If
        End If
        'maJu~
        Return s

    End Function

End Module
