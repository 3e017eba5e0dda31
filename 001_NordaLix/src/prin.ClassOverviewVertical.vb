' Prints a class timetable laid out vertically. Each selected class gets a column, and each day's
' hours run down the page as rows. Each hour cell stacks up to four names (Lesson, Teach, JUGYO or
' Sentaku, and Room) in the order set by gintCPflg. prnClsKekaRanT sizes the font and works out
' how many days and class columns fit on a page, using the page bounds and the shared grid units
' gintzahyoX, gintzahyoY and gintLetters. It then walks the days in bands of gintPageYobiSu and,
' inside each band, the classes listed in WKintPrnOptClass, calling NewPage, prnInit and
' prnClsKekaRanTM to start a new page whenever the columns run out or a new band begins. All
' drawing goes through the module-level PFont, PBrush and PrintXY, which this routine rebuilds or
' resets between strings.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Drawing.Printing
Partial Module prin

    ''' <summary>
    ''' Draws the whole report from one print-page event through PPEV.Graphics. It returns early
    ''' when prnInit reports true. It jumps to the footer at obj0 once the requested page range or
    ''' the preview's last page is reached. When a preview page break has NewPage return false
    ''' before the last page, it leaves without the footer. Any runtime error brings up a
    ''' Retry/Cancel prompt.
    ''' </summary>
    Public Sub prnClsKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer) 'ICOMBO

        Dim Graphi As System.Drawing.Graphics
        Dim KUU As String
        Dim strStar As String

        Dim ii As Integer
        Dim kaisu, kaisu1 As Integer
        Dim intKlesson As Integer
        Dim intKRoom As Integer
        Dim mini_flg As Integer
        Dim i, j, kai, nn, ix, intwirteNUM As Integer
        Dim iMODC, iMODR, iMODL As Integer
        Dim jj As Integer
        Dim ttt As Integer
        Dim ymdo As Integer
        Dim Mode_Renamed As Integer
        Dim jjpp As Integer
        Dim IntNaname As Integer
        Dim intClsSu As Integer

        Dim LPFont As Single
        Dim SingleOnceFont As Single
        Dim OneCLASSPAGE As Integer

        Graphi = PPEV.Graphics

        On Error GoTo PrnErr

        ' The entry size is kept so the early exit after prnInit can restore PFont, because PFont
        ' is replaced below by a font scaled with PMRacio.
        LPFont = PFont.Size

        ' The page count starts at 1. The later range checks compare it with gintPrintToPage and
        ' gintMAXPage.
        gintPrintPage = 1

        'なめ線を引くか確認
        IntNaname = 0
        ' IntNaname is the number of fields with a positive position in gintCPflg, which is the
        ' number of text sub-rows in every hour cell. The row height throughout is gintzahyoY *
        ' IntNaname + 2. For example, flags 1, 2, 0, 3 give 3 sub-rows.
        For i = 1 To 4
            If gintCPflg(i) > 0 Then IntNaname = IntNaname + 1
        Next

        ' Entry 0 of WKintPrnOptClass holds the count of selected classes, and entries 1 to that
        ' count hold the class indices.
        intClsSu = WKintPrnOptClass(0).iNum
        ' When either size flag is set, prnITIRANSizeT sizes the layout from the class count and
        ' sub-row count. Otherwise the font size is taken directly from gintRFontSize.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call prnITIRANSizeT(intClsSu, IntNaname, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A true result from prnInit ends the routine with nothing drawn, after putting PFont back
        ' to its entry size.
        If prnInit(PPEV) Then
            PFont = New Font(PFont.FontFamily, LPFont, PFont.Style)
            Exit Sub
        End If

        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)

        ' Days per page is the usable height divided by the row height, then divided by hours per
        ' day, truncated once at the end. Example: height 1100, margin term 100, gintzahyoY 20, 3
        ' sub-rows, 6 hours: (1100-100-60-40)/62 = 14.5, and 14.5/6 = 2.4, so 2 days per page.
        gintPageYobiSu = Int(((PPEV.PageBounds.Height - gintRPriterTateyo / 0.127! - (gintzahyoY * IntNaname) - (gintzahyoY * 2)) / ((gintzahyoY * IntNaname) + 2)) / 定義.gintHour)
        ' At least one day is always printed per page, even if the rows overflow it, and no page
        ' holds more days than exist.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        If gintPageYobiSu > 定義.gintDay Then gintPageYobiSu = 定義.gintDay
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' The last column subtracted is column 0, which no class uses because kaisu1 starts at
            ' 1. Int truncates to whole columns in both modes.
            gintPageClsSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127! - gintzahyoX * 3 - 1) / ((gintzahyoX * gintLetters) + 2)) - 1
        Else
            ' Example: width 850, margin term 50, gintzahyoX 10, gintLetters 4: (850-50-30-1)/42 =
            ' 18.3, which truncates to 18, and minus 1 gives 17 class columns.
            gintPageClsSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127! - gintzahyoX * 3 - 1) / ((gintzahyoX * gintLetters) + 2)) - 1
        End If
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        ' jjpp marks that a new day band has begun and must start on a new page. OneCLASSPAGE
        ' marks that the first page has already been set up.
        jjpp = 0
        OneCLASSPAGE = 0

        ' Each pass prints one band of days starting at kaisu. With 6 days and 2 per page, the
        ' bands start at days 1, 3 and 5.
        For kaisu = 1 To 定義.gintDay Step gintPageYobiSu

            ' kaisu1 is the column position on the current page and grows by one per class.
            kaisu1 = 0

            ' With no classes selected, nothing is drawn in the grid and control falls straight
            ' through to the footer.
            If WKintPrnOptClass(0).iNum > 0 Then
                For nn = 1 To WKintPrnOptClass(0).iNum
                    PBrush = System.Drawing.Brushes.Black
                    ix = WKintPrnOptClass(nn).iNum
                    PBrush = System.Drawing.Brushes.Black
                    kaisu1 = kaisu1 + 1
                    ' The very first class uses the page already prepared by prnInit above. Every
                    ' later class checks whether it needs a new page.
                    If OneCLASSPAGE = 1 Then
                        ' A new page starts when the column count passes the page capacity or on
                        ' the first class of a new band. With a capacity of 17, the 18th class
                        ' becomes column 1 of the next page.
                        If gintPageClsSu < kaisu1 Or jjpp = 1 Then
                            NewP = NewPage(PPEV, Graphi)
                            ' When printing to the printer with a SomePages range, a page number
                            ' past gintPrintToPage stops drawing and goes to the footer. Otherwise
                            ' drawing continues on the page.
                            If NewP = False And gintPrinter = True Then
                                If gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo obj0
                                    End If
                                End If
                            ElseIf NewP = False Then
                                ' In preview, reaching gintMAXPage goes to the footer. Any other
                                ' refused page ends the routine without the footer.
                                If gintPrinter = False Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo obj0
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            ' The new page is initialised and its font rebuilt. The result of
                            ' prnInit is ignored here.
                            ymdo = prnInit(PPEV)
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            jjpp = 0
                            kaisu1 = 1
                            Call subHutoCls(nn)
                            ' The class header and frame for the new page are drawn, passing the
                            ' band's first day.
                            Call prnClsKekaRanTM(PPEV, kaisu)

                        End If
                    Else
                        OneCLASSPAGE = 1
                        Call subHutoCls(nn)
                        ' For the first page the band always starts at day 1.
                        Call prnClsKekaRanTM(PPEV, 1)
                    End If

                    ' The column's left edge is column width times column number, so column 0 is
                    ' left empty.
                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1

                    Call prnCColorSet(Graphi, ix)
                    SingleOnceFont = PFont.Size
                    ' gintprnRYAKUM picks one of three stored variants of the class name.
                    Select Case gintprnRYAKUM
                        Case 0
                            KUU = Trim(定義.Class_Renamed(ix).strName)
                        Case 1
                            KUU = Trim(定義.Class_Renamed(ix).strName1)
                        Case 2
                            KUU = Trim(定義.Class_Renamed(ix).strName2)
                    End Select
                    ' Names longer than gintLetters shrink the font in proportion. For example,
                    ' size 10, 4 letters and a 5-character name give size 8.
                    If gintLetters < Len(KUU) Then PFont = New Font(PFont.FontFamily, (SingleOnceFont * gintLetters) / Len(KUU), PFont.Style)

                    '<<<<<<クラス名印字開始
                    If IntNaname > 2 Then
                        ' The class name sits one grid row lower when more than two fields are
                        ' printed, which leaves room below it for strZoku3.
                        PrintXY.Y = (gintzahyoY * 3) + (PPen.Width * 2)
                    Else
                        PrintXY.Y = (gintzahyoY * 2) + (PPen.Width * 2)
                    End If
                    ' kaishiSNG is added to every drawing point, so it shifts the entire layout.
                    PrintXY += kaishiSNG
                    Graphi.DrawString(KUU, PFont, PBrush, PrintXY.X, PrintXY.Y)   '<<クラス名
                    PFont = New Font(PFont.FontFamily, SingleOnceFont, PFont.Style)
                    If IntNaname > 1 Then
                        PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1
                        ' CShort(True) is -1 in VB, so this row is 4 when IntNaname > 2 and 3
                        ' otherwise. The size difference is zero because the font was restored
                        ' just above.
                        PrintXY.Y = (gintzahyoY * (3 - CShort(IntNaname > 2))) + 2 - ((PFont.Size - SingleOnceFont) * 1)
                        PrintXY += kaishiSNG
                        If gintLetters < Len(Trim(定義.Class_Renamed(ix).strZoku3)) Then PFont = New Font(PFont.FontFamily, (SingleOnceFont * gintLetters) / Len(Trim(定義.Class_Renamed(ix).strZoku3)), PFont.Style)
                        Graphi.DrawString(Trim(定義.Class_Renamed(ix).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y) '<<クラス属性3
                    End If
                    ' The font is restored again because strZoku3 may have been drawn with a
                    ' shrunken font.
                    PFont = New Font(PFont.FontFamily, SingleOnceFont, PFont.Style)
                    '>>>>>>クラス名印字終了
                    PBrush = System.Drawing.Brushes.Black

                    ' ii is the day's position within the band and selects that day's vertical
                    ' block on the page.
                    ii = 0
                    For ttt = kaisu To kaisu + gintPageYobiSu - 1
                        jj = ttt
                        ' The last band may be shorter than gintPageYobiSu. With 5 days and 2 per
                        ' page, the band starting at 5 stops after day 5.
                        If jj > 定義.gintDay Then Exit For
                        ii = ii + 1
                        For j = 1 To 定義.gintHour

                            mini_flg = (jj - 1) * 8 + j
                            ' An option value above 29 marks the slot's lesson number as an index
                            ' into Sentaku. Otherwise the number indexes JUGYO.
                            If InClass2(ix).DDHH(jj, j).intHOPT(1) > 29 Then
                                intwirteNUM = 1
                            Else
                                intwirteNUM = 0
                            End If

                            intKlesson = InClass(ix).DDHH(jj, j).intNum(1) '授業
                            intKRoom = InClass(ix).DDHH(jj, j).intKnum(1) '教室
                            strStar = fstrKakuStar(InClass2(ix).DDHH(jj, j).intHOPT(1))
                            ' The first argument to sItteModosiTZN is 2 for Sentaku slots and 1
                            ' for JUGYO slots. FontBI is called before any of the cell's fields
                            ' are drawn.
                            Call FontBI(sItteModosiTZN(intwirteNUM + 1, intKlesson, 0, jj, j))
                            ' kai is the sub-row within the cell. A field is drawn only in the
                            ' sub-row equal to its gintCPflg value, so those values set the
                            ' top-to-bottom order, and a value of 0 is never drawn.
                            For kai = 1 To 4

                                If gintCPflg(1) = kai Then

                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1
                                    ' Example: gintzahyoY 20, 3 sub-rows (row height 62), 6 hours,
                                    ' ii 2, j 1, kai 2 gives 372 + 62 + 20 + 40 + 1 = 495 before
                                    ' the kaishiSNG offset.
                                    PrintXY.Y = (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + gintzahyoY + (gintzahyoY * kai) + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(Graphi, strStar)
                                    ' For Sentaku slots when gintSenflg is 1, subSenPRN draws the
                                    ' content instead of the text below, given a height of one
                                    ' grid row plus 2.
                                    If intwirteNUM = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, intKlesson, 2, intKRoom, 3, ix)
                                    Else
                                        If intwirteNUM = 1 Then
                                            Call prnSColorSet(Graphi, intKlesson)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    ' fstrMoji fits each name to gintLetters characters
                                                    ' so that it stays inside the column.
                                                    Graphi.DrawString(fstrMoji(定義.Sentaku(intKlesson).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    Graphi.DrawString(fstrMoji(定義.Sentaku(intKlesson).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    Graphi.DrawString(fstrMoji(定義.Sentaku(intKlesson).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        Else
                                            ' For JUGYO slots, the lesson name and its color come
                                            ' from the JUGYO entry's CRLT.intL.
                                            Call prnLColorSet(Graphi, 定義.JUGYO(intKlesson).CRLT.intL)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    Graphi.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(intKlesson).CRLT.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    Graphi.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(intKlesson).CRLT.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    Graphi.DrawString(fstrMoji(定義.Lesson(定義.JUGYO(intKlesson).CRLT.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If

                                If gintCPflg(2) = kai Then
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1
                                    PrintXY.Y = (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + gintzahyoY + (gintzahyoY * kai) + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(Graphi, strStar)
                                    If intwirteNUM = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, intKlesson, 1, intKRoom, 3, ix)
                                    Else
                                        If intwirteNUM = 1 Then
                                            ' The first Sentaku CRLT entry whose class is ix and
                                            ' whose jFlg character at position intKRoom is "○"
                                            ' supplies the teacher. If no entry matches, this
                                            ' sub-row stays blank.
                                            For i = 1 To 定義.Sentaku(intKlesson).intCRLTMAX
                                                If 定義.Sentaku(intKlesson).CRLT(i).intC = ix And Mid(New String(定義.Sentaku(intKlesson).CRLT(i).jFlg), intKRoom, 1) = "○" Then
                                                    Call prnTColorSet(Graphi, 定義.Sentaku(intKlesson).CRLT(i).intT)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            Graphi.DrawString(fstrMoji(定義.Teach(定義.Sentaku(intKlesson).CRLT(i).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            Graphi.DrawString(fstrMoji(定義.Teach(定義.Sentaku(intKlesson).CRLT(i).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            Graphi.DrawString(fstrMoji(定義.Teach(定義.Sentaku(intKlesson).CRLT(i).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next i
                                        Else
                                            ' For JUGYO slots, the teacher comes from the single
                                            ' CRLT record of that JUGYO entry.
                                            Call prnTColorSet(Graphi, 定義.JUGYO(intKlesson).CRLT.intT)

                                            Select Case gintprnRYAKU
                                                Case 0
                                                    Graphi.DrawString(fstrMoji(定義.Teach(定義.JUGYO(intKlesson).CRLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    Graphi.DrawString(fstrMoji(定義.Teach(定義.JUGYO(intKlesson).CRLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    Graphi.DrawString(fstrMoji(定義.Teach(定義.JUGYO(intKlesson).CRLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If


                                If gintCPflg(4) = kai Then '教室
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1
                                    PrintXY.Y = (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + gintzahyoY + (gintzahyoY * kai) + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(Graphi, strStar)
                                    If intwirteNUM = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, intKlesson, 4, intKRoom, 3, ix)
                                    Else
                                        If intwirteNUM = 1 Then
                                            ' The room uses the same first-match search on class
                                            ' and the jFlg mark as the teacher lookup.
                                            For i = 1 To 定義.Sentaku(intKlesson).intCRLTMAX
                                                If 定義.Sentaku(intKlesson).CRLT(i).intC = ix And Mid(New String(定義.Sentaku(intKlesson).CRLT(i).jFlg), intKRoom, 1) = "○" Then
                                                    Call prnRColorSet(Graphi, 定義.Sentaku(intKlesson).CRLT(i).intR)

                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            Graphi.DrawString(fstrMoji(定義.Room(定義.Sentaku(intKlesson).CRLT(i).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            Graphi.DrawString(fstrMoji(定義.Room(定義.Sentaku(intKlesson).CRLT(i).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            Graphi.DrawString(fstrMoji(定義.Room(定義.Sentaku(intKlesson).CRLT(i).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next i
                                        Else
                                            Call prnRColorSet(Graphi, 定義.JUGYO(intKlesson).CRLT.intR)

                                            Select Case gintprnRYAKU
                                                Case 0
                                                    Graphi.DrawString(fstrMoji(定義.Room(定義.JUGYO(intKlesson).CRLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    Graphi.DrawString(fstrMoji(定義.Room(定義.JUGYO(intKlesson).CRLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    Graphi.DrawString(fstrMoji(定義.Room(定義.JUGYO(intKlesson).CRLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                ' PBrush goes back to black before the JUGYO field, after the
                                ' teacher and room fields have set their own colors.
                                PBrush = System.Drawing.Brushes.Black
                                If gintCPflg(3) = kai Then '授業
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kaisu1 + 1
                                    PrintXY.Y = (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + gintzahyoY + (gintzahyoY * kai) + 1
                                    PrintXY += kaishiSNG
                                    Call subPrnStar(Graphi, strStar)

                                    ' This field has no subSenPRN branch. Sentaku slots always
                                    ' print the matched entry's JName(i), even when gintSenflg is
                                    ' 1.
                                    If intwirteNUM = 1 Then
                                        For i = 1 To 定義.Sentaku(intKlesson).intCRLTMAX
                                            If 定義.Sentaku(intKlesson).CRLT(i).intC = ix And Mid(New String(定義.Sentaku(intKlesson).CRLT(i).jFlg), intKRoom, 1) = "○" Then

                                                ' The color is chosen from the class, room, lesson
                                                ' and teacher of the matched entry together.
                                                Call prnJColorSet(Graphi, 定義.Sentaku(intKlesson).CRLT(i).intC, 定義.Sentaku(intKlesson).CRLT(i).intR, 定義.Sentaku(intKlesson).CRLT(i).intL, 定義.Sentaku(intKlesson).CRLT(i).intT)

                                                Graphi.DrawString(fstrMoji(定義.Sentaku(intKlesson).JName(i), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next i
                                    Else
                                        Call prnJColorSet(Graphi, 定義.JUGYO(intKlesson).CRLT.intC, 定義.JUGYO(intKlesson).CRLT.intR, 定義.JUGYO(intKlesson).CRLT.intL, 定義.JUGYO(intKlesson).CRLT.intT)
                                        Graphi.DrawString(fstrMoji(定義.JUGYO(intKlesson).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next kai

                            Dim oldPFont As Font = PFont
                            ' The style is rebuilt from gstrRFontBold and gstrRFontItalic so that
                            ' the next cell starts from the report-wide style, whatever FontBI
                            ' set. A converted value of -1 keeps the bit and 0 clears it. For
                            ' example, -1 and 0 give Bold only. The previous font object is
                            ' disposed just after.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            oldPFont.Dispose()


                            ' Diagonal lines are drawn only when gintPrintNaname is 0.
                            If gintPrintNaname = 0 Then

                                ' A cell is crossed out when its iNM value is 0 or 90 or more.
                                If 定義.Class_Renamed(ix).iOPT.iNM(jj, j) = 0 Or 定義.Class_Renamed(ix).iOPT.iNM(jj, j) >= 90 Then

                                    ' The line runs from the cell's top-left corner to its
                                    ' bottom-right corner, one column wide and one row tall, with
                                    ' the same vertical origin the text rows use.
                                    Graphi.DrawLine(PPen, ((gintzahyoX * gintLetters) + 2) * (kaisu1) + kaishiSNG.Width, (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + (gintzahyoY * 2) + kaishiSNG.Height, ((gintzahyoX * gintLetters) + 2) * (kaisu1 + 1) + kaishiSNG.Width, (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * (j + 1) + (gintzahyoY * 2) + kaishiSNG.Height)
                                End If

                            End If

                        Next j

                    Next ttt
                Next nn
            End If
            ' Setting jjpp here forces the next band's first class onto a new page.
            jjpp = 1
        Next kaisu

obj0:
        ' The comment text gstrCMT is printed only when gintCMTFlg is 1 and gintKobetu is 0.
        If gintCMTFlg = 1 And gintKobetu = 0 Then
            ' The position reuses ii and j from the last drawn cell. After a completed hour loop j
            ' is gintHour + 1, so the text lands one row below the last hour.
            PrintXY.Y = (ii - 1) * ((gintzahyoY * IntNaname) + 2) * 定義.gintHour + ((gintzahyoY * IntNaname) + 2) * j + gintzahyoY + gintzahyoY + 1 + kaishiSNG.Height
            PrintXY.X = kaishiSNG.Width
            Graphi.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' sEndDOC is called and PBrush is reset on every path that reaches the footer.
        Call sEndDOC(PPEV)
        PBrush = System.Drawing.Brushes.Black

        If gintPrinter = True Then
            ' The completion message appears only for real printing, not for preview.
            MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        End If
        Exit Sub

PrnErr:
        ' Any runtime error above lands here and prompts Retry or Cancel.
        Select Case MsgBox(printErr, MsgBoxStyle.RetryCancel, "プリンタエラー")
            Case MsgBoxResult.Cancel
                GoTo PrnEnd
            Case MsgBoxResult.Retry
                ' Resume re-runs the statement that failed, so a retry continues drawing from the
                ' same point.
                Resume
        End Select
        Exit Sub

PrnEnd:

        If gintPrinter = True Then
        End If

        ' On cancel, the error is cleared and the routine ends without calling sEndDOC.
        Call Err.Clear()

    End Sub
End Module
