' Provides a color-picking helper, routines that draw short comma-separated name lists from the 定義
' selection tables, and a pair of converters that pack a color and an order number into the
' numeric fields of a 定義.tbl1416 record and back. comColorSetl passes an OLE color integer through
' mdi2019's shared color dialog. Both picPrnSentaku routines scan 定義.Sentaku(SS).CRLT for entries
' whose chosen link field equals iCRLNo and whose flag text is marked "○" at a given position.
' They draw at most two names, then "他". picPrnSentakuT measures and draws through PSTRMaker onto
' a Graphics, while picPrnSentakuC relies on Option Strict Off to call ForeColor and Print
' late-bound on picP. ilColorJunCONV and olColorJunCONV undo each other for byte-sized color parts
' and order numbers below 10000.
Option Strict Off
Option Explicit On
Module colorSet
	'''<summary>色設定</summary>
	Public Sub comColorSetl(ByRef loutColor As Integer) '102/10/27 add
		' The incoming color is loaded before the error handler is armed, so a failure on this
		' line is not caught by the handler below.
		mdi2019.CmnDialogColor.Color = System.Drawing.ColorTranslator.FromOle(loutColor)
		' If showing the dialog raises an error, control jumps to the handler, which clears the
		' error and exits with loutColor unchanged.
		On Error GoTo comColorSetlerr
		mdi2019.CmnDialogColor.ShowDialog(mdi2019)
		On Error GoTo 0
		' The normal path skips the handler and goes straight to the write-back label.
		GoTo comColorSetlerrout
comColorSetlerr: 
		Err.Clear()
		On Error GoTo 0
		Exit Sub
comColorSetlerrout: 
		' The dialog's current color is turned back into OLE form and returned through the ByRef
		' argument; for example, a pure red Color comes back as 255.
		loutColor = System.Drawing.ColorTranslator.ToOle(mdi2019.CmnDialogColor.Color)
		On Error GoTo 0
	End Sub
	
	''' <summary>
	''' The form the class window (frmClassS) calls, without the piece number KN, which the drawing
	''' does not use.
	''' </summary>
	Public Sub picPrnSentakuT(ByRef picP As Object, ByRef SS As Integer, ByRef Jn As Integer, ByRef CRLflg As Integer, ByRef iCRLNo As Integer, ByVal locX As Single, ByVal locY As Single, ByVal kmGRP As System.Drawing.Graphics)
		' Forwards every argument unchanged and fills the KN slot with 0; the longer overload
		' never assigns SS, Jn, CRLflg or iCRLNo, so the ByRef passing has no effect on the
		' caller.
		picPrnSentakuT(picP, SS, Jn, CRLflg, iCRLNo, 0, locX, locY, kmGRP)
	End Sub
	
	''' <summary>
	''' Draws the names linked to item iCRLNo in selection set SS, starting at (locX, locY) on
	''' kmGRP. CRLflg picks which CRLT field must equal iCRLNo: 1 uses intC, 2 intR, 3 intL and 4
	''' intT, and any other value draws nothing. Cases 1 to 3 show the Teach name of the entry's
	''' intT, colored when gintTColorFlg is nonzero. Case 4 shows the Class_Renamed name of its intC
	''' under gintCColorFlg. locX is ByVal, so the advance stays inside this call.
	''' </summary>
	Public Sub picPrnSentakuT(ByRef picP As Object, ByRef SS As Integer, ByRef Jn As Integer, ByRef CRLflg As Integer, ByRef iCRLNo As Integer, ByRef KN As Integer, ByVal locX As Single, ByVal locY As Single, ByVal kmGRP As System.Drawing.Graphics)
		Dim i, j As Integer
		Dim ctname As Object
		Dim WLEN As SizeF
		
        Select Case CRLflg
            Case 1
                ' j counts the names drawn so far; it controls both the comma and the cut-off
                ' after two names.
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    ' Mid returns an empty string when Jn lies past the end of the flag text, so
                    ' such entries are skipped instead of failing.
                    If 定義.Sentaku(SS).CRLT(i).intC = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), Jn, 1) = "○" Then
                        ' Name choice: strName2 if it is neither blank nor the placeholder 新規,
                        ' else strName1 under the same test, else strName as it stands, even if
                        ' that is blank.
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1)
                        Else
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        ' A comma goes before every name except the first, and it is drawn in
                        ' black.
                        If j > 0 Then
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, ",")
                            ' The code relies on PSTRMaker filling WLEN with the size of the text
                            ' just drawn, since nothing else assigns WLEN. Case 1 advances by half
                            ' the comma width here and by the name width divided by 1.2 below,
                            ' which is tighter than cases 2 to 4, where both use the full width.
                            locX = locX + WLEN.Width / 2
                        End If
                        If 定義.gintTColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).lngColor)
                        End If
                        ' On the third match the comma is already drawn, so "他" follows it in
                        ' black and the loop ends. For example, matches A, B, C and D draw
                        ' "A,B,他". This PSTRMaker call passes no WLEN, and locX is not advanced
                        ' because nothing more is drawn.
                        If j = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, "他")
                            Exit For
                        Else
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, CStr(ctname))
                            locX = locX + WLEN.Width / 1.2
                        End If
                        j = j + 1
                        ' After any match, picP's ForeColor is left black, including when the
                        ' method returns.
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    End If
                Next i
            ' Same steps as case 1, but entries are matched on intR and spacing uses full widths.
            Case 2
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(i).intR = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), Jn, 1) = "○" Then
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1)
                        Else
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If j > 0 Then
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, ",")
                            locX = locX + WLEN.Width
                        End If
                        If 定義.gintTColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).lngColor)
                        End If
                        If j = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, "他")
                            Exit For
                        Else
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, CStr(ctname))
                            locX = locX + WLEN.Width
                        End If
                        j = j + 1
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    End If
                Next i
            ' Same as case 2, but entries are matched on intL.
            Case 3
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(i).intL = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), Jn, 1) = "○" Then
                        If Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName2)
                        ElseIf Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "" And Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1) <> "新規" Then
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName1)
                        Else
                            ctname = Trim(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If j > 0 Then
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, ",")
                            locX = locX + WLEN.Width
                        End If
                        If 定義.gintTColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(定義.Sentaku(SS).CRLT(i).intT).lngColor)
                        End If
                        If j = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, "他")
                            Exit For
                        Else
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, CStr(ctname))
                            locX = locX + WLEN.Width
                        End If
                        j = j + 1
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    End If
                Next i
            ' Entries are matched on intT, so this case names the linked classes instead of the
            ' Teach entries.
            Case 4
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(i).intT = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), Jn, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "新規" Then
                            ctname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "新規" Then
                            ctname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1)
                        Else
                            ctname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName)
                        End If
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        If j > 0 Then
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, ",")
                            locX = locX + WLEN.Width
                        End If
                        ' In this case the color switch is gintCColorFlg and the color comes from
                        ' the class record rather than the Teach record.
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).lngColor)
                        End If
                        If j = 2 Then
                            picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, "他")
                            Exit For
                        Else
                            Call PSTRMaker(locX, locY, picP.Font, picP.ForeColor, kmGRP, WLEN, CStr(ctname))
                            locX = locX + WLEN.Width
                        End If
                        j = j + 1
                        picP.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    End If
                Next i
		End Select
	End Sub
	
	''' <summary>
	''' Prints the same capped list through picP's own Print method instead of measured drawing, so
	''' positioning is left to picP. Names always come from Class_Renamed(intC) and are colored
	''' under gintCColorFlg. The flag position is KN, and Jn is never read. CRLflg values 2, 3 and 4
	''' match intR, intL and intT; any other value, including 1, prints nothing.
	''' </summary>
	Public Sub picPrnSentakuC(ByRef picP As Object, ByRef SS As Integer, ByRef Jn As Integer, ByRef CRLflg As Integer, ByRef iCRLNo As Integer, ByRef KN As Integer)
		Dim i, j As Integer
		Dim cname As Object
		
        Select Case CRLflg
            Case 2
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    ' KN, not Jn, picks the character of jFlg that must be "○", unlike
                    ' picPrnSentakuT.
                    If 定義.Sentaku(SS).CRLT(i).intR = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), KN, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1)
                        Else
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName)
                        End If
                        ' ForeColor is set as a raw integer here, which works only through late
                        ' binding on picP.
                        picP.ForeColor = 0
                        If j > 0 Then
                            picP.Print(",")
                        End If
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = 0
                        Else
                            picP.ForeColor = 定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).lngColor
                        End If
                        ' Third match: "他" is printed after the comma in black, and the loop
                        ' stops, so at most two names appear.
                        If j = 2 Then
                            picP.ForeColor = 0
                            picP.Print("他")
                            Exit For
                        Else
                            picP.Print(cname)
                        End If
                        j = j + 1
                        picP.ForeColor = 0
                    End If
                Next i
            ' Same steps as case 2, but entries are matched on intL.
            Case 3
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(i).intL = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), KN, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1)
                        Else
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName)
                        End If
                        picP.ForeColor = 0
                        If j > 0 Then
                            picP.Print(",")
                        End If
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = 0
                        Else
                            picP.ForeColor = 定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).lngColor
                        End If
                        If j = 2 Then
                            picP.ForeColor = 0
                            picP.Print("他")
                            Exit For
                        Else
                            picP.Print(cname)
                        End If
                        j = j + 1
                        picP.ForeColor = 0
                    End If
                Next i
            ' Same steps, but entries are matched on intT; the name is still the class of the
            ' entry's intC.
            Case 4
                j = 0
                For i = 1 To 定義.Sentaku(SS).intCRLTMAX
                    If 定義.Sentaku(SS).CRLT(i).intT = iCRLNo And Mid(CStr(定義.Sentaku(SS).CRLT(i).jFlg), KN, 1) = "○" Then
                        If Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName2)
                        ElseIf Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "" And Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1) <> "新規" Then
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName1)
                        Else
                            cname = Trim(定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).strName)
                        End If
                        picP.ForeColor = 0
                        If j > 0 Then
                            picP.Print(",")
                        End If
                        If 定義.gintCColorFlg = 0 Then
                            picP.ForeColor = 0
                        Else
                            picP.ForeColor = 定義.Class_Renamed(定義.Sentaku(SS).CRLT(i).intC).lngColor
                        End If
                        If j = 2 Then
                            picP.ForeColor = 0
                            picP.Print("他")
                            Exit For
                        Else
                            picP.Print(cname)
                        End If
                        j = j + 1
                        picP.ForeColor = 0
                    End If
                Next i
		End Select
	End Sub
	
	''' <summary>
	''' Rebuilds a color integer from six two-digit fields. The pairs (11,12), (13,14) and (15,16)
	''' each give one byte as first*100 + second, placed at bit 16, bit 8 and bit 0. For example,
	''' fields 11 to 16 set to 2, 55, 0, 0, 0, 0 give 2*6553600 + 55*65536 = 16711680
	''' (&amp;HFF0000). The order value is iNM(0,9)*100 + iNM(0,10), so 12 and 34 give 1234.
	''' </summary>
	Public Sub ilColorJunCONV(ByRef INiOpt As 定義.tbl1416, ByRef Outcolor As Integer, ByRef OutJun As Integer)
		Outcolor = 0
		Outcolor = (INiOpt.iNM(0, 11)) * 65536 * 100
		Outcolor = Outcolor + (INiOpt.iNM(0, 12)) * 65536
		Outcolor = Outcolor + (INiOpt.iNM(0, 13)) * 256 * 100
		Outcolor = Outcolor + (INiOpt.iNM(0, 14)) * 256
		Outcolor = Outcolor + (INiOpt.iNM(0, 15)) * 100
		Outcolor = Outcolor + (INiOpt.iNM(0, 16))
		OutJun = (INiOpt.iNM(0, 9)) * 100
		OutJun = OutJun + (INiOpt.iNM(0, 10))
    End Sub

    ''' <summary>
    ''' Reverses ilColorJunCONV: each byte of Incolor is split into its hundreds part and its last
    ''' two decimal digits. For example, 16711680 gives zeros for the two low bytes, and its top
    ''' byte 255 gives iNM(0,11)=2 and iNM(0,12)=55. Only the low 24 bits of Incolor are kept.
    ''' </summary>
    Public Sub olColorJunCONV(ByRef OUTiOpt As 定義.tbl1416, ByRef Incolor As Integer, ByRef InJun As Integer)
        Dim sv1 As Integer
        Dim sv2 As Integer
        Dim sv3 As Integer
        ' sv1 holds the low byte; for values 0 to 255 the hundreds part is 0, 1 or 2.
        sv1 = Incolor Mod (256)
        OUTiOpt.iNM(0, 16) = (sv1 Mod (100))
        OUTiOpt.iNM(0, 15) = Int(sv1 / (100))
        ' Int floors the floating-point quotient before Mod, which drops the lower byte's bits;
        ' Incolor / 65536 below does the same for the top byte.
        sv2 = (Int(Incolor / 256) Mod (256))
        OUTiOpt.iNM(0, 14) = (sv2 Mod (100))
        OUTiOpt.iNM(0, 13) = Int(sv2 / (100))
        sv3 = (Int(Incolor / 65536) Mod (256))
        OUTiOpt.iNM(0, 12) = (sv3 Mod (100))
        OUTiOpt.iNM(0, 11) = Int(sv3 / (100))
        ' Only the last four decimal digits of InJun survive. For example, 1234 stores 12 and 34,
        ' while 12345 stores 23 and 45 and reads back as 2345.
        sv1 = InJun Mod (10000)
        OUTiOpt.iNM(0, 10) = (sv1 Mod (100))
        OUTiOpt.iNM(0, 9) = Int(sv1 / (100))
    End Sub
End Module
