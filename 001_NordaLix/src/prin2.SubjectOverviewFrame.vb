' Draws the heading part of one printed page of a weekday-by-hour subject grid. It works out how
' many day columns and subject rows belong on the current page, has SenDraw3 rule the grid, then
' writes the title, page number, day headings and a row of hour labels or per-slot counts. All
' positions, fonts and page counters live in shared fields of prin, and each position is reset and
' then offset by kaishiSNG before drawing. The font is shrunk only for the title line and restored
' afterwards, and ReplacePFontSize swaps the shared font in place.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module prin2
    ''' <summary>
    ''' Youbi is the first day index shown on this page and iNum is the total number of subject rows
    ''' to spread over the pages.
    ''' </summary>
    Public Sub prnLsnKekaRanM(ByRef PPEV As Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)

        With PPEV.Graphics
            Dim kk, tcolmax As Integer
            Dim i, j As Integer
            Dim ii As Integer
            Dim ix As Integer

            Dim intRowTotal As Integer

            Dim iHour As Integer
            Dim ColNum As Integer
            Dim mNum, mNum2 As Integer

            '［行頭］

            For j = 1 To 4
                ' A True comparison is -1 in VB, so subtracting it adds one, and i ends up
                ' counting how many of the four flags are positive.
                i = i - (prin.gintLPflg(j) > 0)
            Next j

            If prin.gintPageYobiSu > 定義.gintDay Then
                kk = 定義.gintDay
            Else
                ' This shrinks the shared day count until the page stops at gintDay. For example,
                ' with gintDay=6 and Youbi=5, a count of 3 drops to 2 because 5+3 is 8, which is
                ' more than 7.
                Do While Youbi + prin.gintPageYobiSu > 定義.gintDay + 1 AndAlso prin.gintPageYobiSu > 1
                    prin.gintPageYobiSu = prin.gintPageYobiSu - 1
                Loop
                kk = prin.gintPageYobiSu
            End If

            intRowTotal = iNum

            ' This is the ceiling of rows per page: 25 rows at 10 per page gives Int(2.5)=2, plus
            ' one for the remainder, so 3 pages.
            tcolmax = Int(intRowTotal / prin.gintPageClsSu) - (intRowTotal Mod prin.gintPageClsSu > 0)

            If prin.gintPageClsSu > intRowTotal Then
                ix = intRowTotal
            Else
                ' Only every tcolmax-th page gets the remainder rows. With 25 rows, page 3 gets
                ' ix=5, and an exact fit falls back to a full page.
                If prin.gintPrintPage Mod tcolmax <> 0 Then
                    ix = prin.gintPageClsSu
                Else
                    ix = intRowTotal Mod prin.gintPageClsSu
                    If ix = 0 Then
                        ix = prin.gintPageClsSu
                    End If
                End If
            End If

            prin.SenDraw3(PPEV, prin.kaishiSNG.Width, prin.kaishiSNG.Height + prin.gintzahyoY * 2, 定義.gintHour, prin.gintzahyoX * prin.gintLetters + 2.0!, prin.gintzahyoY * i + 2.0!, kk, ix)

            prin.PrintXY.X = prin.gintzahyoX * 2
            prin.PrintXY.Y = 0
            prin.PrintXY = prin.PrintXY + prin.kaishiSNG

            prin.gBakFontSize = prin.PFont.Size

            ' This estimates the title width as font size times (characters+12) and cuts the size
            ' by 20% until it fits within 80% of the page width.
            Do While prin.PFont.Size * (VB.Len(prin.gstrTitles) + 12) * 1.0! > PPEV.PageBounds.Width * 0.8
                ReplacePFontSize(prin.PFont.Size * 0.8!)
            Loop

            prin.gHEADFontSize = prin.PFont.Size

            ' The label prefix appears only when gintNNoPage is 0. If both gintNNoPage and
            ' gintNNoPageN are nonzero, only the bare title is drawn, and otherwise nothing is
            ' drawn.
            If prin.gintNNoPage = 0 Then
                .DrawString("＜科目の授業一覧＞  " & prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            ElseIf prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0 Then
                .DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If

            ' The margin is scaled by 1/0.254 and doubled, and the page number starts four fifths
            ' of the way across the remaining width.
            prin.PrintXY.X = (PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + prin.gintRPriterYokoyo / 0.254 * 2
            prin.PrintXY.Y = 0
            prin.PrintXY = prin.PrintXY + prin.kaishiSNG

            If prin.gintPrinter = True Then
                ' And binds tighter than Or, so this reads as gintNNoPage = 0 Or (gintNNoPage <> 0
                ' And gintNNoPageP <> 0).
                If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0 Then
                    .DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
            Else
                If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0 Then
                    .DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
            End If

            ReplacePFontSize(prin.gBakFontSize)
            mNum = 0

            If prin.gintOBIFLG <= 0 Then
                For ii = Youbi To Youbi + kk - 1
                    If ii > 定義.gintDay Then
                        Exit For
                    End If
                    ' This centres each day heading over its block of gintHour cells: the start of
                    ' column mNum plus half of (gintHour+1) cell widths.
                    prin.PrintXY.X = mNum * (prin.gintzahyoX * prin.gintLetters + 2.0!) * 定義.gintHour + (prin.gintzahyoX * prin.gintLetters + 2.0!) * (定義.gintHour + 1) / 2
                    prin.PrintXY.Y = prin.gintzahyoY
                    prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                    mNum = mNum + 1
                    sYoubiDateM(PPEV.Graphics, ii)
                Next ii
            End If

            prin.PrintXY.X = 0
            ' When more than one flag is set, the label row moves down one extra row height.
            If i > 1 Then
                prin.PrintXY.Y = prin.gintzahyoY * 3 + prin.PPen.Width * 2
            Else
                prin.PrintXY.Y = prin.gintzahyoY * 2 + prin.PPen.Width * 2
            End If
            prin.PrintXY = prin.PrintXY + prin.kaishiSNG

            prin.PrintXY.X = prin.PrintXY.X + prin.PPen.Width

            If prin.gintLetters > 2 Then

                ReplacePFontSize(prin.gBakFontSize)
                If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageT <> 0 Then
                    .DrawString("科目名", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y) '科目名
                Else
                    .DrawString("　　　", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y) '科目名
                End If
                ReplacePFontSize(prin.gBakFontSize)
            End If
            For ColNum = 1 To kk
                For iHour = 1 To prin.gintPrnHmax
                    ' 1 / 2 adds half a cell to iHour. With a cell width of 20 (gintzahyoX=6,
                    ' gintLetters=3) and gintPrnHmax=6, column 2 at hour 1 lands at
                    ' 120+30+1-3=148.
                    prin.PrintXY.X = CSng((ColNum - 1) * (prin.gintzahyoX * prin.gintLetters + 2.0!) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2.0!) * (iHour + 1 / 2) + 1 - prin.gintzahyoX / 2)
                    If i > 1 Then
                        prin.PrintXY.Y = prin.gintzahyoY * 3 + prin.PPen.Width * 2
                    Else
                        prin.PrintXY.Y = prin.gintzahyoY * 2 + prin.PPen.Width * 2
                    End If
                    prin.PrintXY = prin.PrintXY + prin.kaishiSNG
                    If prin.gintOBIFLG > 0 Then
                        ' Slot counts are drawn only for days up to gintDay and only when they are
                        ' positive, so those cells stay blank otherwise.
                        If Youbi + ColNum - 1 <= 定義.gintDay Then
                            mNum2 = prin.gintobiNum(Youbi + ColNum - 1, iHour)
                            If mNum2 > 0 Then
                                .DrawString(VB.Trim(Str(mNum2)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                            End If
                        End If
                    Else
                        .DrawString(VB.Trim(定義.gstrHour(iHour)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                Next iHour
            Next ColNum

        End With
    End Sub

    ''' <summary>
    ''' This replaces the shared font with one of the same family and style and disposes the old
    ''' one, so no caller may keep using a PFont reference taken earlier.
    ''' </summary>
    Private Sub ReplacePFontSize(ByVal newSize As Single)
        Dim oldFont As System.Drawing.Font = prin.PFont
        prin.PFont = New System.Drawing.Font(oldFont.FontFamily, newSize, oldFont.Style)
        oldFont.Dispose()
    End Sub

End Module
