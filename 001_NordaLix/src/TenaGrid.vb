Option Strict Off
Option Explicit On
''' <summary>
''' Cell drawing shared by the timetable lists frmTenall2 (grid Pic1 and the strip Pic2) and
''' frmTenav2: one teacher, class or room row against one day and period, with the same marks,
''' frames and text lines as the cells of frmTenav3.
''' </summary>
Friend Module TenaGrid

    ''' <summary>
    ''' Draws one cell at x, y of size w by h. crlt is the row kind (4 teacher, 1 class, 2 room, 0
    ''' the header row), id the teacher, class or room, slot the lesson slot of a room row (1
    ''' otherwise), and iW the Narabi column (0 the name column). chk holds the four text-line boxes
    ''' (teacher, subject, lesson ID, room), rmgNum a guide mark from fRGuide, and lastDay the day
    ''' last written in the header row.
    ''' </summary>
    Friend Sub sTenaCell(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal aida As Single, ByVal fnt As Font, _
                         ByVal crlt As Integer, ByVal id As Integer, ByVal slot As Integer, ByVal iW As Integer, ByVal iCol As Integer, _
                         ByVal chk() As CheckBox, ByVal rmgNum As Integer, ByRef lastDay As Integer)
        Const TESENS As Single = 2
        Dim D, Hh, code, hOPT, Knum, Jnum, iSJ, iJJ, iSS, iCC, iRR, iLL, iTT, kk, nth, nDbl, iLcnt As Integer
        Dim ldy As Single
        Dim s As String
        Dim inI As tblINDH, in2 As tblINDH2
        Dim t As TENAOSI.tblTEIAN, hy As AIgogo.tblHYOUKA

        D = intNarabiD(iW) : Hh = intNarabiH(iW)
        If iW = 0 Or crlt = 0 Then
            ' Header row, name column and corner are grey cells with their labels.
            PRFLMaker(GRP, x, y, x + w - aida, y + h - aida, RGB(240, 240, 240))
            PRLNMaker(GRP, x, y, x + w - aida, y + h - aida, QBColor(8), TESENS)
            If crlt = 0 And iW > 0 Then
                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(D, Hh) > 0 Then POLNMaker(GRP, x, y, x + w + aida, y + h, RGB(255, 0, 0), TESENS)
                ' A band view (gintOBIFLG above 0) shows band numbers and 帯 for the day.
                PSTRMaker(x + aida * 2, y + h / 2, fnt, Color.Black, GRP, If(prin.gintOBIFLG <= 0, gstrHour(Hh), Trim(Str(prin.gintobiNum(D, Hh)))))
                ' The day is written on its first period, in the first column, or where it changes.
                If Hh = 1 Or iCol = 1 Or D <> lastDay Then
                    PSTRMaker(x + aida * 2, y + aida, fnt, Color.Black, GRP, If(prin.gintOBIFLG <= 0, gstrDay(D), "帯"))
                    lastDay = D
                End If
            ElseIf iW = 0 And crlt = 4 Then
                If gintTeachMASK > 0 And Teach(id).optMASK = 1 Then POLNMaker(GRP, x + w + aida, y, x, y + h, RGB(255, 0, 0), TESENS)
                PSTRMaker(x + aida, y + aida, fnt, fOleColor(gintTColorFlg, Teach(id).lngColor), GRP, Trim(Teach(id).strName))
            ElseIf iW = 0 And crlt = 1 Then
                If gintClassMASK > 0 And Class_Renamed(id).optMASK = 1 Then POLNMaker(GRP, x + w + aida, y + h / 2, x, y + h / 2, RGB(255, 0, 0), TESENS)
                PSTRMaker(x + aida / 2, y + aida, fnt, fOleColor(gintCColorFlg, Class_Renamed(id).lngColor), GRP, Trim(Class_Renamed(id).strName))
            ElseIf iW = 0 And crlt = 2 Then
                ' A room with several places has one row per place, numbered after the name.
                s = Trim(Room(id).strName) & If(Room(id).intLEN > 1, "(" & slot & ")", "")
                PSTRMaker(x + aida / 2, y + aida, fnt, fOleColor(gintRColorFlg, Room(id).lngColor), GRP, s)
            End If
            Exit Sub
        End If

        ' The row's own option code for the slot. Codes 1, 9 and 57 with a placed piece take the
        ' piece's kind instead, and its class, room, subject and teacher.
        Select Case crlt
            Case 4 : code = Teach(id).iOPT.iNM(D, Hh) : inI = InTeach(id).DDHH(D, Hh) : in2 = InTeach2(id).DDHH(D, Hh)
            Case 1 : code = Class_Renamed(id).iOPT.iNM(D, Hh) : inI = InClass(id).DDHH(D, Hh) : in2 = InClass2(id).DDHH(D, Hh)
            Case Else : code = Room(id).iOPT.iNM(D, Hh) : inI = InRoom(id).DDHH(D, Hh) : in2 = InRoom2(id).DDHH(D, Hh)
        End Select
        If (code = 1 Or code = 9 Or code = 57) AndAlso in2.intHOPT(slot) > 0 Then
            hOPT = in2.intHOPT(slot)
            code = hOPT
            nDbl = inI.intNum(0)
            Knum = inI.intKnum(slot)
            Jnum = in2.intJnum(slot)
            Select Case hOPT
                Case 10 To 13, 20 To 23
                    iSJ = 1
                    iJJ = inI.intNum(slot)
                    iCC = JUGYO(iJJ).CRLT.intC : iRR = JUGYO(iJJ).CRLT.intR : iLL = JUGYO(iJJ).CRLT.intL : iTT = JUGYO(iJJ).CRLT.intT
                Case 30 To 33, 40 To 43
                    iSJ = 2
                    iSS = inI.intNum(slot)
                    ' In a room slot the same elective can fill several places; the n-th place
                    ' takes the n-th entry for this room.
                    nth = 0
                    For kk = 1 To slot
                        If inI.intNum(kk) = iSS Then nth = nth + 1
                    Next kk
                    For kk = 1 To Sentaku(iSS).intCRLTMAX
                        With Sentaku(iSS).CRLT(kk)
                            If Mid(New String(.jFlg), Knum, 1) = "○" And ((crlt = 4 And .intT = id) Or (crlt = 1 And .intC = id) Or (crlt = 2 And .intR = id)) Then
                                nth = nth - 1
                                If nth <= 0 Then Exit For
                            End If
                        End With
                    Next kk
                    If kk > Sentaku(iSS).intCRLTMAX Then kk = Sentaku(iSS).intCRLTMAX
                    iCC = Sentaku(iSS).CRLT(kk).intC : iRR = Sentaku(iSS).CRLT(kk).intR : iLL = Sentaku(iSS).CRLT(kk).intL : iTT = Sentaku(iSS).CRLT(kk).intT
            End Select
            t.intDDD = D : t.intDHH = Hh : t.intJnum = Jnum : t.intKnum = Knum : t.intLEN = 1 : t.intSJ = iSJ
            t.intNum = If(iSJ = 2, iSS, iJJ)
            If iSJ = 1 Then AIgogo.fWatchJ(t, hy) Else If iSJ = 2 Then AIgogo.fWatchS(t, hy)
        End If

        ' A new day starts with a black bar on the left edge of its first period.
        If Hh = 1 And D > 1 Then POLNMaker(GRP, x - 2, y, x - 2, y + h, RGB(0, 0, 0), TESENS)
        PRcaMaker(ClsO(fTenaSymbol(code)), GRP, x, y, w + aida * 0.85, h)
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(D, Hh) > 0 Then POLNMaker(GRP, x, y, x + w + aida, y + h, RGB(255, 0, 0), TESENS)
        ' Even days are framed white and odd days black, so neighbouring days read as bands.
        PRLNMaker(GRP, x, y, x + w, y + h, If(D Mod 2 = 0, RGB(255, 255, 255), RGB(0, 0, 0)), TESENS)
        If fTeachMASKCheck(t.intNum, hOPT, Knum) Or (crlt = 4 And gintTeachMASK > 0 And Teach(id).optMASK > 0) Then POLNMaker(GRP, x + w + aida, y, x, y + h, RGB(255, 0, 0), TESENS)
        If fClassMASKCheck(t.intNum, hOPT, Knum) Or fLessonMASKCheck(t.intNum, hOPT, Knum) Or (crlt = 1 And gintClassMASK > 0 And Class_Renamed(id).optMASK > 0) Then
            POLNMaker(GRP, x + w + aida, y + h / 2, x, y + h / 2, RGB(255, 0, 0), TESENS)
        End If
        If t.intNum > 0 Then
            If ItteModosi.gintItteView > 0 AndAlso ItteModosi.sItteModosiTZN(iSJ, t.intNum, 0, D, Hh) > 0 Then PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, RGB(0, 0, 255), TESENS)
            If gintJOHOV = 0 And hy.StatFLG >= 4 And hy.StatFLG <= 9 Then
                PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, If(hy.StatFLG <= 6, RGB(240, 200, 0), RGB(255, 10, 0)), TESENS)
            End If
            ' Pieces of the lesson being dragged are framed pink.
            If TeDDS.sJJ = t.intNum And TeDDS.sSJ = iSJ Then PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, RGB(250, 100, 250), TESENS)
        End If

        ' On the row of the dragged lesson each slot gets the mark of what a move there would do;
        ' the slot it comes from gets a black frame. Other rows show the guide of fRGuide.
        If TeDDS.sJJ <> 0 And ((crlt = 4 And TeDDS.sTT = id) Or (crlt = 1 And TeDDS.sCC = id) Or (crlt = 2 And TeDDS.sRR = id)) Then
            If D = TeDDS.sDD And Hh = TeDDS.sHH Then
                PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, RGB(0, 0, 0), TESENS)
            Else
                PRcaMaker(ClsO(fTenaGuide(D, Hh)), GRP, x + w / 2 + aida / 2, y + h / 2, (w + aida) / 2 - 1, h / 2)
            End If
        ElseIf rmgNum > 0 Then
            PRcaMaker(ClsO(rmgNum), GRP, x + w / 2 + aida / 2, y + h / 2, (w + aida) / 2 - 1, h / 2)
        End If

        ' Text lines, one Ydiff / iLcnt apart, in the order teacher, subject, room, lesson ID. A
        ' teacher row shows the class on the first line and a room row the class on the room line.
        For kk = 0 To 3
            If chk(kk).CheckState = CheckState.Checked Then iLcnt = iLcnt + 1
        Next kk
        If iSJ > 0 And iLcnt > 0 Then
            If chk(0).CheckState = CheckState.Checked Then
                If crlt = 4 Then
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintCColorFlg, Class_Renamed(iCC).lngColor), GRP, Trim(Class_Renamed(iCC).strName))
                Else
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintTColorFlg, Teach(iTT).lngColor), GRP, Trim(Teach(iTT).strName))
                End If
                ldy = CInt(ldy + h / iLcnt)
            End If
            If chk(1).CheckState = CheckState.Checked Then
                If iSJ = 2 Then
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintSColorFlg, Sentaku(iSS).lngColor), GRP, fstrSSName(iSS, Jnum, If(crlt = 4, iTT, 0), If(crlt = 4, 0, iCC), 0))
                Else
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintLColorFlg, Lesson(iLL).lngColor), GRP, Trim(Lesson(iLL).strName))
                End If
                ldy = CInt(ldy + h / iLcnt)
            End If
            If chk(3).CheckState = CheckState.Checked Then
                If crlt = 2 Then
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintCColorFlg, Class_Renamed(iCC).lngColor), GRP, Trim(Class_Renamed(iCC).strName))
                Else
                    PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, fOleColor(gintRColorFlg, Room(iRR).lngColor), GRP, Trim(Room(iRR).strName))
                End If
                ldy = CInt(ldy + h / iLcnt)
            End If
            If chk(2).CheckState = CheckState.Checked Then
                ' gintJColorFlg 1 to 4 take the class, room, subject or teacher colour, 0 black,
                ' and any other value the lesson's own.
                Select Case gintJColorFlg
                    Case 0 : kk = 0
                    Case 1 : kk = Class_Renamed(iCC).lngColor
                    Case 2 : kk = Room(iRR).lngColor
                    Case 3 : kk = Lesson(iLL).lngColor
                    Case 4 : kk = Teach(iTT).lngColor
                    Case Else : kk = If(iSJ = 2, Sentaku(iSS).lngColor, JUGYO(iJJ).lngColor)
                End Select
                s = If(iSJ = 2, Trim(Sentaku(iSS).JName(nthEntry(iSS, iCC, iRR, iLL, iTT))), Trim(JUGYO(iJJ).strName))
                PSTRMaker(x + aida / 2, y + aida / 2 + ldy, fnt, ColorTranslator.FromOle(kk), GRP, s)
            End If
        End If

        ' A lesson with a class but no teacher or no room gets a black inner frame.
        If iCC <> 0 And (iTT = 0 Or iRR = 0) Then PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, RGB(0, 0, 0), TESENS)
        ' Several pieces in one slot: black bars on two edges and their count (* above 9).
        If nDbl > 1 And gintOPTDBLV = 1 Then
            PRFLMaker(GRP, x + w - aida * 2, y, x + w + aida, y + h, RGB(0, 0, 0))
            PRFLMaker(GRP, x, y + h - aida * 2, x + w - aida, y + h, RGB(0, 0, 0))
            PSTRMaker(x + w + aida / 2 - h / Math.Max(iLcnt, 1), y + aida / 2, fnt, Color.Black, GRP, If(nDbl > 9, "*", Str(nDbl)))
        End If
        If TeBlue.sJJ <> 0 And TeBlue.sJJ = t.intNum And TeBlue.sSJ = iSJ And TeBlue.sjNUM = Jnum Then
            PRLNMaker(GRP, x, y, x + w - TESENS, y + h - TESENS, RGB(0, 0, 255), TESENS)
        End If
    End Sub

    ''' <summary>
    ''' The ClsO picture of a stored code: 10, 20, 30 and 40 give 2, 6, 3 and 4, the codes 1 to 3
    ''' after them give 58, 62, 59 and 60, 90 and 91 give 41 and 99 gives 49; others stay.
    ''' </summary>
    Friend Function fTenaSymbol(ByVal code As Integer) As Integer
        Select Case code
            Case 10 : Return 2
            Case 11 To 13 : Return 58
            Case 20 : Return 6
            Case 21 To 23 : Return 62
            Case 30 : Return 3
            Case 31 To 33 : Return 59
            Case 40 : Return 4
            Case 41 To 43 : Return 60
            Case 90, 91 : Return 41
            Case 99 : Return 49
        End Select
        If code < 0 Or code > 63 Then Return 0
        Return code
    End Function

    ''' <summary>
    ''' The mark for a move of the dragged lesson to day D, period Hh, read from TenaARI as sTeianGO
    ''' left it. Outside proposal modes 2 and 5 a code 24 turns into 21 in TenaARI itself.
    ''' </summary>
    Friend Function fTenaGuide(ByVal D As Integer, ByVal Hh As Integer) As Integer
        Dim modeProp As Boolean = (TeachTeNaMode = 2 Or TeachTeNaMode = 5)
        Select Case TenaARI.iNM(D, Hh)
            Case 0 : Return 10
            Case 10, 11 : Return 33
            Case 20, 22 : Return If(modeProp, 18, 26)
            Case 21 : Return 25
            Case 24
                If modeProp Then Return 22
                TenaARI.iNM(D, Hh) = 21
                Return 25
            Case 25 : Return 6
            Case 27 : Return If(modeProp And gintOSIDASI = 0, 18, 3)
            Case 35 : Return 35
            Case 30 To 40, 42 : Return 34
            Case 51 To 54 : Return 24
            Case 62, 63 : Return 5
            Case 99 : Return 0
        End Select
        If TenaARI.iNM(D, Hh) < 0 Or TenaARI.iNM(D, Hh) > 63 Then Return 0
        Return TenaARI.iNM(D, Hh)
    End Function

    ''' <summary>
    ''' The CRLT entry of elective SS with this class, room, subject and teacher (the first one
    ''' when none fits), whose JName names the piece.
    ''' </summary>
    Private Function nthEntry(ByVal SS As Integer, ByVal CC As Integer, ByVal RR As Integer, ByVal LL As Integer, ByVal TT As Integer) As Integer
        Dim k As Integer
        For k = 1 To Sentaku(SS).intCRLTMAX
            With Sentaku(SS).CRLT(k)
                If .intC = CC And .intR = RR And .intL = LL And .intT = TT Then Return k
            End With
        Next k
        Return 1
    End Function

    ''' <summary>
    ''' Opens the detail windows for a lesson double-clicked in a list: the teacher's (先生の
    ''' 詳細), and with linked display (gintRENDO = 1) also the class's and the room's. The first
    ''' open window of a kind is switched to the number and repainted, later ones showing that
    ''' number are closed, and a new window opens when none is open.
    ''' </summary>
    Friend Sub sTenaDetailShow(ByVal TT As Integer, ByVal CC As Integer, ByVal RR As Integer)
        If gintRENDO = 1 And CC > 0 And CC <= gintClass Then gintCNO = CC : sDetailKind("frmClassS", "lblClass", CC)
        If gintRENDO = 1 And RR > 0 And RR <= gintRoom Then gintRNO = RR : sDetailKind("frmRoomS", "lblRoom", RR)
        If TT > 0 And TT <= gintTeach Then
            gintTNO = TT
            Teach(TT).iLock = 1
            sDetailKind("frmTeachS", "LblTeach", TT)
        End If
    End Sub

    Private Sub sDetailKind(ByVal kind As String, ByVal lbl As String, ByVal no As Integer)
        Dim myFrm As Object
        Dim used As Boolean = False
        For Each myFrm In mdi2019.MdiChildren
            If myFrm.Name = kind Then
                If Not used Then
                    myFrm.Show()
                    myFrm.WindowState = FormWindowState.Normal
                    CallByName(myFrm, lbl, CallType.Get).Text = Str(no)
                    CallByName(myFrm, kind & "_Paint", CallType.Method, myFrm)
                    myFrm.BringToFront()
                    used = True
                ElseIf Val(CallByName(myFrm, lbl, CallType.Get).Text) = no Then
                    myFrm.Close()
                End If
            End If
        Next myFrm
        If Not used Then
            Select Case kind
                Case "frmTeachS" : myFrm = New frmTeachS
                Case "frmClassS" : myFrm = New frmClassS
                Case Else : myFrm = New frmRoomS
            End Select
            myFrm.Show()
            myFrm.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Black while the colour flag is 0, otherwise the item's own OLE colour.
    ''' </summary>
    Private Function fOleColor(ByVal flag As Integer, ByVal lngColor As Integer) As Color
        If flag = 0 Then Return Color.Black
        Return ColorTranslator.FromOle(lngColor)
    End Function
End Module
