' Converts colour and order values between packed integers and a two-digits-per-cell layout in row
' 0 of a 定義.tbl1416 record's iNM array, in both directions. It also draws comma-separated name
' lists for the 定義.Sentaku(SS).CRLT entries that match a given number, through PSTRMaker, onto a
' Graphics. picPrnSentakuT draws names from 定義.Teach, chosen by each entry's intT; picPrnSentakuC
' draws names from 定義.Class_Renamed, chosen by intC. Both show at most two names, then "他", and
' use picP.ForeColor as the colour slot that is passed to each draw call.
Option Strict Off
Option Explicit On
Module colorSet
    '---------------------------------------------------------------------
    '機能      :曜日/色名取得
    '返り値    :
    '機能説明  :
    '---------------------------------------------------------------------
    Public Sub ilColorJunCONV(ByRef INiOpt As 定義.tbl1416, ByRef Outcolor As Integer, ByRef OutJun As Short)
        ' Packs cells 11..16 into one integer, three bytes of two cells each. Each byte is stored
        ' as hundreds (one cell) plus remainder below 100 (the next cell), so a byte of 200 is
        ' held as 2 and 0.
        Outcolor = 0
        ' Cells 11/12 form the high byte (×65536): 6553600 is 100×65536 for the hundreds cell.
        ' Cells 13/14 form the middle byte (×256, with 25600 = 100×256). Cells 15/16 form the low
        ' byte. Example: cells 0,30,1,0,2,55 give 30×65536 + 100×256 + 255 = 1991935.
        Outcolor = INiOpt.iNM(0, 11) * 65536 * 100
        Outcolor = Outcolor + INiOpt.iNM(0, 12) * 65536
        Outcolor = Outcolor + INiOpt.iNM(0, 13) * 25600
        Outcolor = Outcolor + INiOpt.iNM(0, 14) * 256
        Outcolor = Outcolor + INiOpt.iNM(0, 15) * 100
        Outcolor = Outcolor + INiOpt.iNM(0, 16)
        ' The order value uses two cells the same way, e.g. cells 9=12 and 10=34 give 1234.
        OutJun = INiOpt.iNM(0, 9) * 100
        OutJun = OutJun + INiOpt.iNM(0, 10)
    End Sub
    ''' <summary>
    ''' Inverse of ilColorJunCONV: splits Incolor into its three low bytes and stores each as a
    ''' hundreds cell plus a remainder cell. Anything above the low 24 bits is dropped. 1991935
    ''' gives back cells 11..16 = 0,30,1,0,2,55, so a round trip is exact for values below 16777216.
    ''' </summary>
    Public Sub olColorJunCONV(ByRef OUTiOpt As 定義.tbl1416, ByRef Incolor As Integer, ByRef InJun As Short)
        Dim Col As Integer
        ' Low byte first: 255 becomes cell 15 = 2 and cell 16 = 55.
        Col = Incolor Mod 256
        OUTiOpt.iNM(0, 16) = Col Mod 100
        OUTiOpt.iNM(0, 15) = Int(Col / 100)
        ' Integer-dividing by 256 before Mod 256 isolates the middle byte. 1991935 gives 100,
        ' stored as cells 13 = 1 and 14 = 0.
        Col = Int(Incolor / 256) Mod 256
        OUTiOpt.iNM(0, 14) = Col Mod 100
        OUTiOpt.iNM(0, 13) = Int(Col / 100)
        ' High byte: 1991935 / 65536 gives 30, stored as cells 11 = 0 and 12 = 30.
        Col = Int(Incolor / 65536) Mod 256
        OUTiOpt.iNM(0, 12) = Col Mod 100
        OUTiOpt.iNM(0, 11) = Int(Col / 100)
        Dim wk As Short
        ' Only the last four decimal digits are kept, so 51234 stores as cells 9 = 12 and 10 = 34.
        wk = InJun Mod 10000
        OUTiOpt.iNM(0, 10) = wk Mod 100
        OUTiOpt.iNM(0, 9) = Int(wk / 100)
    End Sub
    '-------------------------------------------------------------------------------
    '   機能 : 履修者の合付系列の処理
    '返り値 :
    '     備考:
    '-------------------------------------------------------------------------------
    Public Sub picPrnSentakuT(ByRef picP As PictureBox, ByRef SS As Integer, ByRef JN As Short, ByRef CRLflg As Short, ByRef iCRLNo As Integer, ByVal locX As Single, ByVal locY As Single, ByRef GRP As Graphics)
        ' Draws, left to right from (locX, locY), the teacher names of CRLT entries whose field
        ' chosen by CRLflg equals iCRLNo. locX is ByVal, so the caller's position is not moved.
        Dim lCnt As Short
        Dim iLimit As Short
        Dim strName As Object
        Dim sz As SizeF

        ' 1 matches on intC, 2 on intR and 3 on intL. Any other flag draws nothing.
        Select Case CRLflg
            Case 1
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    ' The entry must also have "○" at character JN of jFlg. Mid returns an empty
                    ' string when JN is past the end of jFlg, so such entries never match. If
                    ' intCRLTMAX is below 1, the loop draws nothing.
                    If 定義.Sentaku(SS).CRLT(lCnt).intC = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        ' Name fallback: strName2 if it is non-blank and not "新規", else strName1
                        ' under the same test, else strName. strName may itself be blank.
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "新規" Then '2016.6.2
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "新規" Then
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1)
                        Else
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName)
                        End If

                        ' Separators are always drawn in black, because picP.ForeColor is the
                        ' colour handed to PSTRMaker.
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        ' Every name after the first is preceded by a comma. locX then advances by
                        ' the width the call leaves in sz, so the next text starts right after it.
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        ' With gintTColorFlg at 0 names stay black; otherwise the teacher's
                        ' lngColor is read as an OLE colour.
                        If 定義.gintTColorFlg = 0 Then
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).lngColor)
                        End If
                        ' On the third match iLimit is already 2, so "他" replaces that name and
                        ' the loop ends. Three or more matches A, B, C… draw "A,B,他"; exactly two
                        ' draw "A,B".
                        If iLimit = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            ' This call passes no sz, so locX is not advanced; nothing else is
                            ' drawn after "他".
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            ' Resetting to black leaves picP.ForeColor black when the method
                            ' returns and before the next separator.
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
            ' Same drawing as case 1, but the entry is matched on intR.
            Case 2
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(lCnt).intR = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "新規" Then '2016.6.2
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "新規" Then
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1)
                        Else
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        If 定義.gintTColorFlg = 0 Then
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).lngColor)
                        End If
                        If iLimit = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
            ' Same drawing as case 1, but the entry is matched on intL.
            Case 3
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(lCnt).intL = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2) <> "新規" Then '2016.6.2
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1) <> "新規" Then
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName1)
                        Else
                            strName = Trim(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).strName)
                        End If

                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        If 定義.gintTColorFlg = 0 Then
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(lCnt).intT).lngColor)
                        End If
                        If iLimit = 2 Then      '2015.10
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
        End Select
    End Sub
    '-------------------------------------------------------------------------------
    '   機能 : 教室の合付系列の処理
    '返り値 :
    '     備考:
    '-------------------------------------------------------------------------------
    Public Sub picPrnSentakuC(ByRef picP As PictureBox, ByRef SS As Integer, ByRef JN As Short, ByRef CRLflg As Short, ByRef iCRLNo As Integer, ByVal locX As Single, ByVal locY As Single, ByRef GRP As Graphics)
        ' Counterpart of picPrnSentakuT that draws names from 定義.Class_Renamed, chosen by each
        ' matching entry's intC, and colours them by gintCColorFlg. Flags 2, 3 and 4 match on
        ' intR, intL and intT; flag 1 draws nothing.
        Dim lCnt As Short
        Dim iLimit As Short
        Dim strName As Object
        Dim sz As SizeF
        Select Case CRLflg
            Case 2
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(lCnt).intR = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        ' Same fallback as for teachers: strName2, then strName1, then strName,
                        ' with blank or "新規" values skipped.
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "新規" Then
                        strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "新規" Then
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1)
                        Else
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        ' Comma, two-name limit and "他" work as in picPrnSentakuT: at most two
                        ' names are drawn, followed by ",他" on a third match.
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        ' With gintCColorFlg nonzero, the name is drawn in that entry's own
                        ' lngColor.
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).lngColor)
                        End If
                        If iLimit = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
            ' Same drawing as case 2, but the entry is matched on intL.
            Case 3
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(lCnt).intL = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "新規" Then
                        strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "新規" Then
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1)
                        Else
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).lngColor)
                        End If
                        If iLimit = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
            ' Here the entry is matched on intT, so the names listed are those linked to the given
            ' teacher number.
            Case 4
                iLimit = 0
                For lCnt = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(lCnt).intT = iCRLNo And Mid(定義.Sentaku(SS).CRLT(lCnt).jFlg, JN, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2) <> "新規" Then
                        strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1) <> "新規" Then
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName1)
                        Else
                            strName = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If iLimit > 0 Then
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, System.Convert.ToString(","))
                            locX = locX + sz.Width
                        End If
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(SS).CRLT(lCnt).intC).lngColor)
                        End If
                        ' As in the other cases, the third match ends the loop after drawing "他"
                        ' in black.
                        If iLimit = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, System.Convert.ToString("他"))
                            Exit For
                        Else
                            PSTRMaker(locX, locY, picP.Font, picP.ForeColor, GRP, sz, CStr(strName))
                            locX = locX + sz.Width
                            iLimit = iLimit + 1
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                    End If
                Next
        End Select
    End Sub
End Module
