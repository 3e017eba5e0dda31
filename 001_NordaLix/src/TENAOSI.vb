Module TENAOSI
    Public TenaAflg As Integer
    Public TeDDS As TenaDDS, TeDDD As TenaDDS, TeMigi As TenaDDS, TeBlue As TenaDDS

    ''' <summary>
    ''' TenatblV is used from index 1 with TenatblVCnt as its last filled index; sTenatblV sorts it
    ''' by crltV then crltNumV and drops repeats, and TenatblReDim resizes it while keeping its
    ''' contents.
    ''' </summary>
    Public TenatblV() As TenaTBL, TenatblVCnt As Integer
    Public TenatblVI() As TenaTBL, TenatblVICnt As Integer

    ''' <summary>
    ''' TeNAMAX is the last filled index of TeNA and TeNaDIM the bound it was last grown to;
    ''' TeAnnMAX numbers proposals and TeAnnEDA numbers branches inside one, and sTeianINC stamps
    ''' both on each new entry. An entry is removed only by stepping TeNAMAX back, so old data can
    ''' remain in the slots above it.
    ''' </summary>
    Public TeNAMAX As Integer, TeNaDIM As Integer, TeAnnMAX As Integer, TeAnnEDA As Integer
    ''' <summary>
    ''' Proposal list, used from index 1. Each entry is a copy of the moving piece with its target
    ''' period added in intDDD and intDHH; entries added by deeper recursion come right after their
    ''' parent proposal, so a proposal and its branches form one run of the list.
    ''' </summary>
    Public TeNA() As tblTEIAN
    ''' <summary>
    ''' Current recursion depth of the search, 1 at the top; every caller raises it before calling
    ''' sTeianGO2 and lowers it afterwards. It indexes TELVL and is written into each new entry's
    ''' intLeveL.
    ''' </summary>
    Public TenaLEVEL As Integer
    Public TenaLV(96) As tblTEIAN
    ''' <summary>
    ''' Copy of the newest TeNA entry at each level, written by sTeianINC. The loop checks compare
    ''' TELVL at the current level with every lower level and give up when the same intSJ and intNum
    ''' is already being moved higher up the chain. Indices run from 0 to 50.
    ''' </summary>
    Public TELVL(50) As tblTEIAN
    ''' <summary>
    ''' Filled by subRSel from index 1 with gintTeTableMAX as the count; it is grown one slot at a
    ''' time when more than 10 entries are needed.
    ''' </summary>
    Public TeTable(10) As tblTEIAN
    ''' <summary>
    ''' Stack of pieces lifted out together by the batch branch of sTeianGO2. Pushes store at
    ''' STKTEIAN(STKTEIAN(0).intNum), so element 0 doubles as a counter next to iSTKCNT, and the
    ''' free-period branch reads the top through iSTKCNT.
    ''' </summary>
    Public STKTEIAN(100) As tblTEIAN

    ''' <summary>
    ''' subRSel reads entry iOSI of TeOSI for a room (intRR) and a source day and hour (intSDD,
    ''' intSHH).
    ''' </summary>
    Public TeOSI() As tblTEIAN, TeOSIMAX As Integer
    Public TeSU(,) As Integer, nowSJ As Integer, nowJJSS As Integer
    ''' <summary>
    ''' TeachTeNaMode 1 makes sMakeGO lift the piece out of its source period before checking and
    ''' put it back at the end; any value other than 2 lets sTeianGO2 retune gintSIKO at level 2.
    ''' </summary>
    Public TEACHTeNA As tblTEIAN, TeachTeNaMode As Integer
    Public TenaARI As tbl1416
    Public TenaSJ As Integer, tenaNUM As Integer, tenaJnum As Integer, tenaKnum As Integer, tenaLen As Integer
    Public TenaDD As Integer, TenaHH As Integer
    ''' <summary>
    ''' gintTeTableMAX counts the TeTable entries built by subRSel, and gintiOSI records which TeOSI
    ''' entry was listed; both are set before the room dialog opens.
    ''' </summary>
    Public gintTeTableMAX As Integer, gintiOSI As Integer

    ''' <summary>
    ''' Period lists built by TenaTBLMake and TenaTBLMakeS, used from index 1; element 0 stores the
    ''' number of entries in both DDx and HHx.
    ''' </summary>
    Public TenaTBL1() As tblJIKAN, TenaTBL2() As tblJIKAN
    ''' <summary>
    ''' Day by hour table of positions; it starts as the identity (DD, HH) and is then shuffled by
    ''' swaps between usable periods only, so reading it at every usable slot yields each usable
    ''' period once.
    ''' </summary>
    Public RndDHtbl(,) As tblJIKAN
    Public iTenaTBL1 As Integer, iTenaTBL2 As Integer
    ''' <summary>
    ''' Working copies of gintKihon in which every period whose value is not 1 or 9 is set to 0;
    ''' Tenawk2 also loses each period as it is written into TenaTBL2, so its remaining positive
    ''' cells are the periods still to list.
    ''' </summary>
    Public TenaWK1 As tbl1416, Tenawk2 As tbl1416
    '--------TeianCalcLevel 0 Round-------------+
    Public iTeianCNT As Integer ' TeianCalc00用イテレーション数
    ''' <summary>
    ''' Counts free-period proposals recorded by sTeianGO2 while nothing is stacked; it is reset for
    ''' each period of a level-2 scan and compared with 1 + gintSIKO / 10 + gintTEIAN * 10 to stop
    ''' deeper levels.
    ''' </summary>
    Public wkTeianCNT As Integer
    Public gintTeianCNT As Integer ' 立案 リミット数カウント
    Public gintTeianCNT2 As Integer ' 立案再帰コール リミット数カウント
    ''' <summary>
    ''' sTeianGO2 sets gintSIKO back to this value, or to this value plus 2, when gintNOKORI is
    ''' small, and compares gintSIKO with it when stacked pieces are placed.
    ''' </summary>
    Public giSikoBAK As Integer
    ''' <summary>
    ''' Compared with gintTeianCNT in the depth limit of sTeianGO2; once gintTeianCNT is larger the
    ''' limit drops by 3 more.
    ''' </summary>
    Public gintDD As Integer

    Public iSTKCNT As Integer ' tblSTKL用カウンタ
    ''' <summary>
    ''' One proposal or piece reference. intSJ 1 selects JUGYO(intNum) and 2 selects
    ''' Sentaku(intNum); intLEN is the number of JYU entries sharing intJnum, as sTeiLenSet counts
    ''' it. Calls into AIgogo use the hour plus intJnum - intKnum: with intJnum 3, intKnum 2 and
    ''' period 4 the hour passed is 5.
    ''' </summary>
    Structure tblTEIAN '   立案の構造体
        ''' <summary>
        ''' Proposal number, taken from TeAnnMAX by sTeianINC and shifted by sTeianGO so numbers
        ''' stay distinct across its whole scan.
        ''' </summary>
        Dim intTEIAN As Integer
        Dim intEDABAN As Integer '   通番（すなわち何番目の枝か）
        Dim intSJ As Integer '授業か選択授業かの判定
        Dim intNum As Integer '授業か選択講座の番号
        Dim intJnum As Integer '授業か選択講座のコマ番号
        Dim intKnum As Integer '授業か選択講座の基準となったコマ
        Dim intLEN As Integer '授業か選択講座のコマ連結数
        Dim intSDD As Integer '授業時間的移動時の元日時
        Dim intSHH As Integer '授業時間的移動時の元日時
        Dim intDDD As Integer '授業時間的移動時の先日時
        Dim intDHH As Integer '授業時間的移動時の先日時
        Dim intLeveL As Integer '再帰計算レベル（何度目の再帰か）
        ''' <summary>
        ''' subRSel stores the room's intLEN here and the room index in intRR.
        ''' </summary>
        Dim intRSel As Integer
        Dim intRR As Integer ' Force Room

        ''' <summary>
        ''' Returns a field-by-field copy; every field is an Integer, so the copy shares nothing
        ''' with the original.
        ''' </summary>
        Public Function Clones() As tblTEIAN
            Return DirectCast(MemberwiseClone(), tblTEIAN)
        End Function

        ''' <summary>
        ''' True only when every one of the fourteen fields is zero; a record with any field set,
        ''' even only intLeveL, is not empty.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            If intTEIAN = 0 AndAlso intEDABAN = 0 AndAlso intSJ = 0 AndAlso
                intNum = 0 AndAlso intJnum = 0 AndAlso intKnum = 0 AndAlso
                intLEN = 0 AndAlso intSDD = 0 AndAlso intSHH = 0 AndAlso
                intDDD = 0 AndAlso intDHH = 0 AndAlso intLeveL = 0 AndAlso
                intRSel = 0 AndAlso intRR = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' True when the source day and hour are both zero, the state in which sJchange and
        ''' sSchange build their check records.
        ''' </summary>
        Public Function IsLikeNokori() As Boolean
            If intSDD = 0 AndAlso intSHH = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' True when the source fields are not negative, iDD is the source day and IHT falls inside
        ''' the jLen periods starting at the source hour. With intSDD 2, intSHH 3 and jLen 2, day 2
        ''' hours 3 and 4 give True and hour 5 gives False.
        ''' </summary>
        Public Function IsThis62(jLen As Integer, IHT As Integer, iDD As Integer) As Boolean
            Return ((intSDD >= 0) AndAlso (intSHH >= 0) AndAlso
                        (iDD = intSDD) AndAlso
                        ((intSHH <= IHT) AndAlso (IHT <= (intSHH + jLen - 1))))
        End Function
    End Structure

    ''' <summary>
    ''' Module-level wrapper that returns target.Clones(), a full copy.
    ''' </summary>
    Function TenaDDSClones(ByVal target As TenaDDS) As TenaDDS
        Return target.Clones
    End Function
    ''' <summary>
    ''' Working record for one CRLT assignment: sCC, sRR, sLL and sTT hold the class, room, lesson
    ''' and teacher indices copied from a CRLT, sSJ is 1 or 2 for the source array, sJJ the index in
    ''' it and JNO the Sentaku CRLT row.
    ''' </summary>
    Structure TenaDDS
        Dim sHH As Integer
        Dim sDD As Integer
        Dim sSJ As Integer
        Dim sJJ As Integer
        Dim sjNUM As Integer
        Dim sKnum As Integer
        Dim sLEN As Integer
        Dim sTC As Integer
        Dim sTT As Integer
        Dim sCC As Integer
        Dim sLL As Integer
        Dim sRR As Integer
        Dim sRk As Integer
        Dim sOPT As Integer
        Dim Shift As Integer
        Dim JNO As Integer
        Dim sCRLT As Integer
        ''' <summary>
        ''' Returns a full copy; all fields are Integer.
        ''' </summary>
        Public Function Clones() As TenaDDS
            Return DirectCast(MemberwiseClone, TenaDDS)
        End Function

        ''' <summary>
        ''' Only the four CRLT indices are tested; sSJ, sJJ and the other fields may be set while
        ''' this still returns True.
        ''' </summary>
        Public Function CRLTisEmpty() As Boolean
            '選択すべき要素をもっていない＝空っぽならTRUE
            If sCC = 0 AndAlso sRR = 0 AndAlso sLL = 0 AndAlso sTT = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' sRk may be 0 or 1 because sTeTCRTClear leaves it at 1 after clearing. sHH, sDD, sSJ,
        ''' sjNUM, sKnum, sLEN and JNO are not tested, so a record that still holds a position
        ''' counts as cleared.
        ''' </summary>
        Public Function IsCleared() As Boolean
            If sJJ = 0 AndAlso sCC = 0 AndAlso sTT = 0 AndAlso sRR = 0 AndAlso sLL = 0 AndAlso
                (sRk = 1 OrElse sRk = 0) AndAlso
               sTC = 0 AndAlso sOPT = 0 AndAlso Shift = 0 AndAlso sCRLT = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Structure
    ''' <summary>
    ''' Assigning Nothing to a structure sets every field to zero; sRk is then set to 1, which
    ''' IsCleared accepts.
    ''' </summary>
    Sub sTeTCRTClear(ByRef TeD As TenaDDS)
        TeD = Nothing
        TeD.sRk = 1
    End Sub
    ''' <summary>
    ''' TeD.sJJ must already hold the JUGYO index; the four CRLT indices are copied from that piece
    ''' and sSJ marks the source as JUGYO.
    ''' </summary>
    Sub sTeJJCRSTSet(ByRef TeD As TenaDDS)
        TeD.sCC = JUGYO(TeD.sJJ).CRLT.intC
        TeD.sRR = JUGYO(TeD.sJJ).CRLT.intR
        TeD.sRk = 1
        TeD.sLL = JUGYO(TeD.sJJ).CRLT.intL
        TeD.sTT = JUGYO(TeD.sJJ).CRLT.intT
        TeD.sSJ = 1
    End Sub
    ''' <summary>
    ''' Like sTeJJCRSTSet but for row X of Sentaku(sJJ); JNO keeps X so the row can be found again,
    ''' and sSJ is 2.
    ''' </summary>
    Sub sTeSSCRSTSet(ByRef TeD As TenaDDS, ByRef X As Integer)
        TeD.sCC = Sentaku(TeD.sJJ).CRLT(X).intC
        TeD.sRR = Sentaku(TeD.sJJ).CRLT(X).intR
        TeD.sLL = Sentaku(TeD.sJJ).CRLT(X).intL
        TeD.sTT = Sentaku(TeD.sJJ).CRLT(X).intT
        TeD.sRk = 1
        TeD.JNO = X
        TeD.sSJ = 2
    End Sub

    ''' <summary>
    ''' A day and hour pair; DDx holds the day and HHx the hour in TenaTBL1, TenaTBL2 and RndDHtbl.
    ''' </summary>
    Structure tblJIKAN
        Dim DDx As Integer
        Dim HHx As Integer
        Public Function Clones() As tblJIKAN
            Return DirectCast(MemberwiseClone(), tblJIKAN)
        End Function
    End Structure

    ''' <summary>
    ''' Returns 1 when, over CRLT rows 0 to intCRLTMAX, some row's class, some row's room, some
    ''' row's lesson and some row's teacher have FLG 1 in the gintSEL tables; the four hits may come
    ''' from different rows. Otherwise the initial 0 stands. Row 0 is part of the scan.
    ''' </summary>
    Function fSMatch(ByRef SS As Integer) As Integer
        Dim i As Integer, kFLGC As Integer, kFLGL As Integer, kFLGT As Integer, kFLGR As Integer
        fSMatch = 0
        kFLGC = 0
        kFLGL = 0
        kFLGT = 0
        kFLGR = 0
        For i = 0 To Sentaku(SS).intCRLTMAX
            If gintSELClass(Sentaku(SS).CRLT(i).intC).FLG = 1 Then kFLGC = 1
            If gintSELRoom(Sentaku(SS).CRLT(i).intR).FLG = 1 Then kFLGR = 1
            If gintSELLesson(Sentaku(SS).CRLT(i).intL).FLG = 1 Then kFLGL = 1
            If gintSELTeach(Sentaku(SS).CRLT(i).intT).FLG = 1 Then kFLGT = 1
        Next i
        If kFLGC > 0 And kFLGR > 0 And kFLGL > 0 And kFLGT > 0 Then
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Returns 1 only when the single CRLT of the piece has FLG 1 for its class, lesson, room and
    ''' teacher at once; the non-short-circuit And evaluates all four lookups.
    ''' </summary>
    Function fJMatch(ByRef JJ As Integer) As Integer
        fJMatch = 0
        If gintSELClass(JUGYO(JJ).CRLT.intC).FLG = 1 And
             gintSELLesson(JUGYO(JJ).CRLT.intL).FLG = 1 And
             gintSELRoom(JUGYO(JJ).CRLT.intR).FLG = 1 And
             gintSELTeach(JUGYO(JJ).CRLT.intT).FLG = 1 Then
            Return 1
        End If
    End Function


    ''' <summary>
    ''' Marks entries 1 to Imax with FLG 1 and stores the count in entry 0; Imax arrives as Object
    ''' and goes through CShort, so it must convert to a Short.
    ''' </summary>
    Sub sFILFLG(ByRef WkprnTBL() As prin.tprnTBL, ByRef Imax As Object)
        Dim i As Integer
        For i = 1 To CShort(Imax)
            WkprnTBL(i).FLG = 1
        Next i
        WkprnTBL(0).iNum = CShort(Imax)
    End Sub
    ''' <summary>
    ''' Reassigns the class (cCRLT 1), room (2), lesson (3) or teacher (4) of JUGYO(JJ) to iDe and
    ''' re-places its periods under the new identity. WkJyugyo(0) keeps the CRLT before the change
    ''' and WkJyugyo(2) the one after; for each run start the old CRLT is put back so the run is
    ''' taken out as it was registered, then the new one returns and fChkJ decides whether the run
    ''' can stay at the same period. iSo only serves to detect a change to the same value.
    ''' </summary>
    Sub sJchange(ByRef JJ As Integer, ByRef cCRLT As Integer, ByRef iSo As Integer, ByRef iDe As Integer)
        Dim j As Integer, K As Integer, L As Integer, M As Integer, N As Integer
        Dim tblINDH As New tbl1416(True)
        Dim TeDD As TENAOSI.tblTEIAN
        Dim WkJyugyo(2) As tblJYUGYO
        WkJyugyo(0) = New tblJYUGYO(True)
        WkJyugyo(1) = New tblJYUGYO(True)
        WkJyugyo(2) = New tblJYUGYO(True)
        ' Nothing changes when the target equals the source, and negative indices are rejected
        ' before they could index the tables.
        If iSo = iDe Or iSo < 0 Or iDe < 0 Then
            Exit Sub
        End If
        ' Snapshot of the piece before any change; its CRLT is what the current placement was
        ' registered under.
        WkJyugyo(0) = tJYUGYOClones(JUGYO(JJ))

        Select Case cCRLT
            Case 1 'Class
                ' When the class and room names match after trimming, the room follows the class:
                ' the new class's name is searched among rooms 1 to gintRoom, else the room with
                ' the class's own index is used if it exists, else 0. Example: new class 3 whose
                ' name matches room 5 gives room 5; with no match and gintRoom 10 it gives room 3;
                ' with gintRoom 2 it gives 0.
                If Trim(Class_Renamed(JUGYO(JJ).CRLT.intC).strName) = Trim(Room(JUGYO(JJ).CRLT.intR).strName) Then
                    '教室名と講座名と教室名が同じ場合はペアリングし、教室名を変更する
                    JUGYO(JJ).CRLT.intC = iDe
                    Dim WkRR As Integer = 0
                    For L = 1 To gintRoom
                        If Trim(Class_Renamed(JUGYO(JJ).CRLT.intC).strName) = Trim(Room(L).strName) Then
                            WkRR = L
                            Exit For
                        End If
                    Next L
                    If WkRR = 0 And JUGYO(JJ).CRLT.intC <= gintRoom Then
                        WkRR = JUGYO(JJ).CRLT.intC
                    End If
                    JUGYO(JJ).CRLT.intR = WkRR
                Else
                    JUGYO(JJ).CRLT.intC = iDe
                End If
            Case 2 'Room
                JUGYO(JJ).CRLT.intR = iDe
            Case 3 'Lesson
                ' If the old lesson's paired room is the piece's room, the room moves to the new
                ' lesson's intRoom; a new lesson with intRoom 0 leaves the room unchanged. The
                ' lesson index itself changes in both cases.
                If Lesson(JUGYO(JJ).CRLT.intL).intRoom = JUGYO(JJ).CRLT.intR Then
                    '講座名称と教室名がペアの場合、講座移動後も内在する教室に変更する
                    If Lesson(iDe).intRoom = 0 Then
                        'ただし、ペアリンク先がない場合は移動前の教室のまま残す
                    Else
                        JUGYO(JJ).CRLT.intR = Lesson(iDe).intRoom
                    End If
                End If
                JUGYO(JJ).CRLT.intL = iDe
            Case 4 'Teach
                JUGYO(JJ).CRLT.intT = iDe
            Case Else
                Exit Sub
        End Select
        ' CRLT after the change; it is restored into the piece after each run has been taken out
        ' under the old one.
        WkJyugyo(2) = tJYUGYOClones(JUGYO(JJ))
        '連結全ての入れ替え
        If JUGYO(JJ).JYU.numMAX = 0 Then
            ' A piece with no JYU entries has nothing to re-place; this exit also skips sJSSETALL.
            Exit Sub
        End If
        ' Walks the JYU entries in order; a run starts where intJnum equals intKnum, and later
        ' entries of a run rely on the entry before them having been handled already.
        For K = 1 To JUGYO(JJ).JYU.numMAX
            ' Temporarily puts the old CRLT back so the Out call removes the run from the class,
            ' room, lesson and teacher it was registered under.
            If JUGYO(JJ).JYU.intJnum(K) = JUGYO(JJ).JYU.intKnum(K) Then
                JUGYO(JJ).CRLT = WkJyugyo(0).CRLT.Clones()
            End If
            M = JUGYO(JJ).JYU.intDnum(K) : N = JUGYO(JJ).JYU.intHnum(K)
            ' Only entries with a day and hour of zero or more are re-placed; the others just get
            ' the new CRLT back.
            If M >= 0 And N >= 0 Then
                ' Check record for this entry with intJnum and intKnum both K; intLEN counts the
                ' entries sharing intJnum(K). Example: intJnum values 1, 1, 2 give intLEN 2 for K
                ' = 1.
                TeDD.intTEIAN = 0 : TeDD.intSJ = 1 : TeDD.intNum = JJ
                TeDD.intKnum = K : TeDD.intJnum = K
                TeDD.intLEN = 0
                For L = 1 To JUGYO(JJ).JYU.numMAX
                    If JUGYO(JJ).JYU.intJnum(L) = JUGYO(JJ).JYU.intJnum(K) Then
                        TeDD.intLEN = TeDD.intLEN + 1
                    End If
                Next L
                ' Source and target are zeroed, so the record has no position of its own while the
                ' period is checked.
                TeDD.intSDD = 0 : TeDD.intSHH = 0 : TeDD.intDDD = 0 : TeDD.intDHH = 0
                If JUGYO(JJ).JYU.intJnum(K) = JUGYO(JJ).JYU.intKnum(K) Then
                    ' Removes the run under the old identity, switches to the new CRLT and clears
                    ' the entry's position, so fChkJ judges the period without the piece itself.
                    AIgogo.sJOutTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N)
                    JUGYO(JJ).CRLT = WkJyugyo(2).CRLT.Clones()
                    JUGYO(JJ).JYU.intDnum(K) = 0 : JUGYO(JJ).JYU.intHnum(K) = 0
                    ' fChkJ fills tblINDH with a code per period for the piece under its new CRLT.
                    j = AIgogo.fChkJ(TeDD, tblINDH)
                    ' A tblINDH value of 0 means the period is free for the new identity. VB
                    ' converts True to -1, so the second test is iDe plus 1 for each of gSPFlg and
                    ' gSPFlg2 equal to 5: iDe 0 with gSPFlg 5 gives 1 and passes, iDe 0 with
                    ' neither gives 0 and fails, and any positive iDe passes.
                    If tblINDH.iNM(M, N) = 0 And CShort(CShort(iDe - CShort(gSPFlg = 5)) - CShort(gSPFlg2 = 5)) > 0 Then
                        ' Entries with intHOPT below 19 go back with sJSetTujyo and the rest with
                        ' sJSetKakutei; the position is then stored back in the entry.
                        If JUGYO(JJ).JYU.intHOPT(K) < 19 Then
                            AIgogo.sJSetTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N, TeDD.intKnum)
                        Else
                            AIgogo.sJSetKakutei(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N)
                        End If
                        JUGYO(JJ).JYU.intDnum(K) = M : JUGYO(JJ).JYU.intHnum(K) = N
                    Else
                        ' When the run cannot go back, iOPT marks the period and an intHOPT above
                        ' 19 is lowered by 10, so 23 becomes 13; the entry keeps day and hour 0.
                        JUGYO(JJ).iOPT.iNM(M, N) = 1
                        If JUGYO(JJ).JYU.intHOPT(K) > 19 Then
                            JUGYO(JJ).JYU.intHOPT(K) = JUGYO(JJ).JYU.intHOPT(K) - 10
                        End If
                    End If
                    ' Refreshes the post-change snapshot so later CRLT restores start from the
                    ' current state.
                    WkJyugyo(2) = tJYUGYOClones(JUGYO(JJ))
                Else
                    L = N + JUGYO(JJ).JYU.intKnum(K) - JUGYO(JJ).JYU.intJnum(K)
                    ' Non-start entries follow the entry before them: if it has an hour, this one
                    ' takes the same day and the next hour, so day 2 hour 3 puts this entry at day
                    ' 2 hour 4; otherwise the entry is cleared and its intHOPT lowered as for a
                    ' failed start.
                    If JUGYO(JJ).JYU.intHnum((K - 1)) > 0 Then
                        JUGYO(JJ).JYU.intHnum(K) = JUGYO(JJ).JYU.intHnum((K - 1)) + 1
                        JUGYO(JJ).JYU.intDnum(K) = JUGYO(JJ).JYU.intDnum((K - 1))
                    Else
                        JUGYO(JJ).JYU.intDnum(K) = 0 : JUGYO(JJ).JYU.intHnum(K) = 0
                        If JUGYO(JJ).JYU.intHOPT(K) > 19 Then
                            JUGYO(JJ).JYU.intHOPT(K) = JUGYO(JJ).JYU.intHOPT(K) - 10
                        End If
                    End If
                End If
            Else
                ' Entries with a negative day or hour skip re-placement but still leave the piece
                ' with the new CRLT.
                JUGYO(JJ).CRLT = WkJyugyo(2).CRLT.Clones()
            End If
        Next K
        WkJyugyo(2) = tJYUGYOClones(JUGYO(JJ))

        ' Runs once after all entries are handled.
        sJSSETALL(False)
    End Sub
    ''' <summary>
    ''' Sentaku counterpart of sJchange for CRLT row iJUN, with the rows before and after the change
    ''' kept in WkSS(0) and WkSS(2). Parameters are ByVal, so the caller's values never change.
    ''' Start entries go back with sJSetTujyo2 when intHOPT is below 39 and with sJSetKakutei2
    ''' otherwise, and a failed entry with intHOPT above 39 loses 10.
    ''' </summary>
    Sub sSchange(ByVal SS As Integer, ByVal cCRLT As Integer, ByVal iSo As Integer, ByVal iDe As Integer, ByVal iJUN As Integer)
        Dim j As Integer, K As Integer, L As Integer, M As Integer, N As Integer
        Dim tblINDH As New tbl1416(True)
        Dim TeDD As tblTEIAN
        Dim WkSS(2) As tblGOUDO
        ' InitTbGOUDO prepares the three snapshot slots before tblGoudoClones fills them.
        InitTbGOUDO(WkSS)


        '入れ替え変更処理
        If iSo = iDe Or iDe < 0 Or iSo < 0 Then
            Exit Sub
        End If
        ' Snapshot of the whole elective before the change; only row iJUN of it is used later.
        WkSS(0) = tblGoudoClones(Sentaku(SS))

        'ウィンドウに対する選択行における変更処理
        Select Case cCRLT
            Case 1 'Class
                ' Same room-follows-class rule as sJchange, applied to row iJUN.
                If Trim(Class_Renamed(Sentaku(SS).CRLT(iJUN).intC).strName) = Trim(Room(Sentaku(SS).CRLT(iJUN).intR).strName) Then
                    '教室名と講座名と教室名が同じ場合はペアリングし、教室名を変更する
                    Sentaku(SS).CRLT(iJUN).intC = iDe
                    Dim WkRR As Integer = 0
                    For L = 1 To gintRoom
                        If Trim(Class_Renamed(Sentaku(SS).CRLT(iJUN).intC).strName) = Trim(Room(L).strName) Then
                            WkRR = L
                            Exit For
                        End If
                    Next L
                    If WkRR = 0 And Sentaku(SS).CRLT(iJUN).intC <= gintRoom Then
                        WkRR = Sentaku(SS).CRLT(iJUN).intC
                    End If
                    Sentaku(SS).CRLT(iJUN).intR = WkRR
                Else
                    Sentaku(SS).CRLT(iJUN).intC = iDe
                End If
            Case 2 'Room
                Sentaku(SS).CRLT(iJUN).intR = iDe
            Case 3 'Lesson
                ' The room moves to the new lesson's intRoom only when row iJUN sat in the old
                ' lesson's paired room and the new lesson has a room.
                If Lesson(Sentaku(SS).CRLT(iJUN).intL).intRoom = Sentaku(SS).CRLT(iJUN).intR Then
                    '講座名称とペアの教室から移動する場合、講座移動後も内在する教室に変更する
                    If Lesson(iDe).intRoom = 0 Then
                        'ペアがない場合は、単独で移動し移動前の教室を残す
                    Else
                        Sentaku(SS).CRLT(iJUN).intR = Lesson(iDe).intRoom
                    End If
                End If
                Sentaku(SS).CRLT(iJUN).intL = iDe
            Case 4 'Teach
                Sentaku(SS).CRLT(iJUN).intT = iDe
            Case Else
                Exit Sub
        End Select
        ' Elective after the change; row iJUN of it is restored after each run is taken out.
        WkSS(2) = tblGoudoClones(Sentaku(SS))
        '連結全ての入れ替え
        If Sentaku(SS).JYU.numMAX = 0 Then
            Exit Sub
        End If
        For K = 1 To Sentaku(SS).JYU.numMAX
            M = Sentaku(SS).JYU.intDnum(K) : N = Sentaku(SS).JYU.intHnum(K)
            If M >= 0 And N >= 0 Then
                ' intSJ 2 makes fChkS and the AIgogo calls treat this record as a Sentaku piece;
                ' intLEN counts the entries sharing intJnum(K).
                TeDD.intTEIAN = 0 : TeDD.intSJ = 2 : TeDD.intNum = SS
                TeDD.intKnum = K : TeDD.intJnum = K
                TeDD.intLEN = 0
                For L = 1 To Sentaku(SS).JYU.numMAX
                    If Sentaku(SS).JYU.intJnum(L) = Sentaku(SS).JYU.intJnum(K) Then
                        TeDD.intLEN = TeDD.intLEN + 1
                    End If
                Next L
                TeDD.intSDD = 0 : TeDD.intSHH = 0 : TeDD.intDDD = 0 : TeDD.intDHH = 0


                If Sentaku(SS).JYU.intJnum(K) = Sentaku(SS).JYU.intKnum(K) Then
                    '(1-1)選択科目の元日時を、変更前の講座に戻す
                    Sentaku(SS).CRLT(iJUN) = WkSS(0).CRLT(iJUN).Clones
                    '(1-2)選択科目での当該コマを削除する
                    AIgogo.sJOutTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N)

                    ' After the Out call ran under the old row, the new row is restored and the
                    ' entry cleared before fChkS builds tblINDH.
                    Sentaku(SS).CRLT(iJUN) = WkSS(2).CRLT(iJUN).Clones()
                    Sentaku(SS).JYU.intDnum(K) = 0 : Sentaku(SS).JYU.intHnum(K) = 0
                    '(1-3)削除コマへ再セットできるか否かのチェック
                    j = AIgogo.fChkS(TeDD, tblINDH)
                    ' Same test as in sJchange: a free period in tblINDH and iDe plus one for each
                    ' flag equal to 5 above zero.
                    If tblINDH.iNM(M, N) = 0 And CShort(CShort(iDe - CShort(gSPFlg = 5)) - CShort(gSPFlg2 = 5)) > 0 Then

                        '(1-4)削除コマへの再セットが可能ならば、当該コマをセットし、日時情報を取り戻す
                        If Sentaku(SS).JYU.intHOPT(K) < 39 Then
                            ' The position is stored back into the entry after either Set call.
                            AIgogo.sJSetTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N) 'SSエリア( TeDD.sNum、 TeDD.sJnum)での当該出力
                        Else
                            AIgogo.sJSetKakutei2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N) 'SSエリア( TeDD.sNum、 TeDD.sJnum)での当該出力
                        End If

                        Sentaku(SS).JYU.intDnum(K) = M : Sentaku(SS).JYU.intHnum(K) = N

                    Else
                        ' On failure iOPT marks the period, and an intHOPT above 39 drops by 10,
                        ' so 43 becomes 33.
                        Sentaku(SS).iOPT.iNM(M, N) = 1
                        If Sentaku(SS).JYU.intHOPT(K) > 39 Then
                            Sentaku(SS).JYU.intHOPT(K) = Sentaku(SS).JYU.intHOPT(K) - 10
                        End If
                    End If
                    ' Refreshes the post-change snapshot.
                    WkSS(2) = tblGoudoClones(Sentaku(SS))
                Else
                    L = N + Sentaku(SS).JYU.intKnum(K) - Sentaku(SS).JYU.intJnum(K)
                    ' Non-start entries take only the hour of the entry before plus 1; intDnum(K)
                    ' keeps its own value.
                    If Sentaku(SS).JYU.intHnum(K - 1) > 0 Then
                        Sentaku(SS).JYU.intHnum(K) = Sentaku(SS).JYU.intHnum(K - 1) + 1

                    Else
                        ' With no hour on the entry before, this entry is cleared and its intHOPT
                        ' lowered like a failed start.
                        Sentaku(SS).JYU.intDnum(K) = 0 : Sentaku(SS).JYU.intHnum(K) = 0
                        If Sentaku(SS).JYU.intHOPT(K) > 39 Then
                            Sentaku(SS).JYU.intHOPT(K) = Sentaku(SS).JYU.intHOPT(K) - 10
                        End If
                    End If

                End If
            End If
        Next K
        WkSS(2) = tblGoudoClones(Sentaku(SS))

        ' Runs once after all entries are handled.
        sJSSETALL(False)
    End Sub

    ''' <summary>
    ''' Builds a fresh TeNA list for one target period (iD, iH) of the piece in Tteian. The code
    ''' from fChkTJ or fChkTS decides: 0 records one proposal; 20 and 22 record a proposal, lift the
    ''' single occupant found through the class (20) or teacher (22) tables, place the piece,
    ''' recurse into sTeianGO2 for the occupant at level 2 and undo both moves, removing the
    ''' proposal when the recursion added no entries. ANN and ANN2 report which kind of proposal was
    ''' kept.
    ''' </summary>
    Sub sMakeGO(ByRef Tteian As tblTEIAN, ByRef ANN As Integer, ByRef ANN2 As Integer, ByRef iD As Integer, ByRef iH As Integer)
        Dim WkTeian As tblTEIAN, ANN3 As Integer
        Dim tblINDH As New tbl1416(True)
        Dim i As Integer, j As Integer, K As Integer, L As Integer, M As Integer, N As Integer, ii As Integer, iNum As Integer
        Dim tblJ As New tblJYUGYO(True)
        Dim tblGOU As New tblGOUDO(True)
        Dim TeDD As TENAOSI.tblTEIAN

        ' Works on a copy; Tteian is overwritten with this copy at the end, which also undoes the
        ' clamping of negative source fields.
        TeDD = Tteian.Clones()
        ' Starts a new list at level 1; ANN and ANN2 are zeroed here and recomputed at the end.
        TeNAMAX = 0 : TeAnnMAX = 0 : ANN = 0 : ANN2 = 0
        TenaLEVEL = 1
        TELVL(TenaLEVEL) = TeDD.Clones()

        ' Lets the message loop run during the search.
        My.Application.DoEvents()

        ' In mode 1 the piece is lifted out of its source period first, at hour intSHH + intJnum -
        ' intKnum, so the check sees that period free; the copy kept in tblJ or tblGOU is restored
        ' and the piece put back at the end.
        If TeachTeNaMode = 1 Then
            If Tteian.intSJ = 1 Then
                tblJ = tJYUGYOClones(JUGYO(Tteian.intNum))
                For L = 1 To JUGYO(Tteian.intNum).JYU.numMAX
                    If JUGYO(Tteian.intNum).JYU.intJnum(L) = Tteian.intJnum Then
                        JUGYO(Tteian.intNum).JYU.intDnum(L) = 0 : JUGYO(Tteian.intNum).JYU.intHnum(L) = 0
                    End If
                Next
                N = Tteian.intSHH + Tteian.intJnum - Tteian.intKnum
                AIgogo.sJOutTujyo(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, N)
            ElseIf Tteian.intSJ = 2 Then
                tblGOU = tblGoudoClones(Sentaku(Tteian.intNum))

                For L = 1 To Sentaku(Tteian.intNum).JYU.numMAX
                    If Sentaku(Tteian.intNum).JYU.intJnum(L) = Tteian.intJnum Then
                        Sentaku(Tteian.intNum).JYU.intDnum(L) = 0 : Sentaku(Tteian.intNum).JYU.intHnum(L) = 0
                    End If
                Next
                N = Tteian.intSHH + Tteian.intJnum - Tteian.intKnum
                AIgogo.sJOutTujyo2(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, N)
            End If
        End If
        ' ANN is the check code for the single period (iD, iH).
        If TeDD.intSJ = 1 Then
            ANN = AIgogo.fChkTJ(TeDD, iD, iH)
        Else
            ANN = AIgogo.fChkTS(TeDD, iD, iH)
        End If


        '閾値指定されたコマ
        If gintMASK.iNM(0, 0) > 0 AndAlso gintMASK.iNM(iD, iH) > 0 AndAlso iD > 0 AndAlso iH > 0 Then
            ' When masking is on (gintMASK(0, 0) above 0), a masked target period gets code 51,
            ' which no Case handles, so no proposal is made and ANN ends as 0.
            ANN = 51
        End If
        ' Clamps negative source fields so they can index gintMASK; a masked source period also
        ' gives code 51.
        If Tteian.intSDD < 0 Then Tteian.intSDD = 0
        If Tteian.intSHH < 0 Then Tteian.intSHH = 0
        If gintMASK.iNM(0, 0) > 0 AndAlso gintMASK.iNM(Tteian.intSDD, Tteian.intSHH) > 0 AndAlso Tteian.intSDD > 0 AndAlso Tteian.intSHH > 0 Then
            '再計算起動時の時間枠が閾値指定されたコマである
            ANN = 51
        End If

        ' TenaLEVEL was set to 1 above, so TeiNow always receives a copy of Tteian here.
        If TenaLEVEL <= 1 Then
            TeiNow = Tteian.Clones()
        End If

        '== iD,iHをゼロ取りし、値セット時に論理名として残す
        M = iD : N = iH
        Select Case ANN
            ' Free period: one proposal at (iD, iH) with proposal number 1 and branch 0.
            Case 0
                TeAnnMAX += 1 : TeAnnEDA = 0
                Call sTeianINC(TeDD, M, N)
            ' Code 20 is handled through the class of the piece: its occupant there is moved aside
            ' to make room.
            Case 0 + 20
                ' 22000 caps the size of TeNA; beyond it no displacement proposal is made.
                If TeNAMAX < 22000 Then
                    TeAnnMAX += 1 : TeAnnEDA = 0
                    Call sTeianINC(TeDD, M, N)
                    ' L is the list length and K the proposal number right after this proposal was
                    ' added; if TeNAMAX still equals L after the recursion, the occupant found no
                    ' place and this proposal is removed by stepping TeNAMAX and TeAnnMAX back.
                    L = TeNAMAX : K = TeAnnMAX
                    TELVL(TenaLEVEL) = TeNA(TeNAMAX).Clones()
                    '同一授業ループ検出

                    i = 0
                    ' TenaLEVEL is 1 at this point, so the loop-detection scan does not run and i
                    ' stays 0.
                    If TenaLEVEL > 1 Then
                        For j = 1 To TenaLEVEL - 1
                            If TELVL(j).intSJ = TELVL(TenaLEVEL).intSJ AndAlso TELVL(j).intNum = TELVL(TenaLEVEL).intNum Then
                                i = 1
                                Exit For
                            End If
                        Next
                    End If
                    If i = 0 Then
                        If TeDD.intSJ = 1 Then
                            ' i and j are reused as the piece's class and teacher indices.
                            i = JUGYO(TeDD.intNum).CRLT.intC : j = JUGYO(TeDD.intNum).CRLT.intT
                            '講座移動対象のクラスの当該コマが単独かつ、対象講座に教師がまったくいない場合で連結数が1の場合
                            If InClass(i).DDHH(M, N).intNum(0) = 1 AndAlso InTeach(j).DDHH(M, N).intNum(0) = 0 AndAlso
                                                TeDD.intLEN = 1 AndAlso InClass2(i).DDHH(M, N).HOPTsafe Then
                                'ペアとなる連結授業が一つの場合で、対象クラスは当該授業以外を持たない場合、
                                '他のクラスを含む2枠授業を検索し1枠に分割する
                                iNum = InClass(i).DDHH(M, N).intNum(1)
                                ' intNum(0) of a DDHH cell is its occupant count and index 1 the
                                ' first occupant. The occupant must be another piece, and its
                                ' intKnum must equal its intJnum, which also makes the hour
                                ' computed for it equal N.
                                If iNum <> TeDD.intNum AndAlso InClass(i).DDHH(M, N).intKnum(1) = InClass2(i).DDHH(M, N).intJnum(1) Then
                                    WkTeian.intTEIAN = 0
                                    WkTeian.intSJ = fSJHantei(InClass2(i).DDHH(M, N).intHOPT(1))
                                    WkTeian.intNum = InClass(i).DDHH(M, N).intNum(1)
                                    WkTeian.intKnum = InClass(i).DDHH(M, N).intKnum(1)
                                    WkTeian.intJnum = InClass2(i).DDHH(M, N).intJnum(1)
                                    ' intLEN counts the JUGYO entries of the occupant with the
                                    ' same intJnum.
                                    WkTeian.intLEN = 0
                                    For ii = 1 To JUGYO(WkTeian.intNum).JYU.numMAX
                                        If JUGYO(WkTeian.intNum).JYU.intJnum(ii) = WkTeian.intJnum Then
                                            WkTeian.intLEN = WkTeian.intLEN + 1
                                        End If
                                    Next ii

                                    ' The occupant's source is the contested period (M, N); it has
                                    ' no target yet.
                                    WkTeian.intSDD = M : WkTeian.intSHH = N : WkTeian.intDDD = 0 : WkTeian.intDHH = 0
                                    j = N + WkTeian.intJnum - WkTeian.intKnum
                                    If WkTeian.intSJ = 1 Then
                                        ' Lifts the occupant out first and then places the piece
                                        ' at (M, N), so the period is free when the piece is set.
                                        AIgogo.sJOutTujyo(WkTeian.intNum, WkTeian.intJnum, WkTeian.intLEN, M, j)
                                    Else
                                        AIgogo.sJOutTujyo2(WkTeian.intNum, WkTeian.intJnum, WkTeian.intLEN, M, j)
                                    End If
                                    'ユニットセット
                                    j = N
                                    If TeDD.intSJ = 1 Then
                                        AIgogo.sJSetTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, j, TeDD.intKnum)
                                    Else
                                        AIgogo.sJSetTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, j)
                                    End If

                                    '<再帰コール>
                                    TenaLEVEL += 1
                                    ' The recursion at level 2 tries to find a new place for the
                                    ' occupant; its proposals follow this one in TeNA.
                                    Call sTeianGO2(WkTeian, tblINDH, ANN3, 0)
                                    TenaLEVEL -= 1
                                    If L = TeNAMAX Then
                                        '枝に空きがなかった場合、再帰コールで追加された立案内容を削除する
                                        TeNAMAX -= 1 : TeAnnMAX = K - 1
                                    End If
                                    'ユニットスタック
                                    j = N
                                    ' Undoes the swap in reverse order: the piece comes out and
                                    ' the occupant goes back to its original hour.
                                    If TeDD.intSJ = 1 Then
                                        AIgogo.sJOutTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, j)
                                    Else
                                        AIgogo.sJOutTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, j)
                                    End If
                                    j = N + WkTeian.intJnum - WkTeian.intKnum
                                    If WkTeian.intSJ = 1 Then
                                        AIgogo.sJSetTujyo(WkTeian.intNum, WkTeian.intJnum, WkTeian.intLEN, M, j, WkTeian.intKnum)
                                    Else
                                        AIgogo.sJSetTujyo2(WkTeian.intNum, WkTeian.intJnum, WkTeian.intLEN, M, j)
                                    End If
                                Else
                                    '元に戻す
                                    TeNAMAX -= 1 : TeAnnMAX = K - 1
                                End If
                            Else
                                TeNAMAX -= 1 : TeAnnMAX = K - 1
                            End If
                        Else
                            TeNAMAX -= 1 : TeAnnMAX = K - 1
                            If gintOSIDASI = 0 Then
                            End If
                        End If
                    Else
                        TeNAMAX -= 1 : TeAnnMAX = K - 1
                    End If
                End If
            ' Code 22 is handled through the teacher of the piece: the teacher's single occupant
            ' is moved aside, with sTeiIN and sTeiOUT doing the swap.
            Case 2 + 20
                '講座移動によるコマ移動
                If TeNAMAX < 22000 Then
                    TeAnnMAX += 1 : TeAnnEDA = 0
                    Call sTeianINC(TeDD, M, N)
                    L = TeNAMAX : K = TeAnnMAX
                    TELVL(TenaLEVEL) = TeNA(TeNAMAX).Clones()
                    '同一授業ループ検出

                    i = 0
                    If TenaLEVEL > 1 Then
                        For j = 1 To TenaLEVEL - 1
                            If TELVL(j).intSJ = TELVL(TenaLEVEL).intSJ AndAlso TELVL(j).intNum = TELVL(TenaLEVEL).intNum Then
                                i = 1
                                Exit For
                            End If
                        Next
                    End If
                    If i = 0 Then
                        If TeDD.intSJ = 1 Then
                            i = JUGYO(TeDD.intNum).CRLT.intC : j = JUGYO(TeDD.intNum).CRLT.intT

                            ' Needs one occupant for the teacher, a free class, a one-period piece
                            ' and HOPTsafe on the teacher's cell; there is no check here that the
                            ' occupant differs from the piece.
                            If (InTeach(j).DDHH(M, N).intNum(0) = 1 AndAlso
                                                InClass(i).DDHH(M, N).intNum(0) = 0 AndAlso
                                            TeDD.intLEN = 1 AndAlso InTeach2(j).DDHH(M, N).HOPTsafe) Then
                                '講座移動対象の教師の教師の当該コマが単独かつ、対象講座に教師がまったくいない場合で連結数が1の場合
                                iNum = InTeach(j).DDHH(M, N).intNum(1)

                                WkTeian.intTEIAN = 0
                                WkTeian.intSJ = fSJHantei(InTeach2(j).DDHH(M, N).intHOPT(1))
                                WkTeian.intNum = InTeach(j).DDHH(M, N).intNum(1)
                                WkTeian.intKnum = InTeach(j).DDHH(M, N).intKnum(1)
                                WkTeian.intJnum = InTeach2(j).DDHH(M, N).intJnum(1)
                                ' sTeiLenSet counts intLEN in JUGYO or Sentaku according to intSJ.
                                Call sTeiLenSet(WkTeian)
                                WkTeian.intSDD = M : WkTeian.intSHH = N : WkTeian.intDDD = 0 : WkTeian.intDHH = 0
                                ' sTeiIN lifts WkTeian and places TeDD; sTeiOUT with the same
                                ' arguments reverses both.
                                Call sTeiIN(TeDD, WkTeian, M, N)

                                '<再帰コール>
                                TenaLEVEL += 1 : Call sTeianGO2(WkTeian, tblINDH, ANN3, 0) : TenaLEVEL -= 1
                                If L = TeNAMAX Then
                                    TeNAMAX -= 1 : TeAnnMAX = K - 1
                                End If
                                Call sTeiOUT(TeDD, WkTeian, M, N)
                            ElseIf (InTeach(j).DDHH(M, N).intNum(0) = 1 AndAlso
                                            InClass(i).DDHH(M, N).intNum(0) = 0) Then
                                ' When the teacher has one occupant and the class is free but the
                                ' other tests fail, the proposal is removed only for pieces of two
                                ' or more periods; in the other unmatched cases the proposal stays
                                ' in the list.
                                If TeDD.intLEN >= 2 Then
                                    TeNAMAX -= 1 : TeAnnMAX -= 1

                                End If
                            End If
                        Else
                            ' Sentaku pieces are not displaced here; their proposal is removed.
                            TeNAMAX -= 1 : TeAnnMAX -= 1
                            If gintOSIDASI = 0 Then
                            End If
                        End If

                    Else   '同一授業ループ検出
                        TeNAMAX -= 1 : TeAnnMAX -= 1
                    End If
                End If
            ' Code 24 and every other code add nothing.
            Case 4 + 20
            Case Else
        End Select

        ' Restores the caller's record from the copy, undoing the clamp of negative source fields.
        Tteian = TeDD.Clones()
        ' ANN is 1 when a free-period proposal exists; for codes 20 and 22 ANN2 is 1 when the
        ' displacement proposal survived and ANN is 0. A removed proposal brings TeAnnMAX back to
        ' 0, so both return 0, as they do for code 51.
        If ANN = 0 AndAlso TeAnnMAX > 0 Then
            ANN = 1 : ANN2 = 0
        ElseIf (ANN = 22 Or ANN = 20) AndAlso TeAnnMAX > 0 Then
            ANN2 = 1 : '準空きコマ(ANN= 22 or 20)へ最も深いレベル
            ANN = 0  '     の配置を積み増しの間は再計算を行わない
        Else
            ANN2 = 0 : ANN = 0
        End If
        ' Mode 1: restores the saved piece and puts it back at its source period, undoing the lift
        ' done at the start.
        If TeachTeNaMode = 1 AndAlso Not (Tteian.intSJ = 1) Then
            Sentaku(Tteian.intNum) = tblGoudoClones(tblGOU)
            N = Tteian.intSHH + Tteian.intJnum - Tteian.intKnum
            AIgogo.sJSetTujyo2(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, N)
        ElseIf TeachTeNaMode = 1 AndAlso Tteian.intSJ = 1 Then
            JUGYO(Tteian.intNum) = tJYUGYOClones(tblJ)
            N = Tteian.intSHH + Tteian.intJnum - Tteian.intKnum
            AIgogo.sJSetTujyo(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, N, Tteian.intKnum)
        End If

    End Sub

    ''' <summary>
    ''' Appends a copy of wkTeian as the next TeNA entry with target (i, j) and the current proposal
    ''' number, branch and level, and records it in TELVL. Growth keeps 200 spare slots: at TeNaDIM
    ''' 0 the first append sets TeNaDIM to 201 and the upper bound to 202.
    ''' </summary>
    Sub sTeianINC(ByRef wkTeian As tblTEIAN, ByVal i As Integer, ByVal j As Integer)
        TeNAMAX += 1
        If TeNaDIM <= TeNAMAX Then
            TeNaDIM = TeNAMAX + 200
            ReDim Preserve TeNA(TeNaDIM + 1)
        End If
        TeNA(TeNAMAX) = wkTeian.Clones()
        TeNA(TeNAMAX).intDDD = i : TeNA(TeNAMAX).intDHH = j
        TeNA(TeNAMAX).intTEIAN = TeAnnMAX
        TeNA(TeNAMAX).intEDABAN = TeAnnEDA
        TeNA(TeNAMAX).intLeveL = TenaLEVEL

        TELVL(TenaLEVEL) = TeNA(TeNAMAX).Clones
    End Sub

    ''' <summary>
    ''' Returns 1 when the search should not go on with wkTeian: when the newest entry already has
    ''' its intNum and intJnum, when scanning back from the newest entry meets one whose intEDABAN
    ''' is larger than that of the entry after it while that later one is above 0, or when the first
    ''' entry has wkTeian's intNum and intSJ. Otherwise 0. TeNA(1) and TeNA(TeNAMAX) are read, so
    ''' TeNA must be allocated.
    ''' </summary>
    Function fTeianCHK(ByRef wkTeian As tblTEIAN) As Integer
        Dim lebel As Integer
        Dim eda As Integer
        Dim i As Integer
        Dim ida As Integer

        fTeianCHK = 0 '無効
        lebel = TeNA(TeNAMAX).intLeveL
        eda = TeNA(TeNAMAX).intEDABAN
        i = TeNAMAX
        For ida = i To 1 Step -1
            If (TeNA(TeNAMAX).intNum = wkTeian.intNum AndAlso TeNA(TeNAMAX).intJnum = wkTeian.intJnum) Then
                fTeianCHK = 1
                Exit For
            End If
            lebel = TeNA(ida).intLeveL
            If eda < TeNA(ida).intEDABAN AndAlso eda > 0 Then
                '新しい枝に変わった場合
                fTeianCHK = 1
                Exit For
            End If
            eda = TeNA(ida).intEDABAN
        Next ida
        If TeNA(1).intNum = wkTeian.intNum AndAlso TeNA(1).intSJ = wkTeian.intSJ Then
            fTeianCHK = 1
        End If

    End Function

    ''' <summary>
    ''' Starts a fresh proposal search for the piece in Tteian over every period. anAri receives the
    ''' piece's check table, one code per period as fChkJ or fChkS give it. TeNA is rebuilt: a free
    ''' period (code 0) becomes a level-1 proposal there, and a period held by one single-period
    ''' occupant of the class or teacher (codes 20, 22) goes through sMakeGO, whose proposal stays
    ''' only when the displaced occupant finds a place. ANN returns 1 when a free period gave a
    ''' proposal and ANN2 1 when a displacement did. A masked source period gives no proposal.
    ''' </summary>
    Sub sTeianGO(ByRef Tteian As tblTEIAN, ByRef anAri As tbl1416, ByRef ANN As Integer, ByRef ANN2 As Integer)
        ' Works on a copy so Tteian is never changed here.
        Dim TeDD As tblTEIAN = Tteian.Clones()
        Dim tblINDH As New tbl1416(True)
        ' Kept holds the final proposals in scan order until they are copied into TeNA at the end.
        Dim Kept As New List(Of tblTEIAN)
        Dim wkTeian As tblTEIAN
        Dim M As Integer, N As Integer, i As Integer, AnnCnt As Integer, A As Integer, A2 As Integer

        ANN = 0 : ANN2 = 0
        If TeDD.intSJ = 1 Then
            ' With more than two cores the AINext variants are used; their return code is ignored
            ' and only the table filled in tblINDH matters.
            If gintCores > 2 Then AINext.fChkJ2(TeDD, tblINDH) Else AIgogo.fChkJ(TeDD, tblINDH)
        Else
            If gintCores > 2 Then AINext.fChkS2(TeDD, tblINDH) Else AIgogo.fChkS(TeDD, tblINDH)
        End If
        ' Clone gives anAri its own copy of the table.
        anAri.iNM = CType(tblINDH.iNM.Clone(), Integer(,))

        ' Resets the list state and the stack counter before the scan, so an exit below leaves an
        ' empty list.
        TeNAMAX = 0 : TeAnnMAX = 0 : TeAnnEDA = 0 : iSTKCNT = 0 : TenaLEVEL = 1
        ' When masking is on and the source period is masked, the search stops with TeNA empty and
        ' ANN and ANN2 at 0, while anAri still holds the table.
        If gintMASK.iNM(0, 0) > 0 AndAlso TeDD.intSDD > 0 AndAlso TeDD.intSHH > 0 AndAlso gintMASK.iNM(TeDD.intSDD, TeDD.intSHH) > 0 Then Exit Sub

        ' Days 1 to gintDay and hours 1 to gintHour are scanned in order, so proposals are
        ' numbered day by day.
        For M = 1 To gintDay
            For N = 1 To gintHour
                Select Case tblINDH.iNM(M, N)
                    Case 0
                        ' Each free period gets its own proposal number: the third free period
                        ' found becomes proposal 3.
                        AnnCnt += 1
                        wkTeian = TeDD.Clones()
                        wkTeian.intDDD = M : wkTeian.intDHH = N
                        wkTeian.intTEIAN = AnnCnt : wkTeian.intEDABAN = 0 : wkTeian.intLeveL = 1
                        Kept.Add(wkTeian)
                        ANN = 1
                    Case 20, 22
                        ' sMakeGO starts its own list, so what it found is renumbered after the
                        ' proposals kept so far.
                        Call sMakeGO(TeDD, A, A2, M, N)
                        ' Example: with AnnCnt 3, a displacement kept by sMakeGO carries number 1
                        ' on its own entry and on every branch added below it, and all of them
                        ' become 4.
                        For i = 1 To TeNAMAX
                            wkTeian = TeNA(i).Clones()
                            wkTeian.intTEIAN += AnnCnt
                            Kept.Add(wkTeian)
                        Next
                        ' TeAnnMAX is 1 when sMakeGO kept its proposal and 0 when it removed it,
                        ' so AnnCnt advances only for a kept one.
                        AnnCnt += TeAnnMAX
                        If A > 0 Then ANN = 1
                        If A2 > 0 Then ANN2 = 1
                End Select
            Next
        Next

        ' Publishes the merged list and count, growing TeNA with the same 200-slot margin as
        ' sTeianINC.
        TeNAMAX = Kept.Count : TeAnnMAX = AnnCnt : TenaLEVEL = 1
        If TeNaDIM <= TeNAMAX Then
            TeNaDIM = TeNAMAX + 200
            ReDim Preserve TeNA(TeNaDIM + 1)
        End If
        ' Kept is 0-based and TeNA 1-based.
        For i = 1 To TeNAMAX
            TeNA(i) = Kept(i - 1)
        Next
    End Sub

    ''' <summary>
    ''' One recursive step for the piece in Tteian at depth TenaLEVEL. It may retune gintSIKO at
    ''' level 2, builds the check table, stops early on several counters, then scans every period of
    ''' every day except WithOutDD: free periods become proposals or receive stacked pieces, and
    ''' periods held through the class (20, 27), teacher (22) or room (24) get their occupant
    ''' swapped out and searched for one level deeper. Each swap is reversed afterwards, and a
    ''' proposal is removed when nothing was added after it. ANN starts as the check code and is 0
    ''' after an early stop.
    ''' </summary>
    Sub sTeianGO2(ByRef Tteian As tblTEIAN, ByRef anAri As tbl1416, ByRef ANN As Integer, WithOutDD As Integer)
        'サマリー　    立案処理（メイン）
        '返り     　　　ANN ...　計算継続の可，無を指示

        Dim wkTeian As tblTEIAN, wkTeianC2 As tblTEIAN, wkTeianC3 As tblTEIAN, wkTeianC4 As tblTEIAN
        Dim wkTeianT1 As tblTEIAN, wkTeianT2 As tblTEIAN, wkTeianT3 As tblTEIAN, wkTeianT4 As tblTEIAN
        Dim ANN3 As Integer, TmpAnnEDA As Integer, TmpNextTeian As Integer, JNT As Integer
        Dim j As Integer, k As Integer, D As Short
        Dim tblINDH As New tbl1416(True)
        Dim M As Integer, N As Integer, iHH As Integer
        Dim tblINDH2 As New tbl1416(True)
        Dim TeDD As TENAOSI.tblTEIAN
        Dim iC1 As Integer, iC2 As Integer, iC3 As Integer, iC4 As Integer
        Dim iT1 As Integer, iT2 As Integer, iT3 As Integer, iT4 As Integer
        Dim iR As Integer, iCnt As Integer, iP1 As Integer, iP2 As Integer, iP3 As Integer, iP4 As Integer
        Dim iSwap As Integer, iStk As Integer
        Dim iNum1 As Integer, iNum2 As Integer, iNum3 As Integer, iNum4 As Integer
        Dim iNumT1 As Integer, iNumT2 As Integer, iNumT3 As Integer, iNumT4 As Integer

        TeDD = Tteian.Clones()
        If TenaLEVEL = 2 AndAlso TeachTeNaMode <> 2 Then
            ' At level 2, unless TeachTeNaMode is 2, gintSIKO, the value TenaLEVEL is tested
            ' against, is retuned from gintNOKORI. In the first rule each true comparison adds -1,
            ' and since gintSIKO is at least 6 there only the last can hold: gintSIKO 6 becomes 5
            ' and any larger value becomes 6.
            If AIgogo.gintLIMIT < gintNOKORI * 2 AndAlso AIgogo.gintLIMIT < 120 AndAlso gintSIKO >= 6 AndAlso gintNOKORI > 20 Then
                '枝数が多い場合の現象状態からの上昇処理
                gintSIKO = 6 + (gintSIKO <= 3) + (gintSIKO <= 4) + (gintSIKO <= 5) + (gintSIKO <= 6)
            ElseIf gintNOKORI < 10 AndAlso gintNOKORI > 3 Then
                ' With gintNOKORI from 4 to 9 gintSIKO returns to giSikoBAK, and from 1 to 3 to
                ' giSikoBAK + 2.
                gintSIKO = giSikoBAK
            ElseIf gintNOKORI < 4 AndAlso gintNOKORI > 0 Then
                gintSIKO = giSikoBAK + 2
            End If
        End If

        ' ANN starts as the check's return code and tblINDH receives one code per period; the
        ' AINext variants are used with more than two cores.
        If TeDD.intSJ = 1 Then
            If gintCores > 2 Then
                ANN = AINext.fChkJ2(TeDD, tblINDH)
            Else
                ANN = AIgogo.fChkJ(TeDD, tblINDH)
            End If
        Else
            If gintCores > 2 Then
                ANN = AINext.fChkS2(TeDD, tblINDH)
            Else
                ANN = AIgogo.fChkS(TeDD, tblINDH)
            End If

        End If

        '枝数が多い場合の現象状態からの上昇処理
        If TenaLEVEL > gintSIKO Or gintCHUDAN = 1 Or
            TenaLEVEL > gintSIKO +
                                (iTeianCNT > 3 AndAlso gintOPTCHO <= 0) * 3 +
                                (iTeianCNT > 5) * 3 +
                                (iTeianCNT > 10 AndAlso gintTEIAN = 0) * 3 +
                                (iTeianCNT > 20 AndAlso gintTEIAN = 0) * 3 +
                                (iTeianCNT > 30) * 2 +
                                (iTeianCNT > 40) * 2 -
                                (gintTeianCNT * 4) +
                                (gintTeianCNT / 4 * ((iTeianCNT < 3))) +
                                (gintTeianCNT > gintDD) * 3 Then
            ' Stops when the level exceeds gintSIKO, when gintCHUDAN is 1, or when it exceeds a
            ' lowered limit: each true comparison counts -1, so more iterations lower the limit by
            ' 3 or 2 per step, each gintTeianCNT lowers it by 4, and gintTeianCNT above gintDD
            ' lowers it 3 more. Example: gintSIKO 8, iTeianCNT 6, gintOPTCHO 0, gintTEIAN 1,
            ' gintTeianCNT 0 and gintDD 0 give 8 - 3 - 3 = 2, so level 3 stops.
            ANN = 0 : Exit Sub
        End If

        My.Application.DoEvents()

        ' fTeianCHK reports a repeat of the piece or a branch change in TeNA; the call then ends
        ' without proposals.
        If fTeianCHK(TeDD) > 0 Then
            ANN = 0 : Exit Sub
        End If

        ' Below the top level, stops once wkTeianCNT reaches 1 + gintSIKO / 10 + gintTEIAN * 10, a
        ' Double; with gintSIKO 8 and gintTEIAN 0 the limit is 1.8, so a second free-period
        ' proposal ends deeper calls.
        If (TenaLEVEL > 1) AndAlso (wkTeianCNT >= 1 + gintSIKO / 10 + (gintTEIAN * 10)) Then
            ANN = 0 : Exit Sub
        Else
            ' Otherwise a gintTeianCNT at or above gintSIKO / 16 + 1 stops the call unless
            ' gintOPTCHO is 1 or more; with gintSIKO 8 that limit is 1.5, so a count of 2 stops
            ' it.
            If gintTeianCNT >= gintSIKO / 16 + 1 Then
                If gintOPTCHO < 1 Then
                    ANN = 0
                    Exit Sub
                End If
                If Not System.Windows.Forms.Cursor.Current.Equals(99) Then System.Windows.Forms.Cursor.Current = mdi2019.Cursor
            End If
        End If

        ' (gintOPTCHO = 1) * 30 is -30 when true, so the limit on gintTeianCNT2 is 10 + gintSIKO,
        ' raised by 30 when gintOPTCHO is 1: 18 or 48 for gintSIKO 8.
        If gintTeianCNT2 > 10 + gintSIKO - (gintOPTCHO = 1) * 30 Then
            ANN = 0
            Exit Sub
        End If



        '玉砕パターン識別
        D = 0
        ' Day WithOutDD is skipped; the callers here pass 0, which matches no day, so every day is
        ' scanned.
        For M = 1 To gintDay
            If M <> WithOutDD Then
                JNT = 0

                For N = 1 To gintHour
                    ' At level 2 the counter tested against the wkTeianCNT limit is reset for each
                    ' period, so each level-2 period gets its own allowance.
                    If TenaLEVEL = 2 Then
                        wkTeianCNT = 0
                    End If
                    D = 0
                    ' Dispatches on the check code of the period; codes 21 and 23 and codes
                    ' without a Case add nothing.
                    Select Case tblINDH.iNM(M, N)
                        ' Free period: with the stack empty it becomes a proposal; with pieces
                        ' stacked it is used to place the current piece and go on with the top
                        ' stacked piece.
                        Case 0
                            If iSTKCNT > 0 Then
                                wkTeian = STKTEIAN(iSTKCNT).Clones
                            Else
                                wkTeian = TeDD.Clones
                                '現在作業中のコマの新規配置　OR　配置情報を持っている
                            End If
                            ' The top stacked piece differs from the current one: the proposal is
                            ' recorded, the piece placed at this period, the stacked piece popped
                            ' and recursed on one level down.
                            If iSTKCNT > 0 AndAlso
                                (TeDD.intNum <> wkTeian.intNum OrElse
                                  TeDD.intSJ <> wkTeian.intSJ) Then
                                TeAnnEDA += 1
                                Call sTeianINC(TeDD, M, N)
                                TmpNextTeian = TeNAMAX : TmpAnnEDA = TeAnnEDA
                                iHH = N + TeDD.intJnum - TeDD.intKnum
                                If TeDD.intSJ = 1 Then
                                    AIgogo.sJSetTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, iHH, TeDD.intKnum)
                                Else
                                    AIgogo.sJSetTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, iHH)
                                End If

                                wkTeian = STKTEIAN(iSTKCNT).Clones

                                TenaLEVEL += 1
                                iSTKCNT -= 1
                                ' Both comparisons give -1 when true. When the pop empties the
                                ' stack at the depth limit and gintSIKO equals giSikoBAK, gintSIKO
                                ' rises by 3 for the recursion and drops by 3 after it. Example:
                                ' giSikoBAK 8 gives 11 during the call and 8 after.
                                If iSTKCNT = 0 AndAlso TenaLEVEL >= gintSIKO Then
                                    gintSIKO -= (gintSIKO = giSikoBAK) * 3 '空き枠が制限要因の時
                                End If
                                Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0)
                                If iSTKCNT = 0 AndAlso giSikoBAK < gintSIKO Then
                                    gintSIKO += (gintSIKO <> giSikoBAK) * 3
                                End If
                                ' iSTKCNT and TenaLEVEL go back to their values before the pop, so
                                ' the caller sees the stack as it was.
                                iSTKCNT += 1
                                TenaLEVEL -= 1
                                ' Nothing was added below: the proposal recorded for this period
                                ' is removed and TeAnnEDA stepped back.
                                If TeNAMAX = TmpNextTeian Then
                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                End If
                                ' Takes the piece back out so the period is free for the next one.
                                iHH = N + TeDD.intJnum - TeDD.intKnum
                                If TeDD.intSJ = 1 Then
                                    AIgogo.sJOutTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, iHH)
                                Else
                                    AIgogo.sJOutTujyo2(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, iHH)
                                End If
                            Else
                                ' Empty stack: the proposal is counted in iTeianCNT and wkTeianCNT
                                ' and recorded without placing anything.
                                If iSTKCNT = 0 Then
                                    iTeianCNT = iTeianCNT + 1
                                    wkTeianCNT = wkTeianCNT + 1
                                    TeAnnEDA += 1
                                    Call sTeianINC(TeDD, M, N)
                                    '同一授業ループ検出
                                    j = 0
                                    ' Loop detection: if a lower level is already moving the same
                                    ' piece, the new entry is removed and the whole call ends with
                                    ' ANN 0.
                                    If TenaLEVEL > 1 Then
                                        For k = 1 To TenaLEVEL - 1
                                            If TELVL(k).intSJ = TELVL(TenaLEVEL).intSJ AndAlso
                                                                TELVL(k).intNum = TELVL(TenaLEVEL).intNum Then
                                                j = 1
                                                Exit For
                                            End If
                                        Next k
                                    End If
                                    If j = 0 Then
                                        '次の立案作成のため現在も情報を継続
                                    Else
                                        '同一授業ループ
                                        TeNAMAX -= 1 : TeAnnEDA -= 1
                                        ANN = 0 : Exit Sub
                                    End If
                                Else
                                    ' The top stacked piece is the current piece itself, so the
                                    ' call ends.
                                    ANN = 0 : Exit Sub

                                End If
                            End If
                        ' Codes 20 and 27 are handled through the class; only one-period pieces
                        ' below the depth limit and under the 22000 cap are displaced, and the
                        ' proposal is recorded before trying so the recursion's entries follow it.
                        Case 0 + 20, 7 + 20
                            '==== 空きコマ＝玉砕 ========================
                            If TeNAMAX < 22000 AndAlso TeDD.intLEN = 1 AndAlso TenaLEVEL < gintSIKO Then
                                TeAnnEDA += 1
                                Call sTeianINC(TeDD, M, N)
                                ' TmpNextTeian and TmpAnnEDA remember the list state right after
                                ' this proposal so it can be removed when nothing follows it.
                                TmpNextTeian = TeNAMAX : TmpAnnEDA = TeAnnEDA
                                '同一授業ループ検出
                                j = 0
                                ' Same loop check as for free periods, but a repeat removes only
                                ' this proposal and the scan goes on.
                                If TenaLEVEL > 1 Then
                                    For k = 1 To TenaLEVEL - 1
                                        If TELVL(k).intSJ = TELVL(TenaLEVEL).intSJ AndAlso
                                                            TELVL(k).intNum = TELVL(TenaLEVEL).intNum Then
                                            j = 1
                                            Exit For
                                        End If
                                    Next k
                                End If
                                If j = 0 Then
                                    If TeDD.intSJ = 1 Then
                                        ' JUGYO piece: its class and teacher come from its single
                                        ' CRLT.
                                        iC1 = JUGYO(TeDD.intNum).CRLT.intC
                                        iT1 = JUGYO(TeDD.intNum).CRLT.intT
                                        ' One occupant in the class, the teacher free at this
                                        ' period and the occupant's intHOPT below 20: the occupant
                                        ' is swapped out and recursed on.
                                        If InClass(iC1).DDHH(M, N).intNum(0) = 1 AndAlso InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso
                                            TeDD.intLEN = 1 AndAlso InClass2(iC1).DDHH(M, N).intHOPT(1) < 20 Then
                                            iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                            ' The occupant must be another piece whose intKnum
                                            ' equals its intJnum, so it is lifted and restored at
                                            ' hour N.
                                            If iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) Then
                                                wkTeian.intTEIAN = 0
                                                ' Proposal for the occupant with source (M, N), no
                                                ' target and intSJ from its intHOPT.
                                                wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                Call sTeiLenSet(wkTeian)
                                                wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                Call sTeiIN(TeDD, wkTeian, M, N)
                                                ' TenaLEVEL is raised only for the duration of the
                                                ' call.
                                                TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                If TeNAMAX = TmpNextTeian Then
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                                ' Reverses sTeiIN: the piece comes out and the
                                                ' occupant returns.
                                                Call sTeiOUT(TeDD, wkTeian, M, N)
                                            Else
                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                            End If
                                        ElseIf InClass(iC1).DDHH(M, N).intNum(0) = 2 AndAlso
                                            InClass(iC1).DDHH(M, N).intNum(1) = InClass(iC1).DDHH(M, N).intNum(2) AndAlso
                                            InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso TeDD.intLEN = 1 AndAlso
                                            InClass2(iC1).DDHH(M, N).intHOPT(1) < 40 AndAlso InClass2(iC1).DDHH(M, N).intHOPT(1) >= 30 Then
                                            ' Second pattern: the class cell holds two entries of
                                            ' the same piece with intHOPT from 30 to 39 and the
                                            ' teacher is free; handled like a single occupant.
                                            iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                            If iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) Then
                                                wkTeian.intTEIAN = 0
                                                wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                Call sTeiLenSet(wkTeian)
                                                wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                Call sTeiIN(TeDD, wkTeian, M, N)
                                                TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                If TmpNextTeian = TeNAMAX Then
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                                Call sTeiOUT(TeDD, wkTeian, M, N)
                                            Else
                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                            End If
                                        Else
                                            ' Neither pattern matched, so the proposal is removed.
                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                        End If
                                    Else
                                        '選択科目で当該コマを持つ講座を検索
                                        iCnt = 0 : iP1 = 0 : iP2 = 0 : iP3 = 0 : iP4 = 0
                                        ' Sentaku piece: counts the CRLT rows whose jFlg has ○ at
                                        ' position intKnum and remembers the first four in iP1 to
                                        ' iP4; rows not found stay 0.
                                        For iR = 1 To Sentaku(TeDD.intNum).intCRLTMAX
                                            If Mid(New String(Sentaku(TeDD.intNum).CRLT(iR).jFlg), TeDD.intKnum, 1) = "○" Then
                                                iCnt += 1
                                                If iCnt = 1 Then
                                                    iP1 = iR
                                                ElseIf iCnt = 2 Then
                                                    iP2 = iR
                                                ElseIf iCnt = 3 Then
                                                    iP3 = iR
                                                ElseIf iCnt = 4 Then
                                                    iP4 = iR
                                                End If
                                            End If
                                        Next iR
                                        ' Goes on with at most two rows, or with up to four when
                                        ' nothing is stacked, that is iSTKCNT and
                                        ' STKTEIAN(0).intNum both 0.
                                        If iCnt <= 2 OrElse (iCnt <= 4 AndAlso iSTKCNT = STKTEIAN(0).intNum AndAlso STKTEIAN(0).intNum = 0) Then
                                            ' For rows that were not found iP is 0, so the values
                                            ' of CRLT(0) are read for them.
                                            iC1 = Sentaku(TeDD.intNum).CRLT(iP1).intC
                                            iT1 = Sentaku(TeDD.intNum).CRLT(iP1).intT
                                            iC2 = Sentaku(TeDD.intNum).CRLT(iP2).intC
                                            iT2 = Sentaku(TeDD.intNum).CRLT(iP2).intT
                                            iC3 = Sentaku(TeDD.intNum).CRLT(iP3).intC
                                            iT3 = Sentaku(TeDD.intNum).CRLT(iP3).intT
                                            iC4 = Sentaku(TeDD.intNum).CRLT(iP4).intC
                                            iT4 = Sentaku(TeDD.intNum).CRLT(iP4).intT
                                            ' A class or teacher shared with an earlier row is set
                                            ' to 0 so it is examined once; index 0 is then looked
                                            ' up in InClass(0) and InTeach(0). Example: classes 5,
                                            ' 5 and 7 give iC1 5, iC2 0 and iC3 7.
                                            If iC1 = iC2 Then iC2 = 0
                                            If iC1 = iC3 Or iC2 = iC3 Then iC3 = 0
                                            If iC1 = iC4 Or iC2 = iC4 Or iC3 = iC4 Then iC4 = 0
                                            If iT1 = iT2 Then iT2 = 0
                                            If iT1 = iT3 Or iT2 = iT3 Then iT3 = 0
                                            If iT1 = iT4 Or iT2 = iT4 Or iT3 = iT4 Then iT4 = 0
                                            ' The first row's class holds one occupant while its
                                            ' teacher and the second row's class and teacher are
                                            ' free, with at most two rows: swap and recurse as for
                                            ' a JUGYO piece.
                                            If InClass(iC1).DDHH(M, N).intNum(0) = 1 AndAlso InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso
                                                InClass(iC2).DDHH(M, N).intNum(0) = 0 AndAlso InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                TeDD.intLEN = 1 AndAlso InClass2(iC1).DDHH(M, N).intHOPT(1) < 20 AndAlso iCnt <= 2 Then
                                                iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                                If iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) Then
                                                    wkTeian.intTEIAN = 0
                                                    wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                    wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                    wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                    wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                    Call sTeiLenSet(wkTeian)
                                                    wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                    Call sTeiIN(TeDD, wkTeian, M, N)
                                                    TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                    If TeNAMAX = TmpNextTeian Then
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                    Call sTeiOUT(TeDD, wkTeian, M, N)
                                                Else
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                            Else
                                                ' Otherwise the rows are tried the other way round,
                                                ' with the second row's class and teacher first.
                                                iC1 = Sentaku(TeDD.intNum).CRLT(iP2).intC
                                                iT1 = Sentaku(TeDD.intNum).CRLT(iP2).intT
                                                iC2 = Sentaku(TeDD.intNum).CRLT(iP1).intC
                                                iT2 = Sentaku(TeDD.intNum).CRLT(iP1).intT
                                                If iC1 = iC2 Then iC2 = 0
                                                If iT1 = iT2 Then iT2 = 0
                                                If InClass(iC1).DDHH(M, N).intNum(0) = 1 AndAlso InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso
                                                    InClass(iC2).DDHH(M, N).intNum(0) = 0 AndAlso InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                    TeDD.intLEN = 1 AndAlso iCnt <= 2 Then
                                                    iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                                    If iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) Then
                                                        wkTeian.intTEIAN = 0
                                                        wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                        wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                        wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                        wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                        Call sTeiLenSet(wkTeian)
                                                        wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                        Call sTeiIN(TeDD, wkTeian, M, N)
                                                        TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                        If TeNAMAX = TmpNextTeian Then
                                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                        End If
                                                        Call sTeiOUT(TeDD, wkTeian, M, N)
                                                    Else
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                Else
                                                    ' Reloads the classes and swaps the teachers back so that iC1
                                                    ' and iT1 belong to the first participant again for the batch
                                                    ' attempts below.
                                                    iC1 = Sentaku(TeDD.intNum).CRLT(iP1).intC : iC2 = Sentaku(TeDD.intNum).CRLT(iP2).intC
                                                    iSwap = iT1 : iT1 = iT2 : iT2 = iSwap
                                                    ' Both rows use one class holding two entries of the
                                                    ' same piece, both teachers are free, fTKHantei of
                                                    ' the occupant's intHOPT is 2 (intHOPT 30) and there
                                                    ' are exactly two rows.
                                                    If iC1 = iC2 AndAlso InClass(iC1).DDHH(M, N).intNum(0) = 2 AndAlso
                                                        InClass(iC1).DDHH(M, N).intNum(1) = InClass(iC1).DDHH(M, N).intNum(2) AndAlso
                                                        InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                        TeDD.intLEN = 1 AndAlso fTKHantei(InClass2(iC1).DDHH(M, N).intHOPT(1)) = 2 AndAlso iCnt = 2 Then
                                                        iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                                        If iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) Then
                                                            wkTeian.intTEIAN = 0
                                                            wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                            wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                            wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                            wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                            Call sTeiLenSet(wkTeian)
                                                            wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                            Call sTeiIN(TeDD, wkTeian, M, N)
                                                            TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                            If TmpNextTeian = TeNAMAX Then
                                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                            End If
                                                            Call sTeiOUT(TeDD, wkTeian, M, N)
                                                        Else
                                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                        End If
                                                    ElseIf (InClass(iC1).DDHH(M, N).intNum(0) = 1 OrElse
                                                        (InClass(iC1).DDHH(M, N).intNum(0) = 2 AndAlso InClass(iC1).DDHH(M, N).intNum(1) = InClass(iC1).DDHH(M, N).intNum(2))) AndAlso
                                                        (InClass(iC2).DDHH(M, N).intNum(0) = 1 Or
                                                        (InClass(iC2).DDHH(M, N).intNum(0) = 2 AndAlso InClass(iC2).DDHH(M, N).intNum(1) = InClass(iC2).DDHH(M, N).intNum(2))) AndAlso
                                                        TeDD.intLEN = 1 AndAlso
                                                        fTKHantei(InClass2(iC1).DDHH(M, N).intHOPT(1)) <= 2 AndAlso InClass2(iC2).DDHH(M, N).intHOPT(1) < 20 AndAlso
                                                        InTeach(iT1).DDHH(M, N).intNum(0) <= 1 AndAlso InTeach(iT2).DDHH(M, N).intNum(0) <= 1 AndAlso
                                                        STKTEIAN(0).intNum = iSTKCNT AndAlso STKTEIAN(0).intNum = 0 Then
                                                        '複数講座を一括して退避し再帰する
                                                        iNum1 = InClass(iC1).DDHH(M, N).intNum(1)
                                                        ' Batch case: each of the first two classes holds
                                                        ' one piece or two entries of one piece, fTKHantei
                                                        ' is at most 2 (intHOPT 10, 30 or a value it maps to
                                                        ' 0), the teachers hold at most one entry each and
                                                        ' the stack is empty. When both classes show the
                                                        ' same run of the same piece, iNum2 becomes 0 so
                                                        ' that run is lifted once.
                                                        iNum2 = InClass(iC2).DDHH(M, N).intNum(1)
                                                        If iNum1 = iNum2 AndAlso InClass2(iC1).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                            InClass2(iC1).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                            iNum2 = 0
                                                        End If
                                                        ' For classes 3 and 4 and teachers 1 to 4 the
                                                        ' occupant number ends as -1 when it cannot move
                                                        ' (fTKHantei above 2, the piece itself, intKnum
                                                        ' unequal to intJnum, or more occupants than the
                                                        ' pattern allows), 0 when the cell is free or shows
                                                        ' a run already collected, and the piece number
                                                        ' otherwise.
                                                        iNum3 = 0 : iNum4 = 0 : iNumT1 = 0 : iNumT2 = 0 : iNumT3 = 0 : iNumT4 = 0
                                                        'クラス3
                                                        If InClass(iC3).DDHH(M, N).intNum(0) = 1 Or
                                                            (InClass(iC3).DDHH(M, N).intNum(0) = 2 AndAlso InClass(iC3).DDHH(M, N).intNum(1) = InClass(iC3).DDHH(M, N).intNum(2)) Then
                                                            iNum3 = InClass(iC3).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InClass2(iC3).DDHH(M, N).intHOPT(1)) > 2 OrElse iNum3 = TeDD.intNum OrElse
                                                                InClass(iC3).DDHH(M, N).intKnum(1) <> InClass2(iC3).DDHH(M, N).intJnum(1) Then
                                                                iNum3 = -1
                                                            End If
                                                            If iNum3 = iNum1 AndAlso InClass2(iC3).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InClass2(iC3).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNum3 = 0
                                                            ElseIf iNum3 = iNum2 AndAlso InClass2(iC3).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InClass2(iC3).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNum3 = 0
                                                            End If
                                                        ElseIf InClass(iC3).DDHH(M, N).intNum(0) > 0 Then
                                                            ' Any other occupied class cell blocks the batch.
                                                            iNum3 = -1
                                                        End If
                                                        'クラス4
                                                        If InClass(iC4).DDHH(M, N).intNum(0) = 1 Or
                                                            (InClass(iC4).DDHH(M, N).intNum(0) = 2 AndAlso InClass(iC4).DDHH(M, N).intNum(1) = InClass(iC4).DDHH(M, N).intNum(2)) Then
                                                            iNum4 = InClass(iC4).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InClass2(iC4).DDHH(M, N).intHOPT(1)) > 2 OrElse iNum4 = TeDD.intNum OrElse
                                                                InClass(iC4).DDHH(M, N).intKnum(1) <> InClass2(iC4).DDHH(M, N).intJnum(1) Then
                                                                iNum4 = -1
                                                            End If
                                                            If iNum4 = iNum1 AndAlso InClass2(iC4).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InClass2(iC4).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNum4 = 0
                                                            ElseIf iNum4 = iNum2 AndAlso InClass2(iC4).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InClass2(iC4).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNum4 = 0
                                                            ElseIf iNum4 = iNum3 AndAlso InClass2(iC4).DDHH(M, N).intJnum(1) = InClass2(iC3).DDHH(M, N).intJnum(1) AndAlso
                                                                InClass2(iC4).DDHH(M, N).intHOPT(1) = InClass2(iC3).DDHH(M, N).intHOPT(1) Then
                                                                iNum4 = 0
                                                            End If
                                                        ElseIf InClass(iC4).DDHH(M, N).intNum(0) > 0 Then
                                                            iNum4 = -1
                                                        End If
                                                        '教師1
                                                        If InTeach(iT1).DDHH(M, N).intNum(0) = 1 Then
                                                            ' Teachers follow the same rule, but a teacher cell
                                                            ' with two or more entries blocks the batch with no
                                                            ' same-piece exception.
                                                            iNumT1 = InTeach(iT1).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1)) > 2 OrElse iNumT1 = TeDD.intNum OrElse
                                                                InTeach(iT1).DDHH(M, N).intKnum(1) <> InTeach2(iT1).DDHH(M, N).intJnum(1) Then
                                                                iNumT1 = -1
                                                            End If
                                                            If iNumT1 = iNum1 AndAlso InTeach2(iT1).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT1).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT1 = 0
                                                            ElseIf iNumT1 = iNum2 AndAlso InTeach2(iT1).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT1).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT1 = 0
                                                            ElseIf iNumT1 = iNum3 AndAlso InTeach2(iT1).DDHH(M, N).intJnum(1) = InClass2(iC3).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT1).DDHH(M, N).intHOPT(1) = InClass2(iC3).DDHH(M, N).intHOPT(1) Then
                                                                iNumT1 = 0
                                                            ElseIf iNumT1 = iNum4 AndAlso InTeach2(iT1).DDHH(M, N).intJnum(1) = InClass2(iC4).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT1).DDHH(M, N).intHOPT(1) = InClass2(iC4).DDHH(M, N).intHOPT(1) Then
                                                                iNumT1 = 0
                                                            End If
                                                        ElseIf InTeach(iT1).DDHH(M, N).intNum(0) > 1 Then
                                                            iNumT1 = -1
                                                        End If
                                                        '教師2
                                                        If InTeach(iT2).DDHH(M, N).intNum(0) = 1 Then
                                                            iNumT2 = InTeach(iT2).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InTeach2(iT2).DDHH(M, N).intHOPT(1)) > 2 OrElse iNumT2 = TeDD.intNum OrElse
                                                                InTeach(iT2).DDHH(M, N).intKnum(1) <> InTeach2(iT2).DDHH(M, N).intJnum(1) Then
                                                                iNumT2 = -1
                                                            End If
                                                            If iNumT2 = iNum1 AndAlso InTeach2(iT2).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT2).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT2 = 0
                                                            ElseIf iNumT2 = iNum2 AndAlso InTeach2(iT2).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT2).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT2 = 0
                                                            ElseIf iNumT2 = iNum3 AndAlso InTeach2(iT2).DDHH(M, N).intJnum(1) = InClass2(iC3).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT2).DDHH(M, N).intHOPT(1) = InClass2(iC3).DDHH(M, N).intHOPT(1) Then
                                                                iNumT2 = 0
                                                            ElseIf iNumT2 = iNum4 AndAlso InTeach2(iT2).DDHH(M, N).intJnum(1) = InClass2(iC4).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT2).DDHH(M, N).intHOPT(1) = InClass2(iC4).DDHH(M, N).intHOPT(1) Then
                                                                iNumT2 = 0
                                                            ElseIf iNumT2 = iNumT1 AndAlso InTeach2(iT2).DDHH(M, N).intJnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT2).DDHH(M, N).intHOPT(1) = InTeach2(iT1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT2 = 0
                                                            End If
                                                        ElseIf InTeach(iT2).DDHH(M, N).intNum(0) > 1 Then
                                                            iNumT2 = -1
                                                        End If
                                                        '教師3
                                                        If InTeach(iT3).DDHH(M, N).intNum(0) = 1 Then
                                                            iNumT3 = InTeach(iT3).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InTeach2(iT3).DDHH(M, N).intHOPT(1)) > 2 OrElse iNumT3 = TeDD.intNum OrElse
                                                                InTeach(iT3).DDHH(M, N).intKnum(1) <> InTeach2(iT3).DDHH(M, N).intJnum(1) Then
                                                                iNumT3 = -1
                                                            End If
                                                            If iNumT3 = iNum1 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            ElseIf iNumT3 = iNum2 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            ElseIf iNumT3 = iNum3 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InClass2(iC3).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InClass2(iC3).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            ElseIf iNumT3 = iNum4 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InClass2(iC4).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InClass2(iC4).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            ElseIf iNumT3 = iNumT1 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InTeach2(iT1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            ElseIf iNumT3 = iNumT2 AndAlso InTeach2(iT3).DDHH(M, N).intJnum(1) = InTeach2(iT2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT3).DDHH(M, N).intHOPT(1) = InTeach2(iT2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT3 = 0
                                                            End If
                                                        ElseIf InTeach(iT3).DDHH(M, N).intNum(0) > 1 Then
                                                            iNumT3 = -1
                                                        End If
                                                        '教師4
                                                        If InTeach(iT4).DDHH(M, N).intNum(0) = 1 Then
                                                            iNumT4 = InTeach(iT4).DDHH(M, N).intNum(1)
                                                            If fTKHantei(InTeach2(iT4).DDHH(M, N).intHOPT(1)) > 2 OrElse iNumT4 = TeDD.intNum OrElse
                                                                InTeach(iT4).DDHH(M, N).intKnum(1) <> InTeach2(iT4).DDHH(M, N).intJnum(1) Then
                                                                iNumT4 = -1
                                                            End If
                                                            If iNumT4 = iNum1 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InClass2(iC1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNum2 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InClass2(iC2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNum3 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InClass2(iC3).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InClass2(iC3).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNum4 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InClass2(iC4).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InClass2(iC4).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNumT1 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InTeach2(iT1).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNumT2 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InTeach2(iT2).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InTeach2(iT2).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            ElseIf iNumT4 = iNumT3 AndAlso InTeach2(iT4).DDHH(M, N).intJnum(1) = InTeach2(iT3).DDHH(M, N).intJnum(1) AndAlso
                                                                InTeach2(iT4).DDHH(M, N).intHOPT(1) = InTeach2(iT3).DDHH(M, N).intHOPT(1) Then
                                                                iNumT4 = 0
                                                            End If
                                                        ElseIf InTeach(iT4).DDHH(M, N).intNum(0) > 1 Then
                                                            iNumT4 = -1
                                                        End If
                                                        ' Every collected number must be zero or more, the
                                                        ' first two occupants must be other pieces with
                                                        ' intKnum equal to intJnum, and the stack must still
                                                        ' be empty.
                                                        If iNum3 >= 0 AndAlso iNum4 >= 0 AndAlso iNumT1 >= 0 AndAlso iNumT2 >= 0 AndAlso iNumT3 >= 0 AndAlso iNumT4 >= 0 AndAlso
                                                            iNum1 <> TeDD.intNum AndAlso InClass(iC1).DDHH(M, N).intKnum(1) = InClass2(iC1).DDHH(M, N).intJnum(1) AndAlso
                                                            iNum2 <> TeDD.intNum AndAlso InClass(iC2).DDHH(M, N).intKnum(1) = InClass2(iC2).DDHH(M, N).intJnum(1) AndAlso
                                                            STKTEIAN(0).intNum = iSTKCNT AndAlso STKTEIAN(0).intNum = 0 Then
                                                            iStk = STKTEIAN(0).intNum
                                                            ' The first occupant becomes wkTeian, the piece
                                                            ' recursed on; the others are pushed onto STKTEIAN
                                                            ' and lifted out.
                                                            wkTeian.intTEIAN = 0
                                                            wkTeian.intSJ = fSJHantei(InClass2(iC1).DDHH(M, N).intHOPT(1))
                                                            wkTeian.intNum = InClass(iC1).DDHH(M, N).intNum(1)
                                                            wkTeian.intKnum = InClass(iC1).DDHH(M, N).intKnum(1)
                                                            wkTeian.intJnum = InClass2(iC1).DDHH(M, N).intJnum(1)
                                                            Call sTeiLenSet(wkTeian)
                                                            wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                            If iNum2 > 0 Then
                                                                wkTeianC2.intTEIAN = 0
                                                                wkTeianC2.intSJ = fSJHantei(InClass2(iC2).DDHH(M, N).intHOPT(1))
                                                                wkTeianC2.intNum = InClass(iC2).DDHH(M, N).intNum(1)
                                                                wkTeianC2.intKnum = InClass(iC2).DDHH(M, N).intKnum(1)
                                                                wkTeianC2.intJnum = InClass2(iC2).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianC2)
                                                                wkTeianC2.intSDD = M : wkTeianC2.intSHH = N : wkTeianC2.intDDD = 0 : wkTeianC2.intDHH = 0
                                                                ' Each push raises iSTKCNT and STKTEIAN(0).intNum
                                                                ' together and lifts the occupant out at its own
                                                                ' offset hour.
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianC2.Clones()
                                                                iHH = N + wkTeianC2.intJnum - wkTeianC2.intKnum
                                                                If wkTeianC2.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianC2.intNum, wkTeianC2.intJnum, wkTeianC2.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianC2.intNum, wkTeianC2.intJnum, wkTeianC2.intLEN, M, iHH)
                                                                End If
                                                            Else
                                                                ' With no second occupant, wkTeianC2 gets a
                                                                ' placeholder with intLEN 1 so the length test
                                                                ' before the recursion can pass.
                                                                wkTeianC2.intTEIAN = 0 : wkTeianC2.intSJ = 1 : wkTeianC2.intNum = 0
                                                                wkTeianC2.intKnum = 0 : wkTeianC2.intJnum = 0 : wkTeianC2.intLEN = 1
                                                                wkTeianC2.intSDD = 0 : wkTeianC2.intSHH = 0 : wkTeianC2.intDDD = 0 : wkTeianC2.intDHH = 0
                                                                iNum2 = 0
                                                            End If
                                                            If iNum3 > 0 Then
                                                                wkTeianC3.intTEIAN = 0
                                                                wkTeianC3.intSJ = fSJHantei(InClass2(iC3).DDHH(M, N).intHOPT(1))
                                                                wkTeianC3.intNum = InClass(iC3).DDHH(M, N).intNum(1)
                                                                wkTeianC3.intKnum = InClass(iC3).DDHH(M, N).intKnum(1)
                                                                wkTeianC3.intJnum = InClass2(iC3).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianC3)
                                                                wkTeianC3.intSDD = M : wkTeianC3.intSHH = N : wkTeianC3.intDDD = 0 : wkTeianC3.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianC3.Clones()
                                                                iHH = N + wkTeianC3.intJnum - wkTeianC3.intKnum
                                                                If wkTeianC3.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianC3.intNum, wkTeianC3.intJnum, wkTeianC3.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianC3.intNum, wkTeianC3.intJnum, wkTeianC3.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNum4 > 0 Then
                                                                wkTeianC4.intTEIAN = 0
                                                                wkTeianC4.intSJ = fSJHantei(InClass2(iC4).DDHH(M, N).intHOPT(1))
                                                                wkTeianC4.intNum = InClass(iC4).DDHH(M, N).intNum(1)
                                                                wkTeianC4.intKnum = InClass(iC4).DDHH(M, N).intKnum(1)
                                                                wkTeianC4.intJnum = InClass2(iC4).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianC4)
                                                                wkTeianC4.intSDD = M : wkTeianC4.intSHH = N : wkTeianC4.intDDD = 0 : wkTeianC4.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianC4.Clones()
                                                                iHH = N + wkTeianC4.intJnum - wkTeianC4.intKnum
                                                                If wkTeianC4.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianC4.intNum, wkTeianC4.intJnum, wkTeianC4.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianC4.intNum, wkTeianC4.intJnum, wkTeianC4.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT1 > 0 Then
                                                                wkTeianT1.intTEIAN = 0
                                                                wkTeianT1.intSJ = fSJHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1))
                                                                wkTeianT1.intNum = InTeach(iT1).DDHH(M, N).intNum(1)
                                                                wkTeianT1.intKnum = InTeach(iT1).DDHH(M, N).intKnum(1)
                                                                wkTeianT1.intJnum = InTeach2(iT1).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianT1)
                                                                wkTeianT1.intSDD = M : wkTeianT1.intSHH = N : wkTeianT1.intDDD = 0 : wkTeianT1.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianT1.Clones()
                                                                iHH = N + wkTeianT1.intJnum - wkTeianT1.intKnum
                                                                If wkTeianT1.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianT1.intNum, wkTeianT1.intJnum, wkTeianT1.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianT1.intNum, wkTeianT1.intJnum, wkTeianT1.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT2 > 0 Then
                                                                wkTeianT2.intTEIAN = 0
                                                                wkTeianT2.intSJ = fSJHantei(InTeach2(iT2).DDHH(M, N).intHOPT(1))
                                                                wkTeianT2.intNum = InTeach(iT2).DDHH(M, N).intNum(1)
                                                                wkTeianT2.intKnum = InTeach(iT2).DDHH(M, N).intKnum(1)
                                                                wkTeianT2.intJnum = InTeach2(iT2).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianT2)
                                                                wkTeianT2.intSDD = M : wkTeianT2.intSHH = N : wkTeianT2.intDDD = 0 : wkTeianT2.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianT2.Clones()
                                                                iHH = N + wkTeianT2.intJnum - wkTeianT2.intKnum
                                                                If wkTeianT2.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianT2.intNum, wkTeianT2.intJnum, wkTeianT2.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianT2.intNum, wkTeianT2.intJnum, wkTeianT2.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT3 > 0 Then
                                                                wkTeianT3.intTEIAN = 0
                                                                wkTeianT3.intSJ = fSJHantei(InTeach2(iT3).DDHH(M, N).intHOPT(1))
                                                                wkTeianT3.intNum = InTeach(iT3).DDHH(M, N).intNum(1)
                                                                wkTeianT3.intKnum = InTeach(iT3).DDHH(M, N).intKnum(1)
                                                                wkTeianT3.intJnum = InTeach2(iT3).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianT3)
                                                                wkTeianT3.intSDD = M : wkTeianT3.intSHH = N : wkTeianT3.intDDD = 0 : wkTeianT3.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianT3.Clones()
                                                                iHH = N + wkTeianT3.intJnum - wkTeianT3.intKnum
                                                                If wkTeianT3.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianT3.intNum, wkTeianT3.intJnum, wkTeianT3.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianT3.intNum, wkTeianT3.intJnum, wkTeianT3.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT4 > 0 Then
                                                                wkTeianT4.intTEIAN = 0
                                                                wkTeianT4.intSJ = fSJHantei(InTeach2(iT4).DDHH(M, N).intHOPT(1))
                                                                wkTeianT4.intNum = InTeach(iT4).DDHH(M, N).intNum(1)
                                                                wkTeianT4.intKnum = InTeach(iT4).DDHH(M, N).intKnum(1)
                                                                wkTeianT4.intJnum = InTeach2(iT4).DDHH(M, N).intJnum(1)
                                                                Call sTeiLenSet(wkTeianT4)
                                                                wkTeianT4.intSDD = M : wkTeianT4.intSHH = N : wkTeianT4.intDDD = 0 : wkTeianT4.intDHH = 0
                                                                iSTKCNT += 1
                                                                STKTEIAN(0).intNum += 1
                                                                STKTEIAN(STKTEIAN(0).intNum) = wkTeianT4.Clones()
                                                                iHH = N + wkTeianT4.intJnum - wkTeianT4.intKnum
                                                                If wkTeianT4.intSJ = 1 Then
                                                                    AIgogo.sJOutTujyo(wkTeianT4.intNum, wkTeianT4.intJnum, wkTeianT4.intLEN, M, iHH)
                                                                Else
                                                                    AIgogo.sJOutTujyo2(wkTeianT4.intNum, wkTeianT4.intJnum, wkTeianT4.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            ' The first occupant is swapped out for the piece;
                                                            ' the recursion runs only when the first and second
                                                            ' occupants are one period each, and deeper free
                                                            ' periods pop the stacked occupants one by one.
                                                            Call sTeiIN(TeDD, wkTeian, M, N)
                                                            TenaLEVEL += 1
                                                            If wkTeianC2.intLEN = 1 AndAlso wkTeian.intLEN = 1 Then
                                                                Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0)
                                                            End If
                                                            TenaLEVEL -= 1
                                                            ' Removes this proposal when the recursion added
                                                            ' nothing.
                                                            If TmpNextTeian = TeNAMAX Then
                                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                            End If
                                                            Call sTeiOUT(TeDD, wkTeian, M, N)
                                                            ' Stacked occupants go back in the reverse of the
                                                            ' push order, T4 first and C2 last.
                                                            If iNumT4 > 0 Then
                                                                iHH = N + wkTeianT4.intJnum - wkTeianT4.intKnum
                                                                If wkTeianT4.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianT4.intNum, wkTeianT4.intJnum, wkTeianT4.intLEN, M, iHH, wkTeianT4.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianT4.intNum, wkTeianT4.intJnum, wkTeianT4.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT3 > 0 Then
                                                                iHH = N + wkTeianT3.intJnum - wkTeianT3.intKnum
                                                                If wkTeianT3.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianT3.intNum, wkTeianT3.intJnum, wkTeianT3.intLEN, M, iHH, wkTeianT3.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianT3.intNum, wkTeianT3.intJnum, wkTeianT3.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT2 > 0 Then
                                                                iHH = N + wkTeianT2.intJnum - wkTeianT2.intKnum
                                                                If wkTeianT2.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianT2.intNum, wkTeianT2.intJnum, wkTeianT2.intLEN, M, iHH, wkTeianT2.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianT2.intNum, wkTeianT2.intJnum, wkTeianT2.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNumT1 > 0 Then
                                                                iHH = N + wkTeianT1.intJnum - wkTeianT1.intKnum
                                                                If wkTeianT1.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianT1.intNum, wkTeianT1.intJnum, wkTeianT1.intLEN, M, iHH, wkTeianT1.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianT1.intNum, wkTeianT1.intJnum, wkTeianT1.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNum4 > 0 Then
                                                                iHH = N + wkTeianC4.intJnum - wkTeianC4.intKnum
                                                                If wkTeianC4.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianC4.intNum, wkTeianC4.intJnum, wkTeianC4.intLEN, M, iHH, wkTeianC4.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianC4.intNum, wkTeianC4.intJnum, wkTeianC4.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNum3 > 0 Then
                                                                iHH = N + wkTeianC3.intJnum - wkTeianC3.intKnum
                                                                If wkTeianC3.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianC3.intNum, wkTeianC3.intJnum, wkTeianC3.intLEN, M, iHH, wkTeianC3.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianC3.intNum, wkTeianC3.intJnum, wkTeianC3.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                            If iNum2 > 0 Then
                                                                iHH = N + wkTeianC2.intJnum - wkTeianC2.intKnum
                                                                If wkTeianC2.intSJ = 1 Then
                                                                    AIgogo.sJSetTujyo(wkTeianC2.intNum, wkTeianC2.intJnum, wkTeianC2.intLEN, M, iHH, wkTeianC2.intKnum)
                                                                Else
                                                                    AIgogo.sJSetTujyo2(wkTeianC2.intNum, wkTeianC2.intJnum, wkTeianC2.intLEN, M, iHH)
                                                                End If
                                                            End If
                                                        Else
                                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                        End If
                                                    Else
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                End If
                                            End If
                                        Else
                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                        End If
                                    End If
                                Else
                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                End If
                            End If
                        ' Code 21 adds nothing.
                        Case 1 + 20
                        ' Code 22 is handled through the teacher, with the same cap, length and
                        ' depth conditions as code 20.
                        Case 2 + 20
                            '==== 教師の空きコマ＝玉砕 ========================
                            If TeNAMAX < 22000 AndAlso TeDD.intLEN = 1 AndAlso TenaLEVEL < gintSIKO Then
                                ' Records the proposal before trying, and remembers the list state
                                ' so it can be removed when nothing follows.
                                TeAnnEDA += 1
                                Call sTeianINC(TeDD, M, N)
                                TmpNextTeian = TeNAMAX : TmpAnnEDA = TeAnnEDA
                                '同一授業ループ検出
                                j = 0
                                If TenaLEVEL > 1 Then
                                    For k = 1 To TenaLEVEL - 1
                                        If TELVL(k).intSJ = TELVL(TenaLEVEL).intSJ AndAlso
                                                            TELVL(k).intNum = TELVL(TenaLEVEL).intNum Then
                                            j = 1
                                            Exit For
                                        End If
                                    Next k
                                End If
                                If j = 0 Then
                                    If TeDD.intSJ = 1 Then
                                        iC1 = JUGYO(TeDD.intNum).CRLT.intC
                                        iT1 = JUGYO(TeDD.intNum).CRLT.intT
                                        ' JUGYO piece: the teacher's single occupant is taken when
                                        ' the class is free, or when the teacher's and the class's
                                        ' first occupants are the same piece; its intHOPT must be
                                        ' below 20.
                                        If (InTeach(iT1).DDHH(M, N).intNum(0) = 1 AndAlso InClass(iC1).DDHH(M, N).intNum(0) = 0 AndAlso
                                            TeDD.intLEN = 1 AndAlso InTeach2(iT1).DDHH(M, N).intHOPT(1) < 20) OrElse
                                            (InTeach(iT1).DDHH(M, N).intNum(1) = InClass(iC1).DDHH(M, N).intNum(1) AndAlso
                                            TeDD.intLEN = 1 AndAlso InTeach2(iT1).DDHH(M, N).intHOPT(1) < 20) Then
                                            iNum1 = InTeach(iT1).DDHH(M, N).intNum(1)
                                            wkTeian.intTEIAN = 0
                                            wkTeian.intSJ = fSJHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1))
                                            wkTeian.intNum = InTeach(iT1).DDHH(M, N).intNum(1)
                                            wkTeian.intKnum = InTeach(iT1).DDHH(M, N).intKnum(1)
                                            wkTeian.intJnum = InTeach2(iT1).DDHH(M, N).intJnum(1)
                                            Call sTeiLenSet(wkTeian)
                                            wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                            ' Only one-period occupants are swapped; the swap and
                                            ' its reversal use direct JUGYO calls at hour N.
                                            If wkTeian.intLEN = 1 Then
                                                AIgogo.sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, M, N)
                                                AIgogo.sJSetTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N, TeDD.intKnum)
                                                TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                If TeNAMAX = TmpNextTeian Then
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                                ' Reverses the swap: the piece comes out and the
                                                ' occupant goes back.
                                                AIgogo.sJOutTujyo(TeDD.intNum, TeDD.intJnum, TeDD.intLEN, M, N)
                                                AIgogo.sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, M, N, wkTeian.intKnum)
                                            Else
                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                            End If
                                        Else
                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                        End If
                                    Else
                                        ' Sentaku piece: iP1 is the first row with ○ at intKnum
                                        ' and iP2 the last such row; with more than two rows
                                        ' nothing is tried.
                                        iCnt = 0 : iP1 = 0 : iP2 = 0
                                        For iR = 1 To Sentaku(TeDD.intNum).intCRLTMAX
                                            If Mid(New String(Sentaku(TeDD.intNum).CRLT(iR).jFlg), TeDD.intKnum, 1) = "○" Then
                                                iCnt += 1
                                                If iCnt = 1 Then
                                                    iP1 = iR
                                                Else
                                                    iP2 = iR
                                                End If
                                            End If
                                        Next iR
                                        If iCnt <= 2 Then
                                            iC1 = Sentaku(TeDD.intNum).CRLT(iP1).intC
                                            iT1 = Sentaku(TeDD.intNum).CRLT(iP1).intT
                                            iC2 = Sentaku(TeDD.intNum).CRLT(iP2).intC
                                            iT2 = Sentaku(TeDD.intNum).CRLT(iP2).intT
                                            ' Shared classes or teachers are set to 0 as in the
                                            ' class case.
                                            If iC1 = iC2 Then iC2 = 0
                                            If iT1 = iT2 Then iT2 = 0
                                            ' The first row's teacher holds one occupant with
                                            ' intHOPT below 20, while both classes and the second
                                            ' teacher are free.
                                            If InTeach(iT1).DDHH(M, N).intNum(0) = 1 AndAlso InClass(iC1).DDHH(M, N).intNum(0) = 0 AndAlso
                                                InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso InClass(iC2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                TeDD.intLEN = 1 AndAlso InTeach2(iT1).DDHH(M, N).intHOPT(1) < 20 Then
                                                iNum1 = InTeach(iT1).DDHH(M, N).intNum(1)
                                                If iNum1 <> TeDD.intNum AndAlso InTeach(iT1).DDHH(M, N).intKnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) Then
                                                    wkTeian.intTEIAN = 0
                                                    wkTeian.intSJ = fSJHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1))
                                                    wkTeian.intNum = InTeach(iT1).DDHH(M, N).intNum(1)
                                                    wkTeian.intKnum = InTeach(iT1).DDHH(M, N).intKnum(1)
                                                    wkTeian.intJnum = InTeach2(iT1).DDHH(M, N).intJnum(1)
                                                    Call sTeiLenSet(wkTeian)
                                                    wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                    Call sTeiIN(TeDD, wkTeian, M, N)
                                                    TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                    If TeNAMAX = TmpNextTeian Then
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                    Call sTeiOUT(TeDD, wkTeian, M, N)
                                                Else
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                            Else
                                                ' Otherwise the rows are tried the other way round;
                                                ' no zeroing of shared indices happens on this path.
                                                iC1 = Sentaku(TeDD.intNum).CRLT(iP2).intC
                                                iT1 = Sentaku(TeDD.intNum).CRLT(iP2).intT
                                                iC2 = Sentaku(TeDD.intNum).CRLT(iP1).intC
                                                iT2 = Sentaku(TeDD.intNum).CRLT(iP1).intT
                                                If InTeach(iT1).DDHH(M, N).intNum(0) = 1 AndAlso InClass(iC1).DDHH(M, N).intNum(0) = 0 AndAlso
                                                    InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso InClass(iC2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                    TeDD.intLEN = 1 AndAlso InTeach2(iT1).DDHH(M, N).intHOPT(1) < 20 Then
                                                    iNum1 = InTeach(iT1).DDHH(M, N).intNum(1)
                                                    If iNum1 <> TeDD.intNum AndAlso InTeach(iT1).DDHH(M, N).intKnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) Then
                                                        wkTeian.intTEIAN = 0
                                                        wkTeian.intSJ = fSJHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1))
                                                        wkTeian.intNum = InTeach(iT1).DDHH(M, N).intNum(1)
                                                        wkTeian.intKnum = InTeach(iT1).DDHH(M, N).intKnum(1)
                                                        wkTeian.intJnum = InTeach2(iT1).DDHH(M, N).intJnum(1)
                                                        Call sTeiLenSet(wkTeian)
                                                        wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                        Call sTeiIN(TeDD, wkTeian, M, N)
                                                        TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                        If TeNAMAX = TmpNextTeian Then
                                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                        End If
                                                        Call sTeiOUT(TeDD, wkTeian, M, N)
                                                    Else
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                ElseIf InTeach(iT1).DDHH(M, N).intNum(0) = 2 AndAlso
                                                    InTeach(iT1).DDHH(M, N).intNum(1) = InTeach(iT1).DDHH(M, N).intNum(2) AndAlso
                                                    TeDD.intLEN = 1 AndAlso InTeach2(iT1).DDHH(M, N).intHOPT(1) < 40 AndAlso
                                                    InTeach2(iT1).DDHH(M, N).intHOPT(1) >= 30 AndAlso InTeach(iT2).DDHH(M, N).intNum(0) = 0 AndAlso
                                                    InClass(iC1).DDHH(M, N).intNum(0) = 0 AndAlso InClass(iC2).DDHH(M, N).intNum(0) = 0 Then
                                                    ' Reached when the first teacher's cell holds two
                                                    ' entries of the same piece with intHOPT from 30 to
                                                    ' 39 and the second teacher and both classes are
                                                    ' free.
                                                    iNum1 = InTeach(iT1).DDHH(M, N).intNum(1)
                                                    If iNum1 <> TeDD.intNum AndAlso InTeach(iT1).DDHH(M, N).intKnum(1) = InTeach2(iT1).DDHH(M, N).intJnum(1) Then
                                                        wkTeian.intTEIAN = 0
                                                        wkTeian.intSJ = fSJHantei(InTeach2(iT1).DDHH(M, N).intHOPT(1))
                                                        wkTeian.intNum = InTeach(iT1).DDHH(M, N).intNum(1)
                                                        wkTeian.intKnum = InTeach(iT1).DDHH(M, N).intKnum(1)
                                                        wkTeian.intJnum = InTeach2(iT1).DDHH(M, N).intJnum(1)
                                                        Call sTeiLenSet(wkTeian)
                                                        wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                        Call sTeiIN(TeDD, wkTeian, M, N)
                                                        TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                        If TmpNextTeian = TeNAMAX Then
                                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                        End If
                                                        Call sTeiOUT(TeDD, wkTeian, M, N)
                                                    Else
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                Else
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                            End If
                                        Else
                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                        End If
                                    End If
                                Else
                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                End If
                            End If
                        ' Code 23 adds nothing.
                        Case 3 + 20
                        ' Code 24 is handled through the room of a JUGYO piece; for Sentaku pieces
                        ' the proposal is only removed.
                        Case 4 + 20
                            '==== 教室の空きコマ＝玉砕 ========================
                            If TeNAMAX < 22000 AndAlso TeDD.intLEN = 1 AndAlso TenaLEVEL < gintSIKO Then
                                TeAnnEDA += 1
                                Call sTeianINC(TeDD, M, N)
                                TmpNextTeian = TeNAMAX : TmpAnnEDA = TeAnnEDA
                                '同一授業ループ検出
                                j = 0
                                If TenaLEVEL > 1 Then
                                    For k = 1 To TenaLEVEL - 1
                                        If TELVL(k).intSJ = TELVL(TenaLEVEL).intSJ AndAlso
                                                            TELVL(k).intNum = TELVL(TenaLEVEL).intNum Then
                                            j = 1
                                            Exit For
                                        End If
                                    Next k
                                End If
                                If j = 0 Then
                                    If TeDD.intSJ = 1 Then
                                        iR = JUGYO(TeDD.intNum).CRLT.intR
                                        iC1 = JUGYO(TeDD.intNum).CRLT.intC
                                        ' D, reset to 0 for each period, is passed to INumFind and
                                        ' then used as the index into the room's cell.
                                        If InRoom(iR).DDHH(M, N).INumFind(TeDD.intNum, D) Then
                                            iC2 = JUGYO(InRoom(iR).DDHH(M, N).intNum(D)).CRLT.intC
                                            iT2 = JUGYO(InRoom(iR).DDHH(M, N).intNum(D)).CRLT.intT
                                        End If
                                        iT1 = JUGYO(TeDD.intNum).CRLT.intT
                                        ' The room has at least one occupant, the teacher and the
                                        ' class are free, the piece is one period long and entry
                                        ' D's intHOPT is below 20.
                                        If InRoom(iR).DDHH(M, N).intNum(0) >= 1 AndAlso TeDD.intLEN = 1 AndAlso
                                            InTeach(iT1).DDHH(M, N).intNum(0) = 0 AndAlso InRoom2(iR).DDHH(M, N).intHOPT(D) < 20 AndAlso
                                            InClass(iC1).DDHH(M, N).intNum(0) = 0 Then
                                            iNum1 = InRoom(iR).DDHH(M, N).intNum(D)
                                            If iNum1 <> TeDD.intNum AndAlso InRoom(iR).DDHH(M, N).intKnum(D) = InRoom2(iR).DDHH(M, N).intJnum(D) Then
                                                wkTeian.intTEIAN = 0
                                                wkTeian.intSJ = fSJHantei(InRoom2(iR).DDHH(M, N).intHOPT(D))
                                                wkTeian.intNum = InRoom(iR).DDHH(M, N).intNum(D)
                                                wkTeian.intKnum = InRoom(iR).DDHH(M, N).intKnum(D)
                                                wkTeian.intJnum = InRoom2(iR).DDHH(M, N).intJnum(D)
                                                Call sTeiLenSet(wkTeian)
                                                wkTeian.intSDD = M : wkTeian.intSHH = N : wkTeian.intDDD = 0 : wkTeian.intDHH = 0
                                                ' Only one-period occupants are swapped.
                                                If wkTeian.intLEN = 1 Then
                                                    Call sTeiIN(TeDD, wkTeian, M, N)
                                                    TenaLEVEL += 1 : Call sTeianGO2(wkTeian, tblINDH2, ANN3, 0) : TenaLEVEL -= 1
                                                    If TeNAMAX = TmpNextTeian Then
                                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                    End If
                                                    Call sTeiOUT(TeDD, wkTeian, M, N)
                                                Else
                                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                                End If
                                            Else
                                                TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                            End If
                                        Else
                                            TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                        End If
                                    Else
                                        TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                    End If
                                Else
                                    TeNAMAX -= 1 : TeAnnEDA = TmpAnnEDA - 1
                                End If
                            End If
                        Case Else
                    End Select
                Next N
                '再帰ループリターン
                If JNT = 1 Then
                    Exit For
                End If
            End If
        Next M

        ' Returns a copy of the piece and a copy of this level's check table.
        Tteian = TeDD.Clones
        anAri.iNM = CType(tblINDH.iNM.Clone(), Integer(,))
    End Sub

    ''' <summary>
    ''' Fills wkTei from the first occupant of cell (iD, iH) of a pair of In tables, the same steps
    ''' the search writes out inline: intSJ from intHOPT, intNum and intKnum from In1, intJnum from
    ''' In2, intLEN from sTeiLenSet, source (iD, iH) and no target.
    ''' </summary>
    Sub sWkTeianSet(ByRef wkTei As tblTEIAN, ByRef In1 As tblIN, ByRef In2 As tblIN2, ByRef iD As Integer, ByRef iH As Integer)
        wkTei.intTEIAN = 0
        wkTei.intSJ = fSJHantei(In2.DDHH(iD, iH).intHOPT(1))
        wkTei.intNum = In1.DDHH(iD, iH).intNum(1)
        wkTei.intKnum = In1.DDHH(iD, iH).intKnum(1)
        wkTei.intJnum = In2.DDHH(iD, iH).intJnum(1)
        sTeiLenSet(wkTei)
        wkTei.intSDD = iD : wkTei.intSHH = iH : wkTei.intDDD = 0 : wkTei.intDHH = 0
    End Sub
    ''' <summary>
    ''' Builds TenaTBL1 and TenaTBL2. TenaTBL1 first lists usable periods where free teachers minus
    ''' free classes is near its minimum, then every usable period in shuffled order. TenaTBL2 first
    ''' lists fixed hours per day, picked by gintHiruyasumi, for days with the most usable periods
    ''' first, then the remaining usable periods in shuffled order.
    ''' </summary>
    Sub TenaTBLMake()
        Dim DD As Integer, HH As Integer, i As Integer, buf As Integer, tbl(20) As Integer, tblD(20) As Integer
        Dim X As Integer, Y As Integer '計算用
        Dim tblINDD As tbl1416, tblINTHD As tbl1416, tblCNT As tbl1416
        Dim AC As Integer, AC2 As Integer '仮定数
        Dim cDMIN As Integer
        Dim WkDH As tblJIKAN
        tblINDD = New tbl1416(True)
        tblINTHD = New tbl1416(True)
        tblCNT = New tbl1416(True)
        ' tbl counts each day's usable periods (gintKihon 1 or 9) and tblD starts as the day
        ' numbers; both arrays hold indices up to 20.
        For DD = 1 To gintDay
            tbl(DD) = 0
            tblD(DD) = DD
            For HH = 1 To gintHour
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    tbl(DD) = tbl(DD) + 1
                End If
            Next HH
        Next DD
        ' Bubble sort of days by usable count, most first; the strict comparison keeps equal days
        ' in their original order. Example: counts 5, 6, 6 for days 1 to 3 give tblD 2, 3, 1.
        If gintDay > 1 Then
            For DD = 1 To gintDay - 1
                For HH = 1 To gintDay - DD
                    If tbl(HH) < tbl(HH + 1) Then
                        buf = tbl(HH) : tbl(HH) = tbl(HH + 1) : tbl(HH + 1) = buf
                        buf = tblD(HH) : tblD(HH) = tblD(HH + 1) : tblD(HH + 1) = buf
                    End If
                Next HH
            Next DD
        End If
        ' Copies, so the working grids can be zeroed without touching gintKihon.
        TenaWK1.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        Tenawk2.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        buf = 0
        ' RndDHtbl starts as the identity table.
        ReDim RndDHtbl(gintDay, gintHour) '元の定義
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    buf = buf + 1
                Else
                    TenaWK1.iNM(DD, HH) = 0
                    Tenawk2.iNM(DD, HH) = 0
                End If
            Next HH
        Next DD
        ' Both lists get room for one entry per period plus element 0.
        ReDim TenaTBL1((gintDay * gintHour))
        ReDim TenaTBL2((gintDay * gintHour))
        ' Reseeds the random generator from the system timer so each call shuffles differently.
        Randomize()
        '再配置
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                ' Int(Rnd() * gintDay) is 0 to gintDay - 1 and never gintDay, so subtracting the
                ' comparison's True (-1) always adds 1, giving 1 to gintDay. Swaps happen only
                ' when both cells are usable.
                X = Int(Rnd() * gintDay) : X = X - (X <> gintDay)
                Y = Int(Rnd() * gintHour) : Y = Y - (Y <> gintHour)
                If TenaWK1.iNM(DD, HH) > 0 And TenaWK1.iNM(X, Y) > 0 Then
                    WkDH = RndDHtbl(DD, HH).Clones()
                    RndDHtbl(DD, HH) = RndDHtbl(X, Y).Clones()
                    RndDHtbl(X, Y) = WkDH.Clones()
                End If
            Next HH
        Next DD
        ' tblINDD counts the classes with no occupant at each period.
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                For i = 1 To gintClass
                    If InClass(i).DDHH(DD, HH).intNum(0) = 0 Then tblINDD.iNM(DD, HH) = tblINDD.iNM(DD, HH) + 1
                Next
                tblINTHD.iNM(DD, HH) = gintTeach
                '未処理授業の現状 tblINTHD から移動後空きの教師を減する
            Next HH
        Next DD
        ' tblINTHD starts at gintTeach and loses one per teacher with an occupant, leaving the
        ' free teachers; tblCNT is free teachers minus free classes and cDMIN its minimum.
        ' Example: 10 free teachers and 8 free classes give 2.
        cDMIN = 9999
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                For i = 1 To gintTeach
                    If InTeach(i).DDHH(DD, HH).intNum(0) > 0 Then
                        tblINTHD.iNM(DD, HH) = tblINTHD.iNM(DD, HH) - 1
                    End If
                Next
                tblCNT.iNM(DD, HH) = tblINTHD.iNM(DD, HH) - tblINDD.iNM(DD, HH)
                If cDMIN > tblCNT.iNM(DD, HH) Then
                    cDMIN = tblCNT.iNM(DD, HH)
                End If
            Next HH
        Next DD

        'テーブルTenaTBL1に格納
        AC2 = 0
        If gintDay > 12 Then MsgBox("")
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    ' First part of TenaTBL1: usable periods whose tblCNT is less than cDMIN + 3,
                    ' in day and hour order. With cDMIN 2, values 2, 3 and 4 qualify and 5 does
                    ' not.
                    If cDMIN + 3 > tblCNT.iNM(DD, HH) Then
                        AC2 = AC2 + 1
                        TenaTBL1(AC2).DDx = DD : TenaTBL1(AC2).HHx = HH
                    End If
                End If
            Next
        Next
        AC = AC2
        ' Grows TenaTBL1 so the second part, every usable period, fits after the first; periods
        ' from the first part are listed again there.
        ReDim Preserve TenaTBL1((gintDay * gintHour + AC2))

        For DD = 1 To gintDay
            For HH = 1 To gintHour
                ' RndDHtbl at a usable slot holds a usable period, because swaps only exchanged
                ' usable slots, so this part lists all usable periods in shuffled order.
                If TenaWK1.iNM(DD, HH) > 0 Then
                    AC2 = AC2 + 1
                    TenaTBL1(AC2) = RndDHtbl(DD, HH).Clones
                End If
            Next
        Next
        ' Element 0 stores the total count.
        TenaTBL1(0).DDx = AC2 : TenaTBL1(0).HHx = AC2

        AC2 = 0
        ' TenaTBL2 starts with fixed hours for each day in tblD order, chosen by gintHiruyasumi;
        ' each listed hour is cleared in Tenawk2 so it is not listed again later.
        Select Case gintHiruyasumi
            ' Hours 2 and 1 are added for every day without checking Tenawk2, then hour 4 if it is
            ' still usable.
            Case 3
                For DD = 1 To gintDay
                    X = tblD(DD)
                    If X > 12 Then MsgBox("")
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 2
                    Tenawk2.iNM(X, 2) = 0
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 1
                    Tenawk2.iNM(X, 1) = 0
                    If gintHour >= 4 Then
                        If Tenawk2.iNM(X, 4) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 4
                            Tenawk2.iNM(X, 4) = 0
                        End If
                    End If
                Next
            ' Hour 3, hour 5 if still usable, then hour 1.
            Case 4
                For DD = 1 To gintDay
                    X = tblD(DD)
                    If X > 12 Then MsgBox("")
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 3
                    Tenawk2.iNM(X, 3) = 0
                    If gintHour >= 5 Then
                        If Tenawk2.iNM(X, 5) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 5
                            Tenawk2.iNM(X, 5) = 0
                        End If
                    End If
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 1
                    Tenawk2.iNM(X, 1) = 0
                Next
            ' Hours 4 and 1, hour 6 if still usable, then hours 2 and 3.
            Case 5
                For DD = 1 To gintDay
                    X = tblD(DD)
                    If X > 12 Then MsgBox("")
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 4
                    Tenawk2.iNM(X, 4) = 0
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 1
                    Tenawk2.iNM(X, 1) = 0
                    If gintHour >= 6 Then
                        If Tenawk2.iNM(X, 6) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 6
                            Tenawk2.iNM(X, 6) = 0
                        End If
                    End If
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 2
                    Tenawk2.iNM(X, 2) = 0
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 3
                    Tenawk2.iNM(X, 3) = 0
                Next
            ' Hours 5, 9, 1, 7, 3 and 11 in that order, each only when the day has that hour and
            ' it is still usable, except hour 1, which is added without checking.
            Case Else
                For DD = 1 To gintDay
                    X = tblD(DD)
                    If X > 12 Then MsgBox("")
                    If gintHour >= 5 Then
                        If Tenawk2.iNM(X, 5) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 5
                            Tenawk2.iNM(X, 5) = 0
                        End If
                    End If
                    If gintHour >= 9 Then
                        If Tenawk2.iNM(X, 9) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 9
                            Tenawk2.iNM(X, 9) = 0
                        End If
                    End If
                    AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 1
                    Tenawk2.iNM(X, 1) = 0
                    If gintHour >= 7 Then
                        If Tenawk2.iNM(X, 7) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 7
                            Tenawk2.iNM(X, 7) = 0
                        End If
                    End If
                    If gintHour >= 3 Then
                        If Tenawk2.iNM(X, 3) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 3
                            Tenawk2.iNM(X, 3) = 0
                        End If
                    End If
                    If gintHour >= 11 Then
                        If Tenawk2.iNM(X, 11) > 0 Then
                            AC2 = AC2 + 1 : TenaTBL2(AC2).DDx = X : TenaTBL2(AC2).HHx = 11
                            Tenawk2.iNM(X, 11) = 0
                        End If
                    End If
                Next
        End Select
        Randomize()
        ' Random pass over entries AC to AC2: where Rnd() exceeds 0.77, the entry is exchanged
        ' with a random index X when X is above AC.
        For HH = AC To AC2
            If Rnd() > 0.77 Then
                X = Int(Rnd() * AC2)
                If X > AC Then
                    WkDH = TenaTBL2(HH).Clones
                    TenaTBL2(HH) = TenaTBL2(X).Clones
                    TenaTBL2(X) = WkDH.Clones
                End If
            End If
        Next
        ' Resets RndDHtbl and shuffles it again, now only between periods Tenawk2 still marks, so
        ' the tail of TenaTBL2 is the remaining usable periods in random order.
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
            Next HH
        Next DD
        '空時間帯のランダム移動

        Randomize()
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                X = Int(Rnd() * gintDay) : X = X - (X <> gintDay)
                Y = Int(Rnd() * gintHour) : Y = Y - (Y <> gintHour)
                If Tenawk2.iNM(DD, HH) > 0 And Tenawk2.iNM(X, Y) > 0 Then
                    WkDH = RndDHtbl(DD, HH).Clones
                    RndDHtbl(DD, HH) = RndDHtbl(X, Y).Clones
                    RndDHtbl(X, Y) = WkDH.Clones
                End If
            Next HH
        Next DD

        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If Tenawk2.iNM(DD, HH) > 0 Then
                    AC2 = AC2 + 1
                    ' Entries beyond gintDay * gintHour are counted but not stored, so element 0
                    ' can exceed the number of entries actually filled.
                    If AC2 <= gintDay * gintHour Then ' NOT Out of range
                        TenaTBL2(AC2) = RndDHtbl(DD, HH).Clones
                    End If
                End If
            Next
        Next
        TenaTBL2(0).DDx = AC2 : TenaTBL2(0).HHx = AC2
    End Sub

    ''' <summary>
    ''' Variant of TenaTBLMake for elective SS: the first part of TenaTBL1 favours periods where few
    ''' of the elective's teachers are free. It falls back to TenaTBLMake when SS is 0, when the
    ''' elective has no CRLT rows, or when that free-teacher count is the same at every period.
    ''' TenaTBL2 gets no fixed-hour part here and holds the usable periods in shuffled order.
    ''' </summary>
    Sub TenaTBLMakeS(ByRef SS As Integer)
        Dim DD As Integer, HH As Integer, i As Integer, j As Integer, buf As Integer, tbl(20) As Integer, tblD(20) As Integer
        Dim X As Integer, Y As Integer '計算用
        Dim tblINDD As tbl1416, tblINTHD As tbl1416, tblCNT As tbl1416
        Dim AC As Integer, AC2 As Integer '仮定数
        Dim cDMAX As Integer
        Dim WkDH As tblJIKAN
        tblINDD = New tbl1416(True)
        tblINTHD = New tbl1416(True)
        tblCNT = New tbl1416(True)
        If SS = 0 Or Sentaku(SS).intCRLTMAX = 0 Then
            TenaTBLMake()
            Exit Sub
        End If

        ' Same day ranking and usable-period grids as in TenaTBLMake.
        For DD = 1 To gintDay
            tbl(DD) = 0
            tblD(DD) = DD
            For HH = 1 To gintHour
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    tbl(DD) = tbl(DD) + 1
                End If
            Next HH
        Next DD
        If gintDay > 1 Then
            For DD = 1 To gintDay - 1
                For HH = 1 To gintDay - DD
                    If tbl(HH) < tbl(HH + 1) Then
                        buf = tbl(HH) : tbl(HH) = tbl(HH + 1) : tbl(HH + 1) = buf
                        buf = tblD(HH) : tblD(HH) = tblD(HH + 1) : tblD(HH + 1) = buf
                    End If
                Next HH
            Next DD
        End If
        TenaWK1.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        Tenawk2.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
        buf = 0
        ReDim RndDHtbl(gintDay, gintHour) '元の定義
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    buf = buf + 1
                Else
                    TenaWK1.iNM(DD, HH) = 0
                    Tenawk2.iNM(DD, HH) = 0
                End If
            Next HH
        Next DD
        ReDim TenaTBL1((gintDay * gintHour))
        ReDim TenaTBL2((gintDay * gintHour))
        Randomize()
        '再配置
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                ' Same 1-to-gintDay and 1-to-gintHour random indices as in TenaTBLMake; swaps stay
                ' between usable periods.
                X = Int(Rnd() * gintDay) : X = X - (X <> gintDay)
                Y = Int(Rnd() * gintHour) : Y = Y - (Y <> gintHour)
                If TenaWK1.iNM(DD, HH) > 0 And TenaWK1.iNM(X, Y) > 0 Then
                    WkDH = RndDHtbl(DD, HH).Clones
                    RndDHtbl(DD, HH) = RndDHtbl(X, Y).Clones
                    RndDHtbl(X, Y) = WkDH.Clones
                End If
            Next HH
        Next DD

        tblINDD = New tbl1416(True)
        tblINTHD = New tbl1416(True)
        tblCNT = New tbl1416(True)
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                For i = 1 To gintClass
                    For j = 1 To Sentaku(SS).intCRLTMAX
                        If InClass(i).DDHH(DD, HH).intNum(0) = 0 And i = Sentaku(SS).CRLT(j).intC Then
                            tblINDD.iNM(DD, HH) = tblINDD.iNM(DD, HH) + 1
                            Exit For
                        End If
                    Next
                Next
            Next
        Next
        ' j is reused as the minimum and cDMAX holds the maximum of tblINTHD over all periods.
        j = 9999 : cDMAX = 0
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                For i = 1 To gintTeach
                    For X = 1 To Sentaku(SS).intCRLTMAX
                        ' Free teachers of the elective are counted in tblINTHD.
                        If InTeach(i).DDHH(DD, HH).intNum(0) = 0 And i = Sentaku(SS).CRLT(X).intT Then
                            tblINTHD.iNM(DD, HH) = tblINTHD.iNM(DD, HH) + 1
                            Exit For
                        End If
                    Next
                Next
                If j > tblINTHD.iNM(DD, HH) Then j = tblINTHD.iNM(DD, HH)
                If cDMAX < tblINTHD.iNM(DD, HH) Then cDMAX = tblINTHD.iNM(DD, HH)
            Next HH
        Next DD
        ' Equal minimum and maximum means the count cannot rank periods, so the general table is
        ' built instead.
        If cDMAX = j Then
            TenaTBLMake()
            Exit Sub
        End If


        'テーブルTenaTBL1に格納
        AC2 = 0
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Then
                    ' Usable periods with fewer than j + 3 free teachers of the elective come
                    ' first. With a minimum of 1, periods with 1, 2 or 3 qualify.
                    If j + 3 > tblINTHD.iNM(DD, HH) Then
                        AC2 = AC2 + 1
                        TenaTBL1(AC2).DDx = DD : TenaTBL1(AC2).HHx = HH
                    End If
                End If
            Next
        Next
        AC = AC2
        ' The second part appends every usable period in shuffled order, as in TenaTBLMake.
        ReDim Preserve TenaTBL1((gintDay * gintHour + AC2))

        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If TenaWK1.iNM(DD, HH) > 0 Then
                    AC2 = AC2 + 1
                    TenaTBL1(AC2) = RndDHtbl(DD, HH).Clones
                End If
            Next
        Next
        TenaTBL1(0).DDx = AC2 : TenaTBL1(0).HHx = AC2
        AC2 = 0

        Randomize()
        For HH = AC To AC2
            If Rnd() > 0.77 Then
                X = Int(Rnd() * AC2)
                If X > AC Then
                    WkDH = TenaTBL2(HH).Clones
                    TenaTBL2(HH) = TenaTBL2(X).Clones
                    TenaTBL2(X) = WkDH.Clones
                End If
            End If
        Next
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
            Next HH
        Next DD
        '空時間帯のランダム移動

        Randomize()
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                X = Int(Rnd() * gintDay) : X = X - (X <> gintDay)
                Y = Int(Rnd() * gintHour) : Y = Y - (Y <> gintHour)
                If Tenawk2.iNM(DD, HH) > 0 And Tenawk2.iNM(X, Y) > 0 Then
                    WkDH = RndDHtbl(DD, HH).Clones
                    RndDHtbl(DD, HH) = RndDHtbl(X, Y).Clones
                    RndDHtbl(X, Y) = WkDH.Clones
                End If
            Next HH
        Next DD

        ' TenaTBL2 is filled from index 1 with the usable periods in the new shuffled order.
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If Tenawk2.iNM(DD, HH) > 0 Then
                    AC2 = AC2 + 1
                    If AC2 <= gintDay * gintHour Then ' NOT Out of range
                        TenaTBL2(AC2) = RndDHtbl(DD, HH).Clones
                    End If
                End If
            Next
        Next
        TenaTBL2(0).DDx = AC2 : TenaTBL2(0).HHx = AC2

    End Sub

    ''' <summary>
    ''' Sorts TenatblV entries 1 to TenatblVCnt by crltV then crltNumV, both ascending, then
    ''' compacts them: an entry equal to the one before it is dropped, and so is one of crltV 1, 2,
    ''' 3 or 4 whose flag TenaVFLGC, TenaVFLGR, TenaVFLGL or TenaVFLGT is 0. Entry 1 is always kept,
    ''' and kept entries from position 2 get SNumV equal to their new position.
    ''' </summary>
    Sub sTenatblV()
        Dim i As Integer, j As Integer
        Dim buffV As Integer, buffVN As Integer
        ' Zero or one entry needs no sorting; the compaction is skipped too.
        If TenatblVCnt <= 1 Then Exit Sub
        ' Bubble passes move smaller values toward index 1; ties on crltV are ordered by crltNumV.
        For i = 1 To TenatblVCnt - 1
            For j = TenatblVCnt - 1 To i Step -1
                If TenatblV(j).crltV > TenatblV(j + 1).crltV Then
                    buffV = TenatblV(j).crltV
                    buffVN = TenatblV(j).crltNumV
                    TenatblV(j).crltV = TenatblV(j + 1).crltV
                    TenatblV(j).crltNumV = TenatblV(j + 1).crltNumV
                    TenatblV(j + 1).crltV = buffV
                    TenatblV(j + 1).crltNumV = buffVN
                ElseIf TenatblV(j).crltV = TenatblV(j + 1).crltV And TenatblV(j).crltNumV > TenatblV(j + 1).crltNumV Then
                    buffV = TenatblV(j).crltV
                    buffVN = TenatblV(j).crltNumV
                    TenatblV(j).crltV = TenatblV(j + 1).crltV
                    TenatblV(j).crltNumV = TenatblV(j + 1).crltNumV
                    TenatblV(j + 1).crltV = buffV
                    TenatblV(j + 1).crltNumV = buffVN
                End If
            Next j
        Next i
        '重複の抹消
        buffVN = 1
        For i = 2 To TenatblVCnt
            ' Example after sorting: (1, 4), (1, 4), (2, 7) with TenaVFLGR 0 keeps only the first
            ' entry and gives a count of 1.
            If TenatblV(i - 1).crltV = TenatblV(i).crltV And TenatblV(i - 1).crltNumV = TenatblV(i).crltNumV Then
                'continue for
            ElseIf TenatblV(i).crltV = 1 And TenaVFLGC = 0 Then
                'continue for
            ElseIf TenatblV(i).crltV = 2 And TenaVFLGR = 0 Then
                'continue for
            ElseIf TenatblV(i).crltV = 3 And TenaVFLGL = 0 Then
                'continue for
            ElseIf TenatblV(i).crltV = 4 And TenaVFLGT = 0 Then
                'continue for
            Else
                buffVN = buffVN + 1
                TenatblV(buffVN).SNumV = buffVN
                TenatblV(buffVN).crltV = TenatblV(i).crltV
                TenatblV(buffVN).crltNumV = TenatblV(i).crltNumV
            End If
        Next i

        ' The count becomes the number kept, and the array keeps one spare slot above it.
        TenatblVCnt = buffVN
        ReDim Preserve TenatblV(TenatblVCnt + 1)
    End Sub

    ''' <summary>
    ''' Resizes TenatblV to upper bound ReCount, keeping existing entries; TenatblVCnt is left
    ''' unchanged.
    ''' </summary>
    Sub TenatblReDim(ReCount As Integer)
        ReDim Preserve TenatblV(ReCount)
    End Sub

    ''' <summary>
    ''' Entry of TenatblV: crltV is a category from 1 to 4 that sTenatblV checks against the four
    ''' TenaVFLG flags, crltNumV a number within it and SNumV the position assigned by sTenatblV.
    ''' </summary>
    Structure TenaTBL
        Dim SNumV As Integer
        Dim crltV As Integer
        Dim crltNumV As Integer
        Public Function Clones() As TenaTBL
            Return DirectCast(MemberwiseClone(), TenaTBL)
        End Function
    End Structure

    ''' <summary>
    ''' Maps intHOPT 10-13 and 20-23 to 1, 30-33 and 40-43 to 2, and anything else to 0; unlike
    ''' fSJHantei, 0 maps to 0.
    ''' </summary>
    Public Function fintSJ(ByVal intHOPT As Integer) As Integer
        fintSJ = 0
        Select Case intHOPT
            Case 10 To 13, 20 To 23
                fintSJ = 1
            Case 30 To 33, 40 To 43
                fintSJ = 2
        End Select
    End Function


    ''' <summary>
    ''' Puts wkTeian in place of wkTeian2 on day i: wkTeian2 is lifted first so the period is free,
    ''' then wkTeian is set, each at hour j plus its own intJnum - intKnum. Example: j 4 with
    ''' wkTeian2's intJnum and intKnum both 2 lifts it at hour 4. sTeiOUT with the same arguments
    ''' reverses this.
    ''' </summary>
    Sub sTeiIN(ByRef wkTeian As tblTEIAN, ByRef wkTeian2 As TENAOSI.tblTEIAN, ByRef i As Integer, ByRef j As Integer)
        Dim K As Integer
        K = j + wkTeian2.intJnum - wkTeian2.intKnum
        If wkTeian2.intSJ = 1 Then
            AIgogo.sJOutTujyo(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        Else
            AIgogo.sJOutTujyo2(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        End If
        K = j + wkTeian.intJnum - wkTeian.intKnum
        If wkTeian.intSJ = 1 Then
            AIgogo.sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K, wkTeian.intKnum)
        Else
            AIgogo.sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        End If
    End Sub
    ''' <summary>
    ''' Like sTeiIN but lifts two pieces, wkTeian2 and then wkTeian3, before setting wkTeian;
    ''' sTeiOUT2 with the same arguments reverses it.
    ''' </summary>
    Sub sTeiIN2(ByRef wkTeian As tblTEIAN, ByRef wkTeian2 As TENAOSI.tblTEIAN, ByRef wkTeian3 As TENAOSI.tblTEIAN, ByRef i As Integer, ByRef j As Integer)
        Dim K As Integer
        K = j + wkTeian2.intJnum - wkTeian2.intKnum
        If wkTeian2.intSJ = 1 Then
            AIgogo.sJOutTujyo(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        Else
            AIgogo.sJOutTujyo2(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        End If
        K = j + wkTeian3.intJnum - wkTeian3.intKnum
        If wkTeian3.intSJ = 1 Then
            AIgogo.sJOutTujyo(wkTeian3.intNum, wkTeian3.intJnum, wkTeian3.intLEN, i, K)
        Else
            AIgogo.sJOutTujyo2(wkTeian3.intNum, wkTeian3.intJnum, wkTeian3.intLEN, i, K)
        End If
        K = j + wkTeian.intJnum - wkTeian.intKnum
        If wkTeian.intSJ = 1 Then
            AIgogo.sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K, wkTeian.intKnum)
        Else
            AIgogo.sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        End If
    End Sub
    ''' <summary>
    ''' Reverse of sTeiIN: wkTeian is taken out first and wkTeian2 set back, using the same offsets
    ''' sTeiIN used.
    ''' </summary>
    Sub sTeiOUT(ByRef wkTeian As tblTEIAN, ByRef wkTeian2 As TENAOSI.tblTEIAN, ByRef i As Integer, ByRef j As Integer)
        Dim K As Integer
        K = j + wkTeian.intJnum - wkTeian.intKnum
        If wkTeian.intSJ = 1 Then
            AIgogo.sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        Else
            AIgogo.sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        End If
        K = j + wkTeian2.intJnum - wkTeian2.intKnum
        If wkTeian2.intSJ = 1 Then
            AIgogo.sJSetTujyo(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K, wkTeian2.intKnum)
        Else
            AIgogo.sJSetTujyo2(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        End If
    End Sub
    ''' <summary>
    ''' Reverse of sTeiIN2: wkTeian comes out, then wkTeian3 and wkTeian2 go back in the opposite
    ''' order of their removal.
    ''' </summary>
    Sub sTeiOUT2(ByRef wkTeian As tblTEIAN, ByRef wkTeian2 As TENAOSI.tblTEIAN, ByRef wkTeian3 As TENAOSI.tblTEIAN, ByRef i As Integer, ByRef j As Integer)
        Dim K As Integer
        K = j + wkTeian.intJnum - wkTeian.intKnum
        If wkTeian.intSJ = 1 Then
            AIgogo.sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        Else
            AIgogo.sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, i, K)
        End If
        K = j + wkTeian3.intJnum - wkTeian3.intKnum
        If wkTeian3.intSJ = 1 Then
            AIgogo.sJSetTujyo(wkTeian3.intNum, wkTeian3.intJnum, wkTeian3.intLEN, i, K, wkTeian3.intKnum)
        Else
            AIgogo.sJSetTujyo2(wkTeian3.intNum, wkTeian3.intJnum, wkTeian3.intLEN, i, K)
        End If
        K = j + wkTeian2.intJnum - wkTeian2.intKnum
        If wkTeian2.intSJ = 1 Then
            AIgogo.sJSetTujyo(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K, wkTeian2.intKnum)
        Else
            AIgogo.sJSetTujyo2(wkTeian2.intNum, wkTeian2.intJnum, wkTeian2.intLEN, i, K)
        End If
    End Sub

    ''' <summary>
    ''' intLEN becomes the number of JYU entries sharing intJnum in JUGYO for intSJ 1 or in Sentaku
    ''' for any other value; no match leaves 0. Example: intJnum values 1, 2, 2, 3 and intJnum 2
    ''' give 2.
    ''' </summary>
    Sub sTeiLenSet(ByRef wkTeian2 As TENAOSI.tblTEIAN)
        Dim K As Integer

        wkTeian2.intLEN = 0
        If wkTeian2.intSJ = 1 Then
            For K = 1 To JUGYO(wkTeian2.intNum).JYU.numMAX
                If JUGYO(wkTeian2.intNum).JYU.intJnum(K) = wkTeian2.intJnum Then
                    wkTeian2.intLEN = wkTeian2.intLEN + 1
                End If
            Next K
        Else
            For K = 1 To Sentaku(wkTeian2.intNum).JYU.numMAX
                If Sentaku(wkTeian2.intNum).JYU.intJnum(K) = wkTeian2.intJnum Then
                    wkTeian2.intLEN = wkTeian2.intLEN + 1
                End If
            Next K
        End If
    End Sub

    ''' <summary>
    ''' Adds a substitute according to JisyuSJ: 0 creates a new one-period JUGYO piece at JisyuDD,
    ''' JisyuHH for class JisyuCC and teacher JisyuTTH; 1 detaches the marked period of
    ''' JUGYO(JisyuJJ), splitting it off when the piece has more than one entry, and gives it
    ''' teacher JisyuTTH; any other value adds a CRLT row to Sentaku(JisyuJJ) for period JisyuJnum
    ''' with the new teacher. All Jisyu fields are cleared afterwards so the next call starts from
    ''' zero.
    ''' </summary>
    Sub subMakeJisyu()
        ' Counters and the update flag are raised before any branch, including the early exit for
        ' electives.
        TesuCNT += 1 : ItteCount += 1
        gintUpdateFlg = 1
        Dim K As Integer, i As Integer, j As Integer
        Dim jj As Integer
        If JisyuSJ = 0 Then 'Class クラス
            sItteJ(0)
            K = 0
            ' Looks up a lesson by either of two names; when none exists one is appended, and
            ' Lesson, InLesson and InLesson2 are grown and reinitialised together so their indices
            ' stay aligned.
            For i = 1 To gintLesson
                If Trim(Lesson(i).strName) = "補充" Or Trim(Lesson(i).strName) = "自習監督" Then
                    K = i : Exit For
                End If
            Next i
            If K = 0 Then
                gintLesson += 1 : K = gintLesson
                ReDim Preserve Lesson(gintLesson + 1)
                InitTbLesson(Lesson)
                ReDim Preserve InLesson(gintLesson + 1)
                InitTbIN(InLesson)
                ReDim Preserve InLesson2(gintLesson + 1)
                InitTbIN2(InLesson2)
                Lesson(gintLesson) = tLesClones(New tblLesson(True))
                Lesson(gintLesson).strName = "自習監督"
                Lesson(gintLesson).strName1 = "自習"
                Lesson(gintLesson).strName2 = "自"
            End If
            '====
            gintJyugyo += 1
            ' The new piece has one JYU entry that is its own run (intJnum and intKnum 1) at
            ' JisyuDD, JisyuHH, with intHOPT 10.
            ReDim Preserve JUGYO(gintJyugyo + 1)
            InitTbJYUGYO(JUGYO)
            JUGYO(gintJyugyo).JYU.numMAX = 1
            JUGYO(gintJyugyo).JYU.intDnum(1) = JisyuDD
            JUGYO(gintJyugyo).JYU.intHnum(1) = JisyuHH
            JUGYO(gintJyugyo).JYU.intJnum(1) = 1
            JUGYO(gintJyugyo).JYU.intKnum(1) = 1
            JUGYO(gintJyugyo).JYU.intHOPT(1) = 10
            JUGYO(gintJyugyo).CRLT.intC = JisyuCC
            ' Without a room, the room-follows-class rule of sJchange applies: a room with the
            ' class's name, else the room with the class's index if it exists.
            If JisyuRR = 0 Then
                For i = 1 To gintRoom
                    If Trim(Class_Renamed(JUGYO(gintJyugyo).CRLT.intC).strName) = Trim(Room(i).strName) Then
                        JisyuRR = i : Exit For
                    End If
                Next i
                If JisyuRR = 0 And JUGYO(gintJyugyo).CRLT.intC <= gintRoom Then
                    JisyuRR = JUGYO(gintJyugyo).CRLT.intC
                End If
            End If
            JUGYO(gintJyugyo).CRLT.intR = JisyuRR
            JUGYO(gintJyugyo).CRLT.intL = K
            JUGYO(gintJyugyo).CRLT.intT = JisyuTTH
            JUGYO(gintJyugyo).strName = "補充"
        ElseIf JisyuSJ = 1 Then '授業を対象とした分割
            sItteJ(0)
            K = JisyuJJ
            jj = JisyuJJ : j = JisyuJnum : i = 0
            ' Takes out the marked period of JUGYO(JisyuJJ), passing a length of 0.
            AIgogo.sJOutTujyo(jj, j, i, JisyuDD, JisyuHH)
            ' A piece with more than one entry is split with fJSplit, and the piece at the highest
            ' index, gintJyugyo, is taken as the new one; a one-entry piece is changed in place.
            If JUGYO(JisyuJJ).JYU.numMAX > 1 Then
                jj = JisyuJJ
                MainAndSub.fJSplit(jj, JisyuJnum)
                K = gintJyugyo
            End If

            ' Teacher change from JisyuTT to JisyuTTH through sJchange, which also re-places the
            ' piece's periods.
            sJchange(K, 4, JisyuTT, JisyuTTH)
            JUGYO(K).strName = Trim("補:" & JUGYO(JisyuJJ).strName)
        Else  '選択科目の場合
            ' An elective is limited to 50 CRLT rows: at or above that a message is shown, the row
            ' count set to 50 and the Jisyu fields cleared, with no other change beyond the
            ' counters raised above.
            If Sentaku(JisyuJJ).intCRLTMAX >= 50 Then
                Call MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                Sentaku(JisyuJJ).intCRLTMAX = 50
                JisyuTT = 0 : JisyuCC = 0 : JisyuLL = 0 : JisyuRR = 0 : JisyuSJ = 0
                JisyuJNO = 0 : JisyuJJ = 0 : JisyuJnum = 0 : JisyuKnum = 0
                JisyuHOPT = 0 : JisyuHH = 0 : JisyuDD = 0
                Exit Sub
            End If
            sItteS(JisyuJJ)
            ' The new row copies row JisyuJNO's CRLT and names.
            Sentaku(JisyuJJ).intCRLTMAX = Sentaku(JisyuJJ).intCRLTMAX + 1
            Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX) = Sentaku(JisyuJJ).CRLT(JisyuJNO).Clones
            Sentaku(JisyuJJ).JName(Sentaku(JisyuJJ).intCRLTMAX) = Sentaku(JisyuJJ).JName(JisyuJNO)
            Sentaku(JisyuJJ).JName1(Sentaku(JisyuJJ).intCRLTMAX) = Sentaku(JisyuJJ).JName1(JisyuJNO)
            Sentaku(JisyuJJ).JName2(Sentaku(JisyuJJ).intCRLTMAX) = Sentaku(JisyuJJ).JName2(JisyuJNO)
            ' The new row's jFlg is blanked for every entry, then ○ at JisyuJnum moves from row
            ' JisyuJNO to the new row, so only the new row covers that period.
            For i = 1 To Sentaku(JisyuJJ).JYU.numMAX
                Mid(Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).jFlg, i, 1) = "　"
            Next i
            Mid(Sentaku(JisyuJJ).CRLT(JisyuJNO).jFlg, JisyuJnum, 1) = "　"
            Mid(Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).jFlg, JisyuJnum, 1) = "○"
            ' Teacher change on the new row only, through sSchange with the new row's index.
            sSchange(CShort(JisyuJJ), 4, CShort(JisyuTT), CShort(JisyuTTH), Sentaku(JisyuJJ).intCRLTMAX)
            Sentaku(JisyuJJ).JName(Sentaku(JisyuJJ).intCRLTMAX) = Trim("補:" & Sentaku(JisyuJJ).JName(JisyuJNO))

        End If
        JisyuTT = 0 : JisyuCC = 0 : JisyuLL = 0 : JisyuRR = 0 : JisyuSJ = 0
        JisyuJNO = 0 : JisyuJJ = 0 : JisyuJnum = 0 : JisyuKnum = 0
        JisyuHOPT = 0 : JisyuHH = 0 : JisyuDD = 0
        ' Rebuilds through sJSSETALL, repaints all forms and lets pending window messages run.
        sJSSETALL(False)
        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns 1 for intHOPT 10, 2 for 30, 3 for 11-13, 4 for 31-33, 5 for 20, 6 for 40, 7 for
    ''' 21-23, 8 for 41-43 and 9 for 90-99. Values 14-19, 34-39 and all others return 0, which the
    ''' tests for fTKHantei at most 2 in sTeianGO2 accept.
    ''' </summary>
    Function fTKHantei(ByRef iHOpt As Byte) As Integer
        Dim ibuf As Integer
        fTKHantei = 0
        ibuf = iHOpt
        Select Case ibuf
            Case 10 : Return 1
            Case 30 : Return 2
            Case 11 To 13 : Return 3
            Case 31 To 33 : Return 4
            Case 20 : Return 5
            Case 40 : Return 6
            Case 21 To 23 : Return 7
            Case 41 To 43 : Return 8
            Case 14, 15, 16, 17, 18, 19, 34, 35, 36, 37, 38, 39

            Case 90 To 99 : Return 9
            Case Else

        End Select
    End Function
    ''' <summary>
    ''' Returns 1 for 0, 10-13 and 20-23 and 2 for 30-33 and 40-43; any other value returns the
    ''' default 0, which the If intSJ = 1 ... Else tests in this module send down the Sentaku path.
    ''' </summary>
    Function fSJHantei(ByRef iHOpt As Byte) As Integer
        Select Case iHOpt
            Case 0, 10 To 13, 20 To 23
                Return 1
            Case 30 To 33, 40 To 43
                Return 2
        End Select
    End Function

    ''' <summary>
    ''' Lists the pieces occupying the room of TeOSI(iOSI) at its source period and opens frmRSel
    ''' when more than one distinct run is found. Nothing happens when the room is 0 or above
    ''' gintRoom, or when the cell holds fewer occupants than the room's intLEN.
    ''' </summary>
    Sub subRSel(ByRef iOSI As Integer)
        Dim MF As Integer, i As Integer, j As Integer, K As Integer, L As Integer, M As Integer, N As Integer, O As Integer

        ' Any runtime error in this routine is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        Array.Clear(TeTable, 0, TeTable.Length)
        gintTeTableMAX = 0
        If TeOSI(iOSI).intRR = 0 Or TeOSI(iOSI).intRR > gintRoom Then Exit Sub
        i = TeOSI(iOSI).intRR : M = TeOSI(iOSI).intSDD : N = TeOSI(iOSI).intSHH
        If InRoom(i).DDHH(M, N).intNum(0) < Room(i).intLEN Then Exit Sub

        For j = 1 To InRoom(i).DDHH(M, N).intNum(0)
            ' Only occupants with intHOPT 10-13 or 30-33 are listed.
            Select Case InRoom2(i).DDHH(M, N).intHOPT(j)
                Case 10 To 13, 30 To 33
                    gintTeTableMAX = gintTeTableMAX + 1
                    If gintTeTableMAX > UBound(TeTable) Then ReDim Preserve TeTable(gintTeTableMAX)
                    TeTable(gintTeTableMAX).intNum = InRoom(i).DDHH(M, N).intNum(j)
                    ' CShort(True) is -1, so an intHOPT above 29 gives intSJ 1 - (-1) = 2 and
                    ' anything lower gives 1.
                    TeTable(gintTeTableMAX).intSJ = 1 - CShort(InRoom2(i).DDHH(M, N).intHOPT(j) > 29)
                    TeTable(gintTeTableMAX).intJnum = InRoom2(i).DDHH(M, N).intJnum(j)
                    MF = 0
                    ' A run already listed with the same intSJ, intNum and intJnum is not added
                    ' twice; its slot is given back by decrementing the count, and the next entry
                    ' overwrites it.
                    If gintTeTableMAX > 1 Then
                        For L = 1 To gintTeTableMAX - 1
                            If TeTable(L).intSJ = TeTable(gintTeTableMAX).intSJ _
                                    And TeTable(L).intNum = TeTable(gintTeTableMAX).intNum _
                                    And TeTable(L).intJnum = TeTable(gintTeTableMAX).intJnum Then
                                MF = 1 : Exit For
                            End If
                        Next L
                    End If
                    If MF = 0 Then
                        TeTable(gintTeTableMAX).intKnum = InRoom(i).DDHH(M, N).intKnum(j)
                        TeTable(gintTeTableMAX).intLEN = 0
                        ' O takes the first non-zero hour among the run's JYU entries and intLEN
                        ' counts those entries; that hour becomes the source hour, with the cell's
                        ' day as the source day.
                        O = 0
                        If TeTable(gintTeTableMAX).intSJ = 1 Then
                            For K = 1 To JUGYO(TeTable(gintTeTableMAX).intNum).JYU.numMAX
                                If JUGYO(TeTable(gintTeTableMAX).intNum).JYU.intJnum(K) = TeTable(gintTeTableMAX).intJnum Then
                                    If O = 0 Then O = JUGYO(TeTable(gintTeTableMAX).intNum).JYU.intHnum(K)
                                    TeTable(gintTeTableMAX).intLEN = TeTable(gintTeTableMAX).intLEN + 1
                                End If
                            Next K
                        Else
                            For K = 1 To Sentaku(TeTable(gintTeTableMAX).intNum).JYU.numMAX
                                If Sentaku(TeTable(gintTeTableMAX).intNum).JYU.intJnum(K) = TeTable(gintTeTableMAX).intJnum Then
                                    If O = 0 Then O = Sentaku(TeTable(gintTeTableMAX).intNum).JYU.intHnum(K)
                                    TeTable(gintTeTableMAX).intLEN = TeTable(gintTeTableMAX).intLEN + 1
                                End If
                            Next K
                        End If
                        TeTable(gintTeTableMAX).intSDD = M : TeTable(gintTeTableMAX).intSHH = O
                        TeTable(gintTeTableMAX).intDDD = 0 : TeTable(gintTeTableMAX).intDHH = 0
                        ' Each entry records the room's intLEN in intRSel and the room index in
                        ' intRR.
                        TeTable(gintTeTableMAX).intRSel = Room(i).intLEN
                        TeTable(gintTeTableMAX).intRR = i
                    Else
                        gintTeTableMAX = gintTeTableMAX - 1
                    End If
            End Select
        Next j
        ' gintiOSI is set only when the dialog is about to open.
        If gintTeTableMAX > 1 Then
            gintiOSI = iOSI
            frmRSel.ShowDialog(mdi2019)
        End If
    End Sub
End Module
