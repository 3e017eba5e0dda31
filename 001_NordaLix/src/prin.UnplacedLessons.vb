' Draws a paginated ＜残り駒＞ report onto the page given by a PrintPage event, one row per NOKORI
' entry, with lesson, selection group, teacher, subject, class and room names. It relies on
' prnInit to set up shared print state, then moves a row counter J down the page. Each cell's
' position is a column multiple of gintzahyoX and a row multiple of gintzahyoY, plus the kaishiSNG
' offset. gintprnRYAKU picks both the column spacing and which name variant (strName, strName1 or
' strName2) is printed. When the rows reach the page limit it calls NewPage and redraws the title
' and header; after the last entry it prints the grand total, an optional comment, and, on printer
' runs, ends the document.
Option Strict Off
Option Explicit On
Partial Module prin
	
    ''' <summary>
    ''' PPEV supplies the Graphics every cell is drawn on and the page geometry used to place the
    ''' page number; it is also passed on to prnInit, NewPage and sEndDOC.
    ''' </summary>
    Public Sub prnNokoriKeka(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim gr As Graphics = PPEV.Graphics
        Dim I, J, s As Integer
        ' Any runtime error from here on jumps to ErrHand, which clears it and shows the printErr
        ' message, so a failure leaves the page partly drawn and skips sEndDOC.
        On Error GoTo ErrHand
        ' The page counter restarts at 1 on every call; the SomePages check below compares it with
        ' gintPrintToPage.
        gintPrintPage = 1
        ' This report takes its item font size from gintRFontSize; gintIFontSize is the shared
        ' value the font here and on later pages is built from.
        gintIFontSize = gintRFontSize
        ' A non-zero result from prnInit ends the call before anything is drawn.
        If prnInit(PPEV) <> 0 Then
            Exit Sub
        End If
        ' Rebuilds PFont at the report size scaled by PMRacio, keeping the family and style PFont
        ' already had.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRacio, PFont.Style)
        J = 0
        PBrush = Brushes.Black
        ' Row 0 holds the title one column in and the page number further right; every Y is
        ' gintzahyoY times the row J, then shifted by kaishiSNG, so gintzahyoY = 5 and J = 3 gives
        ' Y = 15 before the shift.
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        gr.DrawString("＜残り駒＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
        ' Places the page number two thirds of the way across the width right of the left margin,
        ' with the margin multiplied by 0.254, the millimetres in a hundredth of an inch. With
        ' Width 827 and Left 100: (827 - 25.4) / 3 * 2 + 25.4 = 559.8.
        PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254)
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        ' On this first page both branches print 1, since gintPrintPage was just set to 1.
        If gintPrinter = True Then
            gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            gr.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        J = J + 1
        ' Row 1 is the column header; the ID and 選択授業 columns are fixed at column multiples 0 and
        ' 8.
        PrintXY.X = gintzahyoX * 0
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        gr.DrawString("授業ＩＤ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        PrintXY.X = gintzahyoX * 8
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        gr.DrawString("選択授業", PFont, PBrush, PrintXY.X, PrintXY.Y)
        ' gintprnRYAKU sets the other four column starts: 0 spaces them 8 apart (16, 24, 32, 40),
        ' 1 spaces them 5 apart (16, 21, 26, 31) and 2 spaces them 4 apart (16, 20, 24, 28); any
        ' other value prints none of them. The same three layouts recur in the header after a page
        ' break and in both row branches, so a change to one must be made in all.
        Select Case gintprnRYAKU
            Case 0
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 24
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 32
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 40
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Case 1
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 21
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 26
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 31
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Case 2
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 20
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 24
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 28
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End Select

        ' NOKORI(0).intNum holds the entry count and entries start at index 1; with a count of 0
        ' the body never runs and only the headers and total are printed.
        For I = 1 To NOKORI(0).intNum
            ' Breaks the page before a row would pass gintprnRowALL - 3. With gintprnRowALL = 50,
            ' the last data row on a page lands on J = 47, leaving rows 48 and 49 for the total
            ' and comment after the loop.
            If gintprnRowALL - 3 <= J Then
                ' NewP keeps NewPage's result; the checks below decide from it, gintPrinter and
                ' the print range whether to stop.
                NewP = NewPage(PPEV, gr)
                ' For a page range sent to a printer, the call ends once the counter has passed
                ' gintPrintToPage; otherwise drawing carries on.
                If NewP = False And gintPrinter = True And gintPrintRange = Printing.PrintRange.SomePages Then
                    If gintPrintPage > gintPrintToPage Then
                        Exit Sub
                    End If
                ElseIf Not NewP And Not gintPrinter Then
                    Exit Sub
                End If
                'タイトル

                Dim oldPFont As Font = PFont
                ' The replacement reads oldPFont's family and style, so it has to be built before
                ' oldPFont.Dispose runs.
                PFont = New Font(oldPFont.FontFamily, gintIFontSize * PMRacio, oldPFont.Style)
                oldPFont.Dispose()
                PBrush = Brushes.Black
                ' Resets the row counter so the repeated title and header start at the top of the
                ' new page.
                J = 0
                PrintXY.X = gintzahyoX
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("＜残り駒＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254)
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                ' Unlike the first page, both branches here print gintPrintPage, so after a break
                ' the number follows the counter in either mode.
                If gintPrinter = True Then
                    gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    gr.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                J = J + 1
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("授業ＩＤ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 8
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                gr.DrawString("選択授業", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        gr.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select
            End If

            ' Each entry moves down one row before drawing, so the first entry lands on row 2,
            ' just under the header.
            J = J + 1
            ' Ktype 1 marks an entry from Sentaku: intNum picks the Sentaku element and intJ picks
            ' the item within its JName and CRLT arrays. Any other Ktype indexes JUGYO by intNum
            ' instead.
            If NOKORI(I).Ktype = 1 Then
                PBrush = Brushes.Black
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                ' prnJColorSet receives the four CRLT indices stored for this item before its
                ' JName text is drawn in the ID column.
                prnJColorSet(gr, Sentaku(NOKORI(I).intNum).CRLT(NOKORI(I).intJ).intC, Sentaku(NOKORI(I).intNum).CRLT(NOKORI(I).intJ).intR, Sentaku(NOKORI(I).intNum).CRLT(NOKORI(I).intJ).intL, Sentaku(NOKORI(I).intNum).CRLT(NOKORI(I).intJ).intT)
                gr.DrawString(Trim(Sentaku(NOKORI(I).intNum).JName(NOKORI(I).intJ)), PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 8
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                ' Column 8 shows the Sentaku element's own strName, after prnSColorSet is given
                ' that element's index.
                prnSColorSet(gr, NOKORI(I).intNum)
                gr.DrawString(Trim(Sentaku(NOKORI(I).intNum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' The four remaining cells use the entry's intT, intL, intC and intR to index
                ' Teach, Lesson, Class_Renamed and Room, each drawn after its matching setter
                ' call.
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        ' Layout 1 draws each record's strName1 and layout 2 its strName2, in
                        ' place of the strName used by layout 0.
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select
                ' Returns PBrush to black after this row's setter calls, so the next row and the
                ' total line start from black.
                PBrush = Brushes.Black
            Else
                ' JUGYO entries fill column 0 only and leave the 選択授業 column blank.
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * J
                PrintXY += kaishiSNG
                ' Here the CRLT indices come from the JUGYO element itself rather than from an
                ' item array.
                prnJColorSet(gr, JUGYO(NOKORI(I).intNum).CRLT.intC, JUGYO(NOKORI(I).intNum).CRLT.intR, JUGYO(NOKORI(I).intNum).CRLT.intL, JUGYO(NOKORI(I).intNum).CRLT.intT)
                gr.DrawString(Trim(JUGYO(NOKORI(I).intNum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' Same three layouts and name variants as the Sentaku branch, with the teacher,
                ' subject, class and room indices read from the NOKORI entry.
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnTColorSet(gr, NOKORI(I).intT)
                        gr.DrawString(Trim(Teach(NOKORI(I).intT).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnLColorSet(gr, NOKORI(I).intL)
                        gr.DrawString(Trim(Lesson(NOKORI(I).intL).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnCColorSet(gr, NOKORI(I).intC)
                        gr.DrawString(Trim(Class_Renamed(NOKORI(I).intC).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * J
                        PrintXY += kaishiSNG
                        prnRColorSet(gr, NOKORI(I).intR)
                        gr.DrawString(Trim(Room(NOKORI(I).intR).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select

                ' Same brush reset as in the Sentaku branch, so a row's setter calls do not carry
                ' over.
                PBrush = Brushes.Black

            End If
            s = s + 1
        Next

        '残り駒総数
        J = J + 1
        ' The total goes one row below the last entry, label at column multiple 4 and value at 14.
        PrintXY.X = gintzahyoX * 4
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        gr.DrawString("残り駒の総合計数", PFont, PBrush, PrintXY.X, PrintXY.Y)
        PrintXY.X = gintzahyoX * 14
        PrintXY.Y = gintzahyoY * J
        PrintXY += kaishiSNG
        ' gintNOKORI is a separate global, not summed from the rows above; Option Strict Off lets
        ' the integer pass to DrawString as text.
        gr.DrawString(gintNOKORI, PFont, PBrush, PrintXY.X, PrintXY.Y)

        'コメント
        If gintCMTFlg = 1 Then
            ' The comment gets its own row only when gintCMTFlg is 1.
            J = J + 1
            ' X of 0 puts the comment at the kaishiSNG offset rather than on a column.
            PrintXY.X = 0
            PrintXY.Y = gintzahyoY * J
            PrintXY += kaishiSNG
            gr.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' Only printer runs call sEndDOC and show the 印刷が終了しました message; other runs return with no
        ' message.
        If gintPrinter = True Then
            Call sEndDOC(PPEV)
            MsgBox("印刷が終了しました", , "印刷終了")
        End If
        Exit Sub
' Reached only through On Error; the Exit Sub just above keeps normal runs out.
ErrHand:
        If gintPrinter = True Then
        End If
        ' Err.Clear drops the error details, so the user sees only printErr in a box titled
        ' プリンタエラー before the call returns.
        Err.Clear()
        MsgBox(printErr, , "プリンタエラー")
    End Sub
End Module
