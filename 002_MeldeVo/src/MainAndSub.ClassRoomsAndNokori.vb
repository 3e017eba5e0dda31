' Generates class and room records for three junior-high and three high-school grades, and
' prepares the lesson data for scheduling. subMakeClassRoomTK appends paired Class_Renamed and
' Room entries, extending gintClass and gintRoom. sJSoutALL walks JUGYO and Sentaku and re-applies
' fixed placements through AIgogo. It clears the day and period of unfixed slots and recounts
' gintKOMA, gintNOKORI and the AIgogo error tallies. sJSSETNOKORI then gathers every block whose
' day and period are both zero into AIgogo.NOKORI, the state sJSoutALL leaves unfixed slots in,
' and stores the entry count in NOKORI(0).intNum.
Option Strict Off
Option Explicit On
Partial Module MainAndSub

    ''' <summary>
    ''' Appends iCls classes per grade for three junior-high grades, then three high-school grades,
    ''' each class paired with a new room of the same name. istrN picks the grade-prefix style, strH
    ''' goes between grade and class part, and istrC acts as bit flags 1, 2 and 4 choosing
    ''' gstrNumNM, gstrNumGN and gstrNumAB in that order; for example istrC = 5 appends gstrNumNM(j)
    ''' then gstrNumAB(j).
    ''' </summary>
    Sub subMakeClassRoomTK(ByVal iNen As Short, ByVal iCls As Short, ByVal strH As String, ByVal istrN As Short, ByVal istrC As Short)
        ' Any error inside the routine is skipped and execution continues with the next statement,
        ' so the counters still advance past a step that failed.
        On Error Resume Next
        Dim o As String
        Dim s As String
        Dim i As Short
        Dim j As Short

        ' Records are written from index 1 upward, so an empty list starts as a two-slot array and
        ' index 0 is never filled here.
        If gintClass = 0 Then
            ReDim Class_Renamed(1)
            ReDim InClass(1)
            ReDim InClass2(1)
        End If
        If gintRoom = 0 Then
            ReDim Room(1)
            ReDim InRoom(1)
            ReDim InRoom2(1)
        End If


        '**クラス作成
        ReDim Preserve Class_Renamed(gintClass)
        ' First pass: the junior-high grades.
        For i = 1 To 3

            ' An istrN outside 1 to 3 leaves the grade prefix empty, so names consist of strH and
            ' the class part only.
            o = ""
            '****************************
            If istrN = 1 Then
                o = "M" & gstrNumNM(i)
            End If
            If istrN = 2 Then
                o = "M" & gstrNumGN(i)
            End If
            If istrN = 3 Then
                o = gstrNumNM(i)
            End If
            '****************************
            For j = 1 To iCls
                ' With istrC = 0 or above 7 none of the flags match and the class part is empty,
                ' giving every class in a grade the same name.
                s = ""
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    s = s & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumAB(j)
                End If
                ' The counter is raised before writing, so gintClass always equals the highest
                ' filled index and also becomes the record's intNum.
                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass)
                ReDim Preserve InClass2(gintClass)
                ReDim Preserve Class_Renamed(gintClass)
                ' Lets the form process pending events during long generation loops.
                System.Windows.Forms.Application.DoEvents()
                Class_Renamed(gintClass).intNum = gintClass : Class_Renamed(gintClass).strName = o & strH & s
                ' strName1 is the narrow-width form of the full name; strName2 drops strH and
                ' keeps only grade prefix and class part.
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow) : Class_Renamed(gintClass).strName2 = StrConv(o & s, vbNarrow)
                ' A class's intRoom names the room made with it, the next one after gintRoom.
                ' gstrNEN indexes 7 to 9 mark junior-high grades 1 to 3.
                Class_Renamed(gintClass).intRoom = gintRoom + 1 : Class_Renamed(gintClass).intLEN = 1 : Class_Renamed(gintClass).strZoku1 = gstrNEN(6 + i) : Class_Renamed(gintClass).strZoku2 = "" : Class_Renamed(gintClass).strZoku3 = ""

                ' Each class gets exactly one room, so class and room counters advance in step
                ' when both start equal.
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                ReDim Preserve InRoom(gintRoom)
                ReDim Preserve InRoom2(gintRoom)
                System.Windows.Forms.Application.DoEvents()
                Room(gintRoom).intNum = gintRoom : Room(gintRoom).strName = o & strH & s
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow) : Room(gintRoom).strName2 = StrConv(o & s, vbNarrow) : Room(gintRoom).intRoom = gintRoom : Room(gintRoom).intLEN = 1 : Room(gintRoom).strZoku1 = gstrNEN(6 + i) : Room(gintRoom).strZoku2 = "" : Room(gintRoom).strZoku3 = ""

                'OPTION_IN全部=1
                Class_Renamed(gintClass).strsCHOOL = "　中　　　　"
                ' Each record receives its own Clone of the default option set instead of a shared
                ' reference to gintKihon.iNM.
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone
                Room(gintRoom).strsCHOOL = "　中　　　　"
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                'HRoom_OPT_IN全部=1
            Next
        Next
        '****************************
        '****************************
        '**クラス作成
        ReDim Preserve Class_Renamed(gintClass)
        ' Second pass: the high-school grades, labelled from gstrNEN(10) to gstrNEN(12).
        For i = 1 To 3
            o = ""
            '****************************
            If istrN = 1 Then
                ' Unlike the first pass there is no "M" prefix: istrN 1 uses gstrNumNM and both 2
                ' and 3 use gstrNumGN, so istrN = 3 gives gstrNumNM(i) for junior-high but
                ' gstrNumGN(i) here.
                o = gstrNumNM(i)
            End If
            If istrN = 2 Or istrN = 3 Then
                o = gstrNumGN(i)
            End If
            '****************************
            For j = 1 To iCls
                s = ""
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    s = s & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumAB(j)
                End If
                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass)
                ReDim Preserve InClass2(gintClass)
                ReDim Preserve Class_Renamed(gintClass)
                System.Windows.Forms.Application.DoEvents()
                Class_Renamed(gintClass).intNum = gintClass : Class_Renamed(gintClass).strName = o & strH & s
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow) : Class_Renamed(gintClass).strName2 = StrConv(o & s, vbNarrow)
                ' As in the first pass, intRoom points at the room created just below.
                Class_Renamed(gintClass).intRoom = gintRoom + 1 : Class_Renamed(gintClass).intLEN = 1 : Class_Renamed(gintClass).strZoku1 = gstrNEN(9 + i) : Class_Renamed(gintClass).strZoku2 = "" : Class_Renamed(gintClass).strZoku3 = ""

                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                ReDim Preserve InRoom(gintRoom)
                ReDim Preserve InRoom2(gintRoom)
                System.Windows.Forms.Application.DoEvents()
                Room(gintRoom).intNum = gintRoom : Room(gintRoom).strName = o & strH & s
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow) : Room(gintRoom).strName2 = StrConv(o & s, vbNarrow) : Room(gintRoom).intRoom = gintRoom : Room(gintRoom).intLEN = 1 : Room(gintRoom).strZoku1 = gstrNEN(9 + i) : Room(gintRoom).strZoku2 = "" : Room(gintRoom).strZoku3 = ""

                'OPTION_IN全部=1
                Class_Renamed(gintClass).strsCHOOL = "　　高　　　"
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone
                Room(gintRoom).strsCHOOL = "　　高　　　"
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                'HRoom_OPT_IN全部=1
            Next
        Next
        '****************************
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' The control is late-bound, so at run time it must expose Text, SelStart, SelLength and
    ''' SetFocus. Any existing text is fully selected before focus is given; empty text only
    ''' receives focus.
    ''' </summary>
    Sub Text_Sel(ByRef TextA As Object)
        If TextA.Text <> "" Then
            TextA.SelStart = 0
            TextA.SelLength = Len(TextA.Text)
        End If
        TextA.SetFocus()
    End Sub
    ''' <summary>
    ''' Rebuilds placement state from the lesson data and recounts totals: gintKOMA counts slots,
    ''' gintNOKORI unplaced ones, and errJUGYO/errSJUGYO count lessons that cannot be scheduled.
    ''' </summary>
    Sub sJSoutALL()
        Dim e As Short
        Dim i As Short
        Dim j As Short
        Dim SOK As Short
        Dim SOKStop As Short


        AIgogo.errJUGYO = 0
        AIgogo.errSJUGYO = 0
        gintKOMA = 0
        gintNOKORI = 0

        '授業再作成
        If gintJyugyo > 0 Then

            For e = 1 To gintJyugyo
                ' A regular lesson missing any of its four CRLT values counts as an error, gets
                ' the default options back and has every slot's day and period cleared with
                ' intHOPT reset to 10.
                If JUGYO(e).CRLT.intC = 0 Or JUGYO(e).CRLT.intR = 0 Or JUGYO(e).CRLT.intL = 0 Or JUGYO(e).CRLT.intT = 0 Then
                    AIgogo.errJUGYO = AIgogo.errJUGYO + 1
                    If JUGYO(e).JYU.numMAX = 0 Then
                        JUGYO(e).iOPT.iNM = gintKihon.iNM.Clone
                    Else
                        JUGYO(e).iOPT.iNM = gintKihon.iNM.Clone
                        For j = 1 To JUGYO(e).JYU.numMAX
                            JUGYO(e).JYU.intDnum(j) = 0 : JUGYO(e).JYU.intHnum(j) = 0 : JUGYO(e).JYU.intHOPT(j) = 10
                        Next
                    End If
                Else
                    ' A complete lesson with no slots is also counted as an error.
                    If JUGYO(e).JYU.numMAX = 0 Then
                        AIgogo.errJUGYO = AIgogo.errJUGYO + 1
                    Else
                        SOKStop = 0
                        ' An intHOPT of 20 or more marks a fixed slot. Consecutive slots sharing
                        ' one intJnum form a block, and SOKStop makes sJSetKakutei run only for
                        ' the block's first slot; for intJnum 1,1,2 all fixed, it is called for i
                        ' = 1 and i = 3 while gintKOMA rises by 3.
                        For i = 1 To JUGYO(e).JYU.numMAX
                            If 20 <= JUGYO(e).JYU.intHOPT(i) Then
                                If SOKStop <> JUGYO(e).JYU.intJnum(i) Then
                                    AIgogo.sJSetKakutei(e, i, 0, JUGYO(e).JYU.intDnum(i), JUGYO(e).JYU.intHnum(i))
                                End If
                                SOKStop = JUGYO(e).JYU.intJnum(i)
                                gintKOMA = gintKOMA + 1
                            Else
                                ' Unfixed slots lose their placement, but gintKOMA and gintNOKORI
                                ' only grow for slots whose intKnum equals intJnum.
                                JUGYO(e).JYU.intDnum(i) = 0 : JUGYO(e).JYU.intHnum(i) = 0 : SOKStop = JUGYO(e).JYU.intJnum(i)
                                If JUGYO(e).JYU.intKnum(i) = JUGYO(e).JYU.intJnum(i) Then
                                    gintKOMA = gintKOMA + 1 : gintNOKORI = gintNOKORI + 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        End If

        '選択授業再作成
        If gintSJyugyo > 0 Then
            ' A selective group is skipped if any of its CRLT rows is incomplete; each incomplete
            ' row adds one to errSJUGYO, while SOK stays a single flag.
            For j = 1 To gintSJyugyo
                SOK = 0

                If Sentaku(j).intCRLTMAX > 0 Then

                    For e = 1 To Sentaku(j).intCRLTMAX
                        If Sentaku(j).CRLT(e).intC = 0 Or Sentaku(j).CRLT(e).intR = 0 Or Sentaku(j).CRLT(e).intL = 0 Or Sentaku(j).CRLT(e).intT = 0 Then
                            AIgogo.errSJUGYO = AIgogo.errSJUGYO + 1
                            SOK = 1
                        End If
                    Next
                    If SOK = 0 Then
                        If Sentaku(j).JYU.numMAX = 0 Then
                            AIgogo.errSJUGYO = AIgogo.errSJUGYO + 1
                        Else
                            SOKStop = 0
                            For i = 1 To Sentaku(j).JYU.numMAX
                                ' Selective slots use a fixed threshold of 40 rather than the 20
                                ' used for regular lessons.
                                If 40 <= Sentaku(j).JYU.intHOPT(i) Then
                                    If SOKStop <> Sentaku(j).JYU.intJnum(i) Then
                                        AIgogo.sJSetKakutei2(j, i, 0, Sentaku(j).JYU.intDnum(i), Sentaku(j).JYU.intHnum(i))
                                    End If
                                    SOKStop = Sentaku(j).JYU.intJnum(i)
                                    gintKOMA = gintKOMA + 1
                                Else
                                    Sentaku(j).JYU.intDnum(i) = 0 : Sentaku(j).JYU.intHnum(i) = 0 : SOKStop = Sentaku(j).JYU.intJnum(i)
                                    If Sentaku(j).JYU.intKnum(i) = Sentaku(j).JYU.intJnum(i) Then
                                        gintKOMA = gintKOMA + 1 : gintNOKORI = gintNOKORI + 1
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If
        ' Gives the form a chance to refresh once all counting is done.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds AIgogo.NOKORI, a 1-based list of unplaced blocks: selective groups first (Ktype 1),
    ''' regular lessons after (Ktype 0). Each entry records the lesson index, the slot where the
    ''' block starts, intJnum, block length and the CRLT values.
    ''' </summary>
    Sub sJSSETNOKORI()
        Dim e As Short
        Dim i As Short
        Dim j As Short
        Dim hi As Short
        Dim Ci As Short
        Dim Fi As Short
        Dim SOK As Short
        Dim K As Short
        Dim SYURYO As Short
        Dim SOKMAX As Short
        Dim NOKORISJ As Short


        ' Capacity starts at 200 entries and grows in steps of 200; the array is sized SOKMAX + 1,
        ' so index SOKMAX + 1 is still valid.
        SOKMAX = 200
        ReDim AIgogo.NOKORI(SOKMAX + 1)

        '選択授業再作成
        hi = 0
        NOKORISJ = 0
        If gintSJyugyo > 0 Then
            For e = 1 To gintSJyugyo
                Ci = 0
                If Sentaku(e).intCRLTMAX > 0 Then

                    For j = 1 To Sentaku(e).intCRLTMAX
                        If Sentaku(e).CRLT(j).intC = 0 Or Sentaku(e).CRLT(j).intR = 0 Or Sentaku(e).CRLT(j).intL = 0 Or Sentaku(e).CRLT(j).intT = 0 Then
                            Ci = 1
                        End If
                    Next
                    If Ci = 0 Then
                        If Sentaku(e).JYU.numMAX > 0 Then
                            SYURYO = 0
                            For i = 1 To Sentaku(e).JYU.numMAX
                                ' A slot with both day and period zero starts an unplaced block.
                                ' Fi counts every slot of the lesson with the same intJnum,
                                ' wherever it sits, and is used as the block length.
                                If Sentaku(e).JYU.intDnum(i) = 0 And Sentaku(e).JYU.intHnum(i) = 0 Then
                                    SYURYO = Sentaku(e).JYU.intJnum(i)
                                    Fi = 0
                                    For K = 1 To Sentaku(e).JYU.numMAX
                                        If SYURYO = Sentaku(e).JYU.intJnum(K) Then
                                            Fi = Fi + 1
                                        End If
                                    Next
                                    SOK = 0
                                    For j = 1 To Sentaku(e).intCRLTMAX
                                        ' For selective groups one entry is added per CRLT row
                                        ' whose jFlg has "○" at position SYURYO, so a block
                                        ' flagged on three rows adds three entries but raises
                                        ' NOKORISJ at most once through SOK.
                                        If Mid(Sentaku(e).CRLT(j).jFlg, SYURYO, 1) = "○" Then
                                            hi = hi + 1
                                            If SOK = 0 Then
                                                SOK = 1
                                                If Sentaku(e).JYU.intJnum(i) = Sentaku(e).JYU.intKnum(i) Then
                                                    NOKORISJ = NOKORISJ + 1
                                                End If
                                            End If
                                            ' Capacity is checked before each write, so hi never
                                            ' exceeds the array bound.
                                            If hi > SOKMAX Then
                                                SOKMAX = SOKMAX + 200
                                                ReDim Preserve AIgogo.NOKORI(SOKMAX + 1)
                                            End If
                                            ' intJ keeps the CRLT row for selective entries;
                                            ' regular entries store 0.
                                            AIgogo.NOKORI(hi).Ecnt = 0 : AIgogo.NOKORI(hi).Ktype = 1 : AIgogo.NOKORI(hi).intNum = e : AIgogo.NOKORI(hi).intKnum = i : AIgogo.NOKORI(hi).intJnum = SYURYO : AIgogo.NOKORI(hi).intLEN = Fi : AIgogo.NOKORI(hi).intJ = j
                                            AIgogo.NOKORI(hi).intC = Sentaku(e).CRLT(j).intC : AIgogo.NOKORI(hi).intR = Sentaku(e).CRLT(j).intR : AIgogo.NOKORI(hi).intL = Sentaku(e).CRLT(j).intL : AIgogo.NOKORI(hi).intT = Sentaku(e).CRLT(j).intT
                                        End If
                                    Next j
                                    ' Skips the rest of the block: with i = 3 and Fi = 2, i
                                    ' becomes 4 and Next continues at 5.
                                    i = i + Fi - 1
                                End If
                            Next i
                        End If
                    End If
                End If
            Next
        End If

        '授業再作成
        If gintJyugyo > 0 Then
            For j = 1 To gintJyugyo
                ' Regular lessons missing any CRLT value are left out of the list entirely.
                If JUGYO(j).CRLT.intC <> 0 And JUGYO(j).CRLT.intR <> 0 And JUGYO(j).CRLT.intL <> 0 And JUGYO(j).CRLT.intT <> 0 Then

                    If JUGYO(j).JYU.numMAX > 0 Then
                        SYURYO = 0
                        For i = 1 To JUGYO(j).JYU.numMAX
                            If JUGYO(j).JYU.intDnum(i) = 0 And JUGYO(j).JYU.intHnum(i) = 0 Then
                                SYURYO = JUGYO(j).JYU.intJnum(i)
                                Fi = 0
                                For K = 1 To JUGYO(j).JYU.numMAX
                                    If SYURYO = JUGYO(j).JYU.intJnum(K) Then
                                        Fi = Fi + 1
                                    End If
                                Next
                                ' Each unplaced regular block adds exactly one entry.
                                hi = hi + 1
                                If JUGYO(j).JYU.intJnum(i) = JUGYO(j).JYU.intKnum(i) Then
                                    NOKORISJ = NOKORISJ + 1
                                End If
                                If hi > SOKMAX Then
                                    SOKMAX = SOKMAX + 200
                                    ReDim Preserve AIgogo.NOKORI(SOKMAX + 1)
                                End If
                                AIgogo.NOKORI(hi).Ecnt = 0 : AIgogo.NOKORI(hi).Ktype = 0 : AIgogo.NOKORI(hi).intNum = j : AIgogo.NOKORI(hi).intKnum = i : AIgogo.NOKORI(hi).intJnum = SYURYO : AIgogo.NOKORI(hi).intLEN = Fi : AIgogo.NOKORI(hi).intJ = 0
                                AIgogo.NOKORI(hi).intC = JUGYO(j).CRLT.intC : AIgogo.NOKORI(hi).intR = JUGYO(j).CRLT.intR : AIgogo.NOKORI(hi).intL = JUGYO(j).CRLT.intL : AIgogo.NOKORI(hi).intT = JUGYO(j).CRLT.intT
                                i = i + Fi - 1
                            End If
                        Next i
                    End If
                End If
            Next
        End If

        ' Slot 0 holds the entry count rather than an entry, which readers of NOKORI rely on to
        ' bound their loops.
        AIgogo.NOKORI(0).intNum = hi
        ' NOKORISJ counts blocks whose starting slot has intJnum equal to intKnum, across both
        ' lesson kinds.
        gintNOKORISJ = NOKORISJ
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Module
