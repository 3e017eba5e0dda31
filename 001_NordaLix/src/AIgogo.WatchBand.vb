' Flags a proposed placement when another placement of the same entry lies within a window of
' usable periods just before or after it. Each step moves one cursor forward and one backward,
' wrapping across days and the week and skipping periods whose grid code is 0, 17 or 57. On a hit
' it sets Hyouka.iOBIFLG, merges code 7 into Hyouka.StatFLG through fHyoukaADD and returns that
' code; otherwise it returns 0. The two branches run the same scan, one over JUGYO and one over
' Sentaku.
Option Strict Off
Option Explicit On
Partial Module AIgogo
    ''' <summary>
    ''' Hyouka is passed ByRef, so the flags set on a hit reach the caller.
    ''' </summary>
    Public Function fWatchObi(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        '連続コマ可
        On Error Resume Next
        Dim kyoka As Integer
        Dim i As Integer
        Dim num, jnum, knum, len1 As Integer
        Dim day2, day2b, hr2, hr2b, j As Integer
        
        kyoka = 0
        fWatchObi = 0
        ' A window of zero or less turns the check off.
        If gintOBIFLG <= 0 Then Exit Function
        '-----------------------------------------
        If TenaTEIAN.intSJ = 1 Then
            num = TenaTEIAN.intNum
            jnum = TenaTEIAN.intJnum
            knum = TenaTEIAN.intKnum
            len1 = TenaTEIAN.intLEN
            
            ' The Double result is rounded to even when stored in an Integer. With gintOBIFLG = 4,
            ' (4+1)/2 = 2.5 gives 2, so two steps are scanned. With gintOBIFLG = 2, 1.5 gives 2,
            ' so no steps are scanned.
            If Lesson(JUGYO(num).CRLT.intL).int2PerDay = 1 Then kyoka = (gintOBIFLG + 1) / 2
            
            
            If JUGYO(num).JYU.numMAX < 1 Then Exit Function
            
            ' Both cursors start at the proposed day and hour and move away from it in opposite
            ' directions.
            day2 = TenaTEIAN.intDDD
            day2b = day2
            hr2 = TenaTEIAN.intDHH
            hr2b = hr2
            
            ' Each pass advances both cursors by one usable period.
            For i = 1 To gintOBIFLG - kyoka
                '-------------------------------
                hr2 = hr2 + 1
                ' Moving past the last hour rolls over to hour 1 of the next day, and the last day
                ' rolls over to day 1.
                If hr2 > gintHour Then
                    hr2 = 1
                    day2 = day2 + 1
                    If day2 > gintDay Then day2 = 1
                End If
                ' Periods coded 0, 17 or 57 in the base grid are passed over and do not use up a
                ' step of the window.
                While gintKihon.iNM(day2, hr2) = 0 Or gintKihon.iNM(day2, hr2) = 17 Or gintKihon.iNM(day2, hr2) = 57 '実験・講座除く
                    hr2 = hr2 + 1
                    If hr2 > gintHour Then
                        hr2 = 1
                        day2 = day2 + 1
                        If day2 > gintDay Then day2 = 1
                    End If
                End While
                ' The backward cursor mirrors the forward one, wrapping from hour 1 to gintHour of
                ' the previous day.
                hr2b = hr2b - 1
                If hr2b < 1 Then
                    hr2b = gintHour
                    day2b = day2b - 1
                    If day2b < 1 Then day2b = gintDay
                End If
                While gintKihon.iNM(day2b, hr2b) = 0 Or gintKihon.iNM(day2b, hr2b) = 17 Or gintKihon.iNM(day2b, hr2b) = 57 '実験・講座除く
                    hr2b = hr2b - 1
                    If hr2b < 1 Then
                        hr2b = gintHour
                        day2b = day2b - 1
                        If day2b < 1 Then day2b = gintDay
                    End If
                End While
                '------------------------------------------------------
                For j = 1 To JUGYO(num).JYU.numMAX
                    ' Entries with the proposal's own jnum are skipped, so the placement never
                    ' matches itself.
                    If JUGYO(num).JYU.intJnum(j) <> jnum Then
                        '-------------------------------
                        If day2 = JUGYO(num).JYU.intDnum(j) And hr2 = JUGYO(num).JYU.intHnum(j) _
                        Or day2b = JUGYO(num).JYU.intDnum(j) And hr2b = JUGYO(num).JYU.intHnum(j) Then
                            ' The scan stops at the first clash, so at most one code 7 is added
                            ' per call.
                            Hyouka.iOBIFLG = 1
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            fWatchObi = fHyoukaADD(fWatchObi, 7)
                            Exit Function
                        End If
                    End If
                Next j
            Next i
        Else
            num = TenaTEIAN.intNum
            jnum = TenaTEIAN.intJnum
            knum = TenaTEIAN.intKnum
            len1 = TenaTEIAN.intLEN
            
            ' Start from the shortened window, then cancel it below unless every lesson in the
            ' entry allows two periods per day.
            kyoka = (gintOBIFLG + 1) / 2
            '2コマ連続
            For i = 1 To Sentaku(num).intCRLTMAX
                '2コマ連続
                If Lesson(Sentaku(num).CRLT(i).intL).int2PerDay = 0 Then
                    ' One lesson that does not allow two periods per day restores the full window.
                    kyoka = 0
                    Exit For
                End If
            Next i
            
            ' With no recorded placements there is nothing to compare against, so the function
            ' returns 0.
            If Sentaku(num).JYU.numMAX < 1 Then Exit Function
            
            day2 = TenaTEIAN.intDDD
            day2b = day2
            hr2 = TenaTEIAN.intDHH
            hr2b = hr2
            
            For i = 1 To gintOBIFLG - kyoka
                hr2 = hr2 + 1
                If hr2 > gintHour Then
                    hr2 = 1
                    day2 = day2 + 1
                    If day2 > gintDay Then day2 = 1
                End If
                While gintKihon.iNM(day2, hr2) = 0 Or gintKihon.iNM(day2, hr2) = 17 Or gintKihon.iNM(day2, hr2) = 57 '実験・講座除く
                    hr2 = hr2 + 1
                    If hr2 > gintHour Then
                        hr2 = 1
                        day2 = day2 + 1
                        If day2 > gintDay Then day2 = 1
                    End If
                End While
'----------
                hr2b = hr2b - 1
                If hr2b < 1 Then
                    hr2b = gintHour
                    day2b = day2b - 1
                    If day2b < 1 Then day2b = gintDay
                End If
                While gintKihon.iNM(day2b, hr2b) = 0 Or gintKihon.iNM(day2b, hr2b) = 17 Or gintKihon.iNM(day2b, hr2b) = 57 '実験・講座除く
                    hr2b = hr2b - 1
                    If hr2b < 1 Then
                        hr2b = gintHour
                        day2b = day2b - 1
                        If day2b < 1 Then day2b = gintDay
                    End If
                End While
                '------------------------------------------------------
                For j = 1 To Sentaku(num).JYU.numMAX
                    ' This is the same clash test as in the JUGYO branch, but it reads the Sentaku
                    ' placement list.
                    If Sentaku(num).JYU.intJnum(j) <> jnum Then
                        If day2 = Sentaku(num).JYU.intDnum(j) And hr2 = Sentaku(num).JYU.intHnum(j) _
                        Or day2b = Sentaku(num).JYU.intDnum(j) And hr2b = Sentaku(num).JYU.intHnum(j) Then
                            Hyouka.iOBIFLG = 1
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            fWatchObi = fHyoukaADD(fWatchObi, 7)
                            Exit Function
                        End If
                    End If
                Next j
            Next i
        End If
    End Function
End Module
