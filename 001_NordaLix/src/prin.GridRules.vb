' Rules grids for printed tables onto a print page's Graphics. SenDraw3T runs the time slots
' across the page as columns, and SenDraw4T and SenDraw4 run them down the page as rows. Each
' routine rules the time-slot lines first and then the lines for the tea entries, switching the
' shared PPen between GSngThickL and GSngThinL. Each routine sets PPen back to the thin width
' before it returns.
Imports System.Drawing.Printing

Partial Module prin


        '座標アイコンに4(Basic,General)と11(上付き,下付き)が混在する場合
        Public Sub SenDraw3T(ByRef PPEV As PrintPageEventArgs, ByRef startX As Object, ByRef startY As Object, ByRef hour_Renamed As Object, ByRef difX As Object, ByRef difY As Object, ByRef day_Renamed As Object, ByRef tea As Object)
            Dim g As Graphics = PPEV.Graphics

            '縦線を描く
            Dim i As Integer
            ' There are hour_Renamed * day_Renamed slots plus two extra columns, so the loop draws
            ' hour_Renamed * day_Renamed + 3 lines, spaced difX apart from startX.
            For i = 0 To hour_Renamed * day_Renamed + 2
                ' Both outer edges are thick, as is every index whose remainder by 定義.gintHour is
                ' 1. With 定義.gintHour at 6, hour_Renamed 6 and day_Renamed 5, thick lines fall at
                ' 0, 1, 7, 13, 19, 25, 31 and 32. Thick lines reach half a pen width past the top
                ' and bottom edges.
                If i Mod 定義.gintHour = 1 OrElse i = 0 OrElse i = hour_Renamed * day_Renamed + 2 Then
                    '補助線の太さ前
                    PPen.Width = GSngThickL
                    '補助線
                    g.DrawLine(PPen, startX + difX * i, startY - PPen.Width / 2, startX + difX * i, startY + (tea + 1) * difY + PPen.Width / 2)
                Else
                    '補助線の太さ前
                    PPen.Width = GSngThinL
                    '補助線
                    g.DrawLine(PPen, startX + difX * i, startY, startX + difX * i, startY + (tea + 1) * difY)
                End If
            Next

            '横線を描く
            For i = 0 To tea + 1
                ' Rows 0, 1 and tea + 1 are always thick. Any other row is thick only when
                ' gintHutoSen flags it, so gintHutoSen needs at least tea + 2 entries.
                If gintHutoSen(i) = 1 OrElse i = 0 OrElse i = 1 OrElse i = tea + 1 Then
                    '補助線の太さ前
                    PPen.Width = GSngThickL
                    '補助線
                    g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (hour_Renamed * day_Renamed + 2), startY + difY * i)
                Else
                    '補助線の太さ前
                    PPen.Width = GSngThinL
                    '補助線
                    g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (hour_Renamed * day_Renamed + 2), startY + difY * i)
                End If
            Next

            '各教師番の教師名を描く
            If gintCMTFlg = 1 Then
                If gintKobetu = 1 Then
                    ' gstrCMT is drawn only when gintCMTFlg and gintKobetu are both 1. It sits
                    ' half of gintzahyoY below the grid's bottom edge, (tea + 1) * difY under
                    ' startY.
                    g.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + (tea + 1) * difY + gintzahyoY / 2)
                End If
            End If

            '補助線の太さ元に戻す
            PPen.Width = GSngThinL

        End Sub

    '座標アイコンに4,16(Basic,General)と11(上付き,下付き)が混在する場合
    Public Sub SenDraw4T(ByRef PPEV As PrintPageEventArgs, ByRef startX As Object, ByRef startY As Object, ByRef hour_Renamed As Object, ByRef difX As Object, ByRef difY As Object, ByRef day_Renamed As Object, ByRef tea As Object)
            ' This is SenDraw3T's ruling with the axes swapped, so slots become rows difY apart
            ' and tea entries become columns difX apart. No line here extends past its ends.
            Dim g As Graphics = PPEV.Graphics

        '横線を描く
        Dim i As Integer
        For i = 0 To hour_Renamed * day_Renamed + 2
            If i = 0 OrElse i Mod 定義.gintHour = 1 OrElse i = hour_Renamed * day_Renamed + 2 Then
                '補助線の太さ前
                PPen.Width = GSngThickL
                '補助線
                g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (tea + 1), startY + difY * i)
            Else
                '補助線の太さ前
                PPen.Width = GSngThinL
                '補助線
                g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (tea + 1), startY + difY * i)
            End If
        Next

        '縦線を描く
        For i = 0 To tea + 1
            ' Columns 0, 1 and tea + 1 are thick, as are any columns flagged in gintHutoSen.
            If gintHutoSen(i) = 1 OrElse i = 0 OrElse i = 1 OrElse i = tea + 1 Then
                '補助線の太さ前
                PPen.Width = GSngThickL
                '補助線
                g.DrawLine(PPen, startX + difX * i, startY, startX + difX * i, startY + (hour_Renamed * day_Renamed + 2) * difY)
            Else
                '補助線の太さ前
                PPen.Width = GSngThinL
                '補助線
                g.DrawLine(PPen, startX + difX * i, startY, startX + difX * i, startY + (hour_Renamed * day_Renamed + 2) * difY)
            End If
        Next


        '各教師番の教師名を描く
        If gintCMTFlg = 1 Then
            If gintKobetu = 1 Then
                g.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + (hour_Renamed * day_Renamed + 2) * difY + gintzahyoY / 2)
            End If
        End If

        '補助線の太さ元に戻す
        PPen.Width = GSngThinL
    End Sub

    ''' <summary>
    ''' Like SenDraw4T, but with one extra slot instead of two, so the grid is hour_Renamed *
    ''' day_Renamed + 1 rows tall. The column lengths and text position use that count.
    ''' </summary>
    Public Sub SenDraw4(ByRef PPEV As PrintPageEventArgs, ByRef startX As Object, ByRef startY As Object, ByRef hour_Renamed As Object, ByRef difX As Object, ByRef difY As Object, ByRef day_Renamed As Object, ByRef tea As Object)
        Dim g As Graphics = PPEV.Graphics

        '横線を描く
        Dim i As Integer
        ' For hour_Renamed 2 and day_Renamed 3, rows 0 to 7 are drawn, and row 7 is thick as the
        ' bottom edge whatever 定義.gintHour is.
        For i = 0 To hour_Renamed * day_Renamed + 1
            If i = 0 OrElse i Mod 定義.gintHour = 1 OrElse i = hour_Renamed * day_Renamed + 1 Then
                '補助線の太さ前
                PPen.Width = GSngThickL
                '補助線
                g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (tea + 1), startY + difY * i)
            Else
                '補助線の太さ前
                PPen.Width = GSngThinL
                '補助線
                g.DrawLine(PPen, startX, startY + difY * i, startX + difX * (tea + 1), startY + difY * i)
            End If
        Next

        '縦線を描く
        For i = 0 To tea + 1
            If gintHutoSen(i) = 1 OrElse i = 0 OrElse i = 1 OrElse i = tea + 1 Then
                '補助線の太さ前
                PPen.Width = GSngThickL
                '補助線
                g.DrawLine(PPen, startX + difX * i, startY, startX + difX * i, startY + (hour_Renamed * day_Renamed + 1) * difY)
            Else
                '補助線の太さ前
                PPen.Width = GSngThinL
                '補助線
                g.DrawLine(PPen, startX + difX * i, startY, startX + difX * i, startY + (hour_Renamed * day_Renamed + 1) * difY)
            End If
        Next

        '各教師番の教師名を描く
        If gintCMTFlg = 1 Then
            If gintKobetu = 1 Then
                ' The text follows the shorter grid, so it stays half of gintzahyoY below this
                ' grid's bottom line.
                g.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + (hour_Renamed * day_Renamed + 1) * difY + gintzahyoY / 2)
            End If
        End If

        '補助線の太さ元に戻す
        PPen.Width = GSngThinL
    End Sub

End Module
