' Compares the timetable cells that a class, Lesson entry, room or teacher needs with the cells it
' has open, and writes lesson placements into the shared day/hour grids. The four check functions
' count open cells in the entity's iOPT.iNM grid (codes 1, 9 and 57). They tally the JUGYO
' (regular) and Sentaku (elective) slots tied to that entity by status code, return demand minus
' capacity, and report their tallies through ByRef arguments. The four set routines give a block
' of consecutive slots of one lesson start, middle and end codes and append the lesson to the
' InClass, InRoom, InLesson and InTeach cells and their matching *2 records. The Tujyo routines
' write codes 10-13 and 30-33 and the Kakutei routines write 20-23 and 40-43, the ranges the
' checks read. The class, Lesson and teacher checks recode an out-of-grid 20-23 or 40-43 slot in
' place, so calling one of them changes JUGYO and Sentaku.
Option Strict Off
Option Explicit On


Module AIgogo

   Public gintSEIGEN, gintLIMIT As Short
   Public errJUGYO, errSJUGYO As Short
   Public gintTYOI As Integer
   Public gintTYOICNT As Integer             'YNTB

   '残授業用テーブル
   Public Structure tblNOKORI
      Public Ktype As Integer                 'YNTB
      Public intNum As Integer
      Public intKnum As Integer
      Public intJnum As Integer              '教員ｶｳﾝﾄ
      Public intLEN As Integer
      Public intJ As Integer
      Public intC As Integer
      Public intR As Integer
      Public intL As Integer
      Public intT As Integer
      Public intTesu As Integer
      Public Ecnt As Integer                 'YNTB

      ''' <summary>
      ''' MemberwiseClone boxes this structure and copies it field by field, then DirectCast unboxes
      ''' it; every field is an Integer, so the copy shares nothing with the source.
      ''' </summary>
      Public Function Clones() As tblNOKORI
         Return DirectCast(Me.MemberwiseClone(), tblNOKORI)
      End Function
   End Structure
   Public NOKORI() As tblNOKORI


   ''' <summary>
   ''' Ccnt is the scratch grid of fCJcheck and fLJcheck and tCNT that of fTJcheck; each call
   ''' reallocates it as 0..14 by 0..16 and sets it to Nothing before returning, so day and hour
   ''' indexes must stay within 14 and 16.
   ''' </summary>
   Private Ccnt(,) As Short, Rcnt(,) As Short, LCNT(,) As Short, tCNT(,) As Short
   Public TenaFLG As Short                 'doubleclick

   Public iOSIDASI As Short
   Public gTimeUp As Short

   Public setTeach(,) As Short
   Public setJugyo(,) As Short
   Public setSentaku(,) As Short

   Public intNarabiH() As Short
   Public intNarabiD() As Short
   Public Narabi As Short


   ''' <summary>
   ''' Module-level helper that returns a copy of a NOKORI row through its Clones method.
   ''' </summary>
   Public Function tblNOKORIClones(ByVal target As tblNOKORI) As tblNOKORI
      Return target.Clones()
   End Function

   '調整用'########################################################
   Public Function fCJcheck(ByVal CC As Short, ByRef pJcnt As Short, ByRef pSJcnt As Short, ByRef CCcnt As Short) As Short
      ' Computes the balance for class CC and returns EJ = plain regular slots + plain elective
      ' slots + distinct cells holding 20-23/40-43 slots - open cells of the class; pJcnt, pSJcnt
      ' and CCcnt get the tallies. When CC is outside 1..gintClass it returns 0 and leaves the
      ' ByRef arguments untouched.
      Dim EJ As Short               '過剰コマ数(-EJ)／不足コマ数(+EJ) 戻り値
      Dim C1 As Short, J1 As Short, DD As Short, HH As Short
      Dim jCNT As Short, sjCNT As Short       'カウンタ
      Dim Cnum As Short              'ｸﾗｽｺﾏだからセルフでもOK

      Dim idx2 As Short, oPT2 As Short
      Dim btCNT As Short, bsCNT As Short, bCCnt As Short

      EJ = 0
      jCNT = 0    : sjCNT = 0
      btCNT = 0   : bsCNT = 0

      'クラスの場合はgintClassで上限掛けないとNG'2015eupd
      If (CC > gintClass) Or (CC <= 0) Then '該当ｸﾗｽなし
         Return EJ
      End If

      ReDim Ccnt(14, 16)

      '★必要コマ数(CC)取得★
      For DD = 1 To gintDay
         For HH = 1 To gintHour

            ' Only codes 1, 9 and 57 reach the Cnum increment below; 0, 17 and every other code
            ' skip the cell. Cnum starts at 0 from its Dim.
            Select Case Class_Renamed(CC).iOPT.iNM(DD, HH)    '授業数を取り出す　必要数＝Jcnt
               Case 1, 9, 57              '授業
               Case 0, 17                                'OFF,ﾛｯｸ
                  Continue For
               Case Else
                  Continue For
            End Select
            Cnum += 1
         Next
      Next

      '★授業コマ数取得★
      If gintJyugyo > 0 Then
         For J1 = 1 To gintJyugyo
            ' Each slot of a regular lesson of this class is sorted by status: 10-13 add to jCNT,
            ' 20-23 are located by day and hour, and any other code is left out of all counts.
            If CC = JUGYO(J1).CRLT.intC Then
               For bCCnt = 1 To JUGYO(J1).JYU.numMAX
                  idx2 = bCCnt : oPT2 = JUGYO(J1).JYU.intHOPT(idx2)
                  Select Case oPT2
                     Case 10, 11, 12, 13 : jCNT += 1
                     Case 20 To 23
                        ' A 20-23 slot whose day exceeds gintDay or whose hour exceeds gintHour is
                        ' recoded in place: the code drops by 10 (22 becomes 12), its day and hour
                        ' become 0, and it counts as plain.
                        If gintDay >= JUGYO(J1).JYU.intDnum(idx2) And gintHour >= JUGYO(J1).JYU.intHnum(idx2) Then
                           ' Several 20-23 slots in one cell mark it once, so that cell adds one
                           ' to the demand, while each slot still adds one to sjCNT.
                           sjCNT += 1 : Ccnt(JUGYO(J1).JYU.intDnum(idx2), JUGYO(J1).JYU.intHnum(idx2)) = 1
                        Else
                           jCNT += 1 : JUGYO(J1).JYU.intHOPT(idx2) -= 10 : JUGYO(J1).JYU.intDnum(idx2) = 0 : JUGYO(J1).JYU.intHnum(idx2) = 0
                        End If
                     Case Else : Continue For
                  End Select
               Next
            End If
         Next
      End If
      '★授業コマ数取得★選択授業
      If gintSJyugyo > 0 Then
         For J1 = 1 To gintSJyugyo
            If Sentaku(J1).intCRLTMAX > 0 Then
               If Sentaku(J1).JYU.numMAX > 0 Then
                  For bCCnt = 1 To Sentaku(J1).JYU.numMAX
                     ' For each elective slot, only the first row with class CC and ○ at that
                     ' slot's position in jFlg (Mid is 1-based) is counted; Exit For then leaves
                     ' the row loop, so a slot counts once per elective.
                     For C1 = 1 To Sentaku(J1).intCRLTMAX
                        If CC = Sentaku(J1).CRLT(C1).intC Then
                           If Mid(Sentaku(J1).CRLT(C1).jFlg, bCCnt, 1) = "○" Then
                              oPT2 = Sentaku(J1).JYU.intHOPT(bCCnt)
                              Select Case oPT2
                                 Case 30, 31, 32, 33 : btCNT += 1
                                 Case 40 To 43
                                    If gintDay >= Sentaku(J1).JYU.intDnum(bCCnt) And gintHour >= Sentaku(J1).JYU.intHnum(bCCnt) Then
                                       bsCNT += 1 : Ccnt(Sentaku(J1).JYU.intDnum(bCCnt), Sentaku(J1).JYU.intHnum(bCCnt)) = 1
                                    Else
                                       ' Same recoding as for regular slots: 40-43 drops to 30-33
                                       ' and the slot counts in btCNT.
                                       btCNT += 1 : Sentaku(J1).JYU.intHOPT(bCCnt) -= 10 : Sentaku(J1).JYU.intDnum(bCCnt) = 0 : Sentaku(J1).JYU.intHnum(bCCnt) = 0
                                    End If
                              End Select
                              Exit For
                           End If
                        End If
                     Next
                  Next
               End If
            End If
          Next
      End If

      For DD = 1 To gintDay
         For HH = 1 To gintHour
            ' Ccnt(0,0) becomes the number of distinct marked cells; the loops start at 1, so the
            ' counter cell is never read as a mark.
            If Ccnt(DD, HH) = 1 Then Ccnt(0, 0) += 1
         Next
      Next

      ' Example: 30 open cells, 20 plain regular slots, 4 plain elective slots and 20-23/40-43
      ' slots in 5 distinct cells give EJ = 24 + 5 - 30 = -1.
      EJ = (btCNT + jCNT) + Ccnt(0, 0) - (Cnum)

      'かぶってるいるコマ数をカウントする'
      CCcnt = (btCNT + jCNT) + Ccnt(0, 0)  '重複してるコマ数
      ' pJcnt and pSJcnt count every matched slot, placed ones one by one, while CCcnt counts
      ' placed ones once per cell.
      pJcnt = jCNT + sjCNT  '重複していないコマ数
      pSJcnt = btCNT + bsCNT         '重複していないコマ数(選択授業)

      ' Releases the grid; the next call to either check reallocates it.
      Ccnt = Nothing
      Return EJ
   End Function
   ''' <summary>
   ''' Same computation as fCJcheck for Lesson entry CC: open cells come from Lesson(CC).iOPT, slots
   ''' are matched on intL instead of intC, and the range check is against gintLesson.
   ''' </summary>
   Public Function fLJcheck(ByVal CC As Short, ByRef pJcnt As Short, ByRef pSJcnt As Short, ByRef CCcnt As Short) As Short
      Dim EJ As Short               '過剰コマ数(-EJ)／不足コマ数(+EJ) 戻り値
      Dim C1 As Short, J1 As Short, DD As Short, HH As Short
      Dim jCNT As Short, sjCNT As Short       'カウンタ
      Dim Cnum As Short              'ｸﾗｽｺﾏだからセルフでもOK

      Dim idx2 As Short, oPT2 As Short
      Dim btCNT As Short, bsCNT As Short, bCCnt As Short

      EJ = 0
      jCNT = 0    : sjCNT = 0
      btCNT = 0   : bsCNT = 0


      '該当ｸﾗｽなし
      If (CC > gintLesson) Or (CC <= 0) Then 'else intLessonからgintLessonへ20080523
         Return EJ
      End If

      ' Shares Ccnt with fCJcheck, so the two must not run interleaved.
      ReDim Ccnt(14, 16)

      '★必要コマ数(CC)取得★
      For DD = 1 To gintDay
         For HH = 1 To gintHour

            Select Case Lesson(CC).iOPT.iNM(DD, HH)    '授業数を取り出す　必要数＝Jcnt
               Case 1, 9, 57              '授業
               Case 0, 17                                'OFF,ﾛｯｸ
                  Continue For
               Case Else
                  Continue For
            End Select
             Cnum += 1
         Next
      Next

      '★授業コマ数取得★
      If gintJyugyo > 0 Then
         For J1 = 1 To gintJyugyo
            ' Same sorting of regular slots as in fCJcheck, including the in-place recoding of
            ' out-of-grid 20-23 slots.
            If CC = JUGYO(J1).CRLT.intL Then
               For bCCnt = 1 To JUGYO(J1).JYU.numMAX
                  idx2 = bCCnt : oPT2 = JUGYO(J1).JYU.intHOPT(idx2)
                  Select Case oPT2
                     Case 10, 11, 12, 13 : jCNT += 1
                     Case 20 To 23
                        If gintDay >= JUGYO(J1).JYU.intDnum(idx2) And gintHour >= JUGYO(J1).JYU.intHnum(idx2) Then
                           sjCNT += 1 : Ccnt(JUGYO(J1).JYU.intDnum(idx2), JUGYO(J1).JYU.intHnum(idx2)) = 1
                        Else
                           jCNT += 1 : JUGYO(J1).JYU.intHOPT(idx2) -= 10 : JUGYO(J1).JYU.intDnum(idx2) = 0 : JUGYO(J1).JYU.intHnum(idx2) = 0
                        End If
                     Case Else : Continue For
                  End Select
               Next
            End If
         Next
      End If
      '★授業コマ数取得★選択授業
      If gintSJyugyo > 0 Then
         For J1 = 1 To gintSJyugyo
            If Sentaku(J1).intCRLTMAX > 0 Then
               If Sentaku(J1).JYU.numMAX > 0 Then
                  For bCCnt = 1 To Sentaku(J1).JYU.numMAX
                     For C1 = 1 To Sentaku(J1).intCRLTMAX
                        ' The first row whose Lesson is CC and whose jFlg has ○ at this slot
                        ' counts; later rows are skipped for this slot.
                        If CC = Sentaku(J1).CRLT(C1).intL Then
                           If Mid(Sentaku(J1).CRLT(C1).jFlg, bCCnt, 1) = "○" Then
                              oPT2 = Sentaku(J1).JYU.intHOPT(bCCnt)
                              Select Case oPT2
                                 Case 30, 31, 32, 33 : btCNT += 1
                                 Case 40 To 43
                                    If gintDay >= Sentaku(J1).JYU.intDnum(bCCnt) And gintHour >= Sentaku(J1).JYU.intHnum(bCCnt) Then
                                       bsCNT += 1 : Ccnt(Sentaku(J1).JYU.intDnum(bCCnt), Sentaku(J1).JYU.intHnum(bCCnt)) = 1
                                    Else
                                       btCNT += 1 : Sentaku(J1).JYU.intHOPT(bCCnt) -= 10 : Sentaku(J1).JYU.intDnum(bCCnt) = 0 : Sentaku(J1).JYU.intHnum(bCCnt) = 0
                                    End If
                              End Select
                              Exit For
                           End If
                        End If
                     Next
                  Next
               End If
            End If
         Next
      End If

      For DD = 1 To gintDay
         For HH = 1 To gintHour
            If Ccnt(DD, HH) = 1 Then Ccnt(0, 0) += 1
         Next
      Next

      ' EJ and the ByRef tallies follow the same formulas as fCJcheck.
      EJ = (btCNT + jCNT) + Ccnt(0, 0) - (Cnum)
      'かぶってるいるコマ数をカウントする'
      CCcnt = (btCNT + jCNT) + Ccnt(0, 0)  '重複してるコマ数
      pJcnt = jCNT + sjCNT  '重複していないコマ数
      pSJcnt = btCNT + bsCNT         '重複していないコマ数(選択授業)

      Ccnt = Nothing
      Return EJ
   End Function
   ''' <summary>
   ''' Room balance with a different tally: each open cell adds Room(RR).intLEN to the capacity,
   ''' every slot of a regular lesson in the room counts whatever its status, and elective slots
   ''' count by their ○ flags. RRcnt receives the capacity, not the demand. Nothing is recoded and
   ''' no scratch grid is used.
   ''' </summary>
   Public Function fRJcheck(ByVal RR As Short, ByRef pJcnt As Short, ByRef pSJcnt As Short, ByRef RRcnt As Short) As Short
      Dim EJ As Short               '過剰コマ数(-EJ)／不足コマ数(+EJ) 戻り値
      Dim C1 As Short, J1 As Short, DD As Short, HH As Short
      Dim jCNT As Short, sjCNT As Short       'カウンタ
      Dim Cnum As Short              'ｸﾗｽｺﾏだからセルフでもOK

      Dim idx2 As Short, oPT2 As Short
      Dim btCNT As Short, bsCNT As Short, bCCnt As Short

      EJ = 0
      jCNT = 0    : sjCNT = 0
      btCNT = 0   : bsCNT = 0

      '該当ｸﾗｽなし
      If (RR > gintRoom) Or (RR <= 0) Then Return EJ

      '★必要コマ数(RR)取得★
      For DD = 1 To gintDay
         For HH = 1 To gintHour

            Select Case Room(RR).iOPT.iNM(DD, HH)    '授業数を取り出す　必要数＝Jcnt
               Case 1, 9, 57              '授業
               Case 0, 17                                'OFF,ﾛｯｸ
                  Continue For
               Case Else
                  Continue For
            End Select
            ' Example: 20 open cells with intLEN 2 give Cnum = 40.
            Cnum += Room(RR).intLEN
         Next
      Next

      '★授業コマ数取得★
      If gintJyugyo > 0 Then
         For J1 = 1 To gintJyugyo
            ' Adds all numMAX slots of the lesson, placed or not, so slots sharing a cell are not
            ' merged here.
            If RR = JUGYO(J1).CRLT.intR Then jCNT += JUGYO(J1).JYU.numMAX

         Next
      End If
      '★授業コマ数取得★選択授業
      If gintSJyugyo > 0 Then
         For J1 = 1 To gintSJyugyo
            If Sentaku(J1).intCRLTMAX > 0 Then
               For C1 = 1 To Sentaku(J1).intCRLTMAX
                  ' Only the first row of the elective in this room is read; all of its ○ flags
                  ' are added, and Exit For skips any later rows for the same room.
                  If RR = Sentaku(J1).CRLT(C1).intR Then
                     If Sentaku(J1).JYU.numMAX > 0 Then
                        For bCCnt = 1 To Sentaku(J1).JYU.numMAX
                           If Mid(Sentaku(J1).CRLT(C1).jFlg, bCCnt, 1) = "○" Then bsCNT += 1
                        Next
                     End If
                     Exit For
                  End If
               Next
            End If
         Next
      End If

      ' Example: capacity 40, 36 regular slots and 6 flagged elective slots give EJ = 2.
      EJ = (bsCNT + jCNT) - Cnum
      RRcnt = Cnum
      pJcnt = jCNT
      pSJcnt = bsCNT
      Return EJ
   End Function
   ''' <summary>
   ''' Teacher balance built like fCJcheck. The open cells of each day are capped, and cells used by
   ''' lessons whose Lesson entry has intNOCount &gt; 0 are taken off the demand, up to the amount
   ''' the caps removed. Returns 0 when TT is outside 1..gintTeach.
   ''' </summary>
   Public Function fTJcheck(ByVal TT As Short, ByRef pJcnt As Short, ByRef pSJcnt As Short, ByRef TTcnt As Short) As Short
      Dim EJ As Short               '過剰コマ数(-EJ)／不足コマ数(+EJ) 戻り値
      Dim C1 As Integer, J1 As Integer, DD As Integer, HH As Integer
      Dim jCNT As Integer, sjCNT As Integer       'カウンタ
      Dim Cnum As Integer           'ｸﾗｽｺﾏだから 2008
      ' LSTcnt marks cells of regular slots and TFLGCNT cells of elective slots whose Lesson has
      ' intNOCount > 0; both are local and start at 0 on every call.
      Dim LSTcnt(14, 16) As Integer
      Dim idx2 As Integer, oPT2 As Integer
      Dim btCNT As Integer, bsCNT As Integer, bCCnt As Integer
      Dim chCnt As Integer          'チェック用カウンタ
      '*!!20080611
      Dim Tc1 As Integer, Tc2 As Integer, Tc3 As Integer, Tc4 As Integer, rTens As Integer
      '/!!20080611
      Dim TFLGCNT(14, 16) As Integer          'YNTB

      EJ = 0                        '過不足コマ数
      Cnum = 0
      Tc1 = 0
      jCNT = 0
      sjCNT = 0
      Tc3 = 0
      btCNT = 0
      bsCNT = 0
      Tc4 = 0

      '該当教員なし
      If (TT > gintTeach) Or (TT <= 0) Then Return EJ

      ReDim tCNT(14, 16)

      '★必要コマ数(TT)取得★
      For DD = 1 To gintDay
         ' chCnt counts the open cells of one day before the cap is applied.
         chCnt = 0
         For HH = 1 To gintHour

            Select Case Teach(TT).iOPT.iNM(DD, HH)
               Case 1, 9, 57  'LT数取得
               Case 0, 17                                'OFF,ﾛｯｸ
                  Continue For
               Case Else
                  Continue For
            End Select

            chCnt += 1
         Next

         ' Tc1 keeps the uncapped total so the amount removed by the caps is Tc1 - Cnum.
         Tc1 += chCnt

         '★OPT必要ｺﾏ数でｶｯﾄする★
         rTens = Teach(TT).optMAX

         If rTens <= 0 Then
            rTens = gintOPTMAX
         End If

         If chCnt > rTens And rTens > 0 Then
            chCnt = rTens
         End If

         Cnum += chCnt         '必要コマ数を講師ｺﾏのカウンタに登録する

      Next

      '取得ここまで'

      '★授業コマ数取得★
      If gintJyugyo > 0 Then
         For J1 = 1 To gintJyugyo

            If TT = JUGYO(J1).CRLT.intT Then
               For bCCnt = 1 To JUGYO(J1).JYU.numMAX
                  ' This mark is made before the status code is checked, so slots of any code can
                  ' set it; a slot with day or hour 0 writes a cell the tally never reads, because
                  ' the tally loops start at 1.
                  If gintLesson >= JUGYO(J1).CRLT.intL And JUGYO(J1).CRLT.intL > 0 Then
                     If Lesson(JUGYO(J1).CRLT.intL).intNOCount > 0 Then
                        LSTcnt(JUGYO(J1).JYU.intDnum(bCCnt), JUGYO(J1).JYU.intHnum(bCCnt)) = 1
                     End If
                  End If

                  idx2 = bCCnt : oPT2 = JUGYO(J1).JYU.intHOPT(idx2)
                  Select Case oPT2
                     Case 10, 11, 12, 13
                        jCNT += 1
                     Case 20 To 23
                        If gintDay >= JUGYO(J1).JYU.intDnum(idx2) And gintHour >= JUGYO(J1).JYU.intHnum(idx2) Then
                           ' Same recoding and distinct-cell marking as in fCJcheck, kept in the
                           ' module-level tCNT.
                           sjCNT += 1 : tCNT(JUGYO(J1).JYU.intDnum(idx2), JUGYO(J1).JYU.intHnum(idx2)) = 1
                        Else
                           jCNT += 1
                           JUGYO(J1).JYU.intHOPT(idx2) -= 10 : JUGYO(J1).JYU.intDnum(idx2) = 0 : JUGYO(J1).JYU.intHnum(idx2) = 0
                        End If
                     Case Else : Continue For
                  End Select

               Next
            End If
         Next
      End If

      '★授業コマ数取得★選択授業
      If gintSJyugyo > 0 Then
         For J1 = 1 To gintSJyugyo
            If Sentaku(J1).intCRLTMAX > 0 Then
               If Sentaku(J1).JYU.numMAX > 0 Then
                  For bCCnt = 1 To Sentaku(J1).JYU.numMAX
                     For C1 = 1 To Sentaku(J1).intCRLTMAX
                        If TT = Sentaku(J1).CRLT(C1).intT Then
                           If Mid(Sentaku(J1).CRLT(C1).jFlg, bCCnt, 1) = "○" Then

                              ' Electives mark TFLGCNT the same way, but only for the first ○ row
                              ' of this teacher.
                              If gintLesson >= Sentaku(J1).CRLT(C1).intL And Sentaku(J1).CRLT(C1).intL > 0 Then
                                 If Lesson(Sentaku(J1).CRLT(C1).intL).intNOCount > 0 Then
                                    TFLGCNT(Sentaku(J1).JYU.intDnum(bCCnt), Sentaku(J1).JYU.intHnum(bCCnt)) = 1
                                 End If
                              End If

                              oPT2 = Sentaku(J1).JYU.intHOPT(bCCnt)
                              Select Case oPT2
                                 Case 30, 31, 32, 33
                                    btCNT += 1
                                 Case 40 To 43
                                    If gintDay >= Sentaku(J1).JYU.intDnum(bCCnt) And gintHour >= Sentaku(J1).JYU.intHnum(bCCnt) Then
                                       bsCNT += 1 : tCNT(Sentaku(J1).JYU.intDnum(bCCnt), Sentaku(J1).JYU.intHnum(bCCnt)) = 1
                                    Else
                                       btCNT += 1
                                       Sentaku(J1).JYU.intHOPT(bCCnt) -= 10 : Sentaku(J1).JYU.intDnum(bCCnt) = 0 : Sentaku(J1).JYU.intHnum(bCCnt) = 0
                                    End If
                              End Select
                              Exit For
                           End If
                        End If
                     Next
                  Next
               End If
            End If
         Next
      End If

      ' One pass gives the distinct 20-23/40-43 cells in tCNT(0,0) and the distinct intNOCount
      ' cells in Tc3 (regular) and Tc4 (elective).
      For DD = 1 To gintDay
         For HH = 1 To gintHour
            If tCNT(DD, HH) = 1 Then tCNT(0, 0) += 1
            If LSTcnt(DD, HH) = 1 Then Tc3 += 1
            If TFLGCNT(DD, HH) = 1 Then Tc4 += 1
         Next
      Next

      ' Tc2 is the smaller of Tc3 + Tc4 and the capped-away amount. Example: Tc1 30, Cnum 24 and
      ' Tc3 + Tc4 = 8 give Tc2 = 6; with Tc3 + Tc4 = 4, Tc2 = 4.
      If Tc3 + Tc4 > Tc1 - Cnum Then
         Tc2 = Tc1 - Cnum
      Else
         Tc2 = Tc3 + Tc4
      End If

      ' EJ = plain slots + distinct placed cells - capped capacity - Tc2; with the numbers above,
      ' 20 + 4 + 5 - 24 - 6 = -1.
      EJ = (btCNT) + (jCNT) + tCNT(0, 0) - (Cnum) - (Tc2)

      TTcnt = (btCNT) + (jCNT) + tCNT(0, 0) '重複してるコマ数
      pJcnt = (jCNT) + (sjCNT) '重複していないコマ数
      pSJcnt = (btCNT) + (bsCNT)             '重複していないコマ数(選択授業)

      ' These values replace the ones just set: TTcnt loses Tc3 + Tc4, pJcnt loses Tc3 and pSJcnt
      ' loses Tc4.
      TTcnt = (btCNT) + (jCNT) + tCNT(0, 0) - Tc3 - Tc4 '重複してるコマ数
      pJcnt = (jCNT) + (sjCNT) - Tc3 '重複していないコマ数
      pSJcnt = (btCNT) + (bsCNT) - Tc4             '重複していないコマ数(選択授業)

      tCNT = Nothing

      Return EJ
   End Function

   ''' <summary>
   ''' Places regular lesson JyUGYO as a block: slots Jnum..Jnum+jLen-1 go to day iD and hours
   ''' iH..iH+jLen-1 with codes 20-23, and each cell is appended to the class, room, Lesson and
   ''' teacher grids. The slots' intDnum and intHnum are not set here.
   ''' </summary>
   Public Sub sJSetKakutei(ByVal JyUGYO As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)

      Dim C1 As Short, R1 As Short, L1 As Short, T1 As Short, Y1 As Short
      Dim RL As Short, HH As Short, DD As Short, RL2 As Short, HH2 As Short

      C1 = JUGYO(JyUGYO).CRLT.intC
      R1 = JUGYO(JyUGYO).CRLT.intR
      ' A room number past gintRoom is lowered to gintRoom in both R1 and the lesson record.
      If R1 > gintRoom Then
         JUGYO(JyUGYO).CRLT.intR = gintRoom : R1 = gintRoom
      End If

      L1 = JUGYO(JyUGYO).CRLT.intL
      T1 = JUGYO(JyUGYO).CRLT.intT

      Dim ch As Short, cc As Short, crlt As Short, idx As Short
      Dim cJ As Short, cnum As Short

      ' jLen 0 means derive it as the number of slots sharing slot Jnum's intJnum value. Example:
      ' slots 3 and 4 both with intJnum 7 give 2. The block then runs from Jnum, so that group's
      ' slots must be consecutive from Jnum.
      If jLen = 0 Then
         cJ = JUGYO(JyUGYO).JYU.intJnum(Jnum)
         cnum = JUGYO(JyUGYO).JYU.numMAX
         For crlt = 1 To cnum
            If cJ = JUGYO(JyUGYO).JYU.intJnum(crlt) Then
               jLen = jLen + 1
            End If
         Next
      End If

      For RL = 1 To jLen
         HH = iH + RL - 1 : HH2 = Jnum + RL - 1

         ' Code by position: 20 for a single slot, 21 first, 22 middle, 23 last; jLen 3 gives 21,
         ' 22, 23 at hours iH, iH+1, iH+2.
         If jLen = 1 Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 20
         ElseIf RL = 1 Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 21
         ElseIf RL = jLen Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 23
         Else
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 22
         End If

         ' The lesson's own day/hour grid gets the same code as the slot.
         JUGYO(JyUGYO).iOPT.iNM(iD, HH) = JUGYO(JyUGYO).JYU.intHOPT(HH2)


         '**!!!!!!!!オオゴト!!!!!!!!!!
         '更新は '時限'編集の時だけ！'オーバーコマは 'AURA'でだけ処理せんと。
         '作成時は詰めちゃうとダメ

         'イレーカをセット
         cc = InClass(C1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         ' intNum(0) is the cell's entry count and entries sit at 1..10; when the count is already
         ' 10, the new entry overwrites position 10 and the count stays 10.
         If cc > 10 Then
            cc = 10
         Else
            InClass(C1).DDHH(iD, HH).intNum(0) = cc
         End If
         ' The lesson and teacher numbers go into the In grid, and the start slot Jnum and the
         ' code go at the same position in the matching In*2 grid. Every cell of a block records
         ' Jnum, not its own slot index.
         InClass(C1).DDHH(iD, HH).intNum(cc) = JyUGYO                       '授業No
         InClass(C1).DDHH(iD, HH).intKnum(cc) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InClass2(C1).DDHH(iD, HH).intJnum(cc) = Jnum
         InClass2(C1).DDHH(iD, HH).intHOPT(cc) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         ' The room cell uses the same append rule and position scheme as the class cell.
         crlt = InRoom(R1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         If crlt > 10 Then
            crlt = 10
         Else
            InRoom(R1).DDHH(iD, HH).intNum(0) = crlt
         End If
         InRoom(R1).DDHH(iD, HH).intNum(crlt) = JyUGYO                          '授業No
         InRoom(R1).DDHH(iD, HH).intKnum(crlt) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No



         InRoom2(R1).DDHH(iD, HH).intJnum(crlt) = Jnum
         InRoom2(R1).DDHH(iD, HH).intHOPT(crlt) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         '選択授業数
         ch = InLesson(L1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる

         ' The Lesson cell uses the same rule; L1 is used without a range check.
         If ch > 10 Then
            ch = 10
         Else
            InLesson(L1).DDHH(iD, HH).intNum(0) = ch
         End If

         InLesson(L1).DDHH(iD, HH).intNum(ch) = JyUGYO                             '授業No
         InLesson(L1).DDHH(iD, HH).intKnum(ch) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No


         InLesson2(L1).DDHH(iD, HH).intJnum(ch) = Jnum
         InLesson2(L1).DDHH(iD, HH).intHOPT(ch) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         ' The teacher cell uses the same rule; T1 is used without a range check.
         idx = InTeach(T1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         If idx > 10 Then
            idx = 10
         Else
            InTeach(T1).DDHH(iD, HH).intNum(0) = idx
         End If
         InTeach(T1).DDHH(iD, HH).intNum(idx) = JyUGYO                               '授業No
         InTeach(T1).DDHH(iD, HH).intKnum(idx) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InTeach2(T1).DDHH(iD, HH).intJnum(idx) = Jnum
         InTeach2(T1).DDHH(iD, HH).intHOPT(idx) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

      Next RL
   End Sub

   ''' <summary>
   ''' Elective version of sJSetKakutei: for every row of elective SNo, each block slot whose jFlg
   ''' position holds ○ gets code 40-43. It is appended to that row's class, room, Lesson and
   ''' teacher cells with SNo as the number.
   ''' </summary>
   Public Sub sJSetKakutei2(ByVal SNo As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)
      Dim C1 As Short, R1 As Short, L1 As Short, T1 As Short, Y1 As Short
      Dim RL As Short, HH As Short, DD As Short, RL2 As Short, HH2 As Short

      '**************************************************************************
      '2013eupd
      Dim ch As Short, cc As Short, crlt As Short, idx As Short
      Dim cJ As Short, CRLTNUM As Short
      ' jLen 0 is derived from the intJnum group of slot Jnum as in sJSetKakutei.
      If jLen = 0 Then
         cJ = Sentaku(SNo).JYU.intJnum(Jnum)
         CRLTNUM = Sentaku(SNo).JYU.numMAX
         For cc = 1 To CRLTNUM
            If cJ = Sentaku(SNo).JYU.intJnum(cc) Then
               jLen = jLen + 1
            End If
         Next
      End If
      '**************************************************************************
      For ch = 1 To Sentaku(SNo).intCRLTMAX
         C1 = Sentaku(SNo).CRLT(ch).intC
         R1 = Sentaku(SNo).CRLT(ch).intR
         L1 = Sentaku(SNo).CRLT(ch).intL
         T1 = Sentaku(SNo).CRLT(ch).intT
            For RL = 1 To jLen
            HH = iH + RL - 1 : HH2 = Jnum + RL - 1

            ' The flag is read at the slot index HH2, not at the hour. Rows without ○ add nothing,
            ' and the shared slot code is rewritten with the same value for each flagged row.
            If Mid(Sentaku(SNo).CRLT(ch).jFlg, HH2, 1) = "○" Then

               If jLen = 1 Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 40
               ElseIf RL = 1 Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 41
               ElseIf RL = jLen Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 43
               Else
                  Sentaku(SNo).JYU.intHOPT(HH2) = 42
               End If

               Sentaku(SNo).iOPT.iNM(iD, HH) = Sentaku(SNo).JYU.intHOPT(HH2)


               '**!!!!!!!!オオゴト!!!!!!!!!!
               '更新は '時限'編集の時だけ！'オーバーコマは 'AURA'でだけ処理せんと。
               '作成時は詰めちゃうとダメ

               'イレーカをセット
               cc = InClass(C1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               ' Same limit as sJSetKakutei: positions 1..10, with position 10 overwritten once
               ' the count reaches 10.
               If cc > 10 Then
                  cc = 10
               Else
                  InClass(C1).DDHH(iD, HH).intNum(0) = cc
               End If
               InClass(C1).DDHH(iD, HH).intNum(cc) = SNo                                  '授業No
               InClass(C1).DDHH(iD, HH).intKnum(cc) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No

               InClass2(C1).DDHH(iD, HH).intJnum(cc) = Jnum
               InClass2(C1).DDHH(iD, HH).intHOPT(cc) = Sentaku(SNo).iOPT.iNM(iD, HH)

               crlt = InRoom(R1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               If crlt > 10 Then
                  crlt = 10
               Else
                  InRoom(R1).DDHH(iD, HH).intNum(0) = crlt
               End If
               InRoom(R1).DDHH(iD, HH).intNum(crlt) = SNo                                 '授業No
               InRoom(R1).DDHH(iD, HH).intKnum(crlt) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No


               InRoom2(R1).DDHH(iD, HH).intJnum(crlt) = Jnum
               InRoom2(R1).DDHH(iD, HH).intHOPT(crlt) = Sentaku(SNo).iOPT.iNM(iD, HH)


               '選択授業数
               idx = InLesson(L1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる

               If idx > 10 Then
                  idx = 10
               Else
                  InLesson(L1).DDHH(iD, HH).intNum(0) = idx
               End If

               InLesson(L1).DDHH(iD, HH).intNum(idx) = SNo                                           '授業No
               InLesson(L1).DDHH(iD, HH).intKnum(idx) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No

               InLesson2(L1).DDHH(iD, HH).intJnum(idx) = Jnum
               InLesson2(L1).DDHH(iD, HH).intHOPT(idx) = Sentaku(SNo).iOPT.iNM(iD, HH)

               idx = InTeach(T1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               If idx > 10 Then
                  idx = 10
               Else
                  InTeach(T1).DDHH(iD, HH).intNum(0) = idx
               End If
               InTeach(T1).DDHH(iD, HH).intNum(idx) = SNo                       '授業No
               InTeach(T1).DDHH(iD, HH).intKnum(idx) = Sentaku(SNo).JYU.intKnum(HH2)       '講師No

               InTeach2(T1).DDHH(iD, HH).intJnum(idx) = Jnum
               InTeach2(T1).DDHH(iD, HH).intHOPT(idx) = Sentaku(SNo).iOPT.iNM(iD, HH)
            End If

         Next RL
      Next
   End Sub

   ''' <summary>
   ''' Plain placement of regular lesson JyUGYO with codes 10-13, built like sJSetKakutei. It
   ''' returns at once when iD or iH is 0 or less, and it does not clamp the room.
   ''' </summary>
   Public Sub sJSetTujyo(ByVal JyUGYO As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short, ByVal knum As Short)
      Dim C1 As Short, R1 As Short, L1 As Short, T1 As Short, Y1 As Short
      Dim RL As Short, HH As Short, DD As Short, RL2 As Short, HH2 As Short

      If iD <= 0 Or iH <= 0 Then
         Debug.Print("")
         Exit Sub
      End If


      ' The Jnum/knum comparison only prints an empty debug line; knum is used nowhere else.
      If (Jnum = knum) = False Then
         Debug.Print("")
         Jnum = Jnum
      End If

      C1 = JUGYO(JyUGYO).CRLT.intC
      R1 = JUGYO(JyUGYO).CRLT.intR

      L1 = JUGYO(JyUGYO).CRLT.intL
      T1 = JUGYO(JyUGYO).CRLT.intT

      Dim ch As Short, cc As Short, crlt As Short, idx As Short
      Dim cJ As Short, CRLTNUM As Short

      If jLen = 0 Then
         cJ = JUGYO(JyUGYO).JYU.intJnum(Jnum)
         CRLTNUM = JUGYO(JyUGYO).JYU.numMAX
         For RL = 1 To CRLTNUM
            If cJ = JUGYO(JyUGYO).JYU.intJnum(RL) Then
               jLen = jLen + 1
            End If
         Next
      End If

      If jLen > 1 Then
         jLen = jLen
      End If

      For RL = 1 To jLen
         HH = iH + RL - 1 : HH2 = Jnum + RL - 1


         ' Same position rule with codes 10 single, 11 first, 12 middle, 13 last.
         If jLen = 1 Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 10
         ElseIf RL = 1 Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 11
         ElseIf RL = jLen Then
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 13
         Else
            JUGYO(JyUGYO).JYU.intHOPT(HH2) = 12
         End If


         JUGYO(JyUGYO).iOPT.iNM(iD, HH) = JUGYO(JyUGYO).JYU.intHOPT(HH2)


         'イレーカをセット
         cc = InClass(C1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         ' The limit here is 9: with the count already at 9, the entry is written at position 10,
         ' a debug line is printed and the count stays 9, so each later entry replaces position
         ' 10.
         If cc > 9 Then
            cc = 10
            Debug.Print("★★★CLASS:時間数オーバーOK")
         Else
            InClass(C1).DDHH(iD, HH).intNum(0) = cc
         End If
         InClass(C1).DDHH(iD, HH).intNum(cc) = JyUGYO                       '授業No
         InClass(C1).DDHH(iD, HH).intKnum(cc) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InClass2(C1).DDHH(iD, HH).intJnum(cc) = Jnum
         InClass2(C1).DDHH(iD, HH).intHOPT(cc) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         ' The room, Lesson and teacher cells below follow the same limit of 9.
         crlt = InRoom(R1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         If crlt > 9 Then
            crlt = 10
            Debug.Print("★★★ROOM :時間数オーバーOK")
         Else
            InRoom(R1).DDHH(iD, HH).intNum(0) = crlt
         End If
         InRoom(R1).DDHH(iD, HH).intNum(crlt) = JyUGYO                          '授業No
         InRoom(R1).DDHH(iD, HH).intKnum(crlt) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InRoom2(R1).DDHH(iD, HH).intJnum(crlt) = Jnum
         InRoom2(R1).DDHH(iD, HH).intHOPT(crlt) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         '選択授業数
         ch = InLesson(L1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         If ch > 9 Then
            ch = 10
            Debug.Print("★★★Lesson:時間数オーバーOK")
         Else
            InLesson(L1).DDHH(iD, HH).intNum(0) = ch
         End If
         InLesson(L1).DDHH(iD, HH).intNum(ch) = JyUGYO                             '授業No
         InLesson(L1).DDHH(iD, HH).intKnum(ch) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InLesson2(L1).DDHH(iD, HH).intJnum(ch) = Jnum
         InLesson2(L1).DDHH(iD, HH).intHOPT(ch) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

         idx = InTeach(T1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
         If idx > 9 Then
            idx = 10
            Debug.Print("★★★Teach:時間数オーバーOK")
         Else
            InTeach(T1).DDHH(iD, HH).intNum(0) = idx
         End If

         InTeach(T1).DDHH(iD, HH).intNum(idx) = JyUGYO                               '授業No
         InTeach(T1).DDHH(iD, HH).intKnum(idx) = JUGYO(JyUGYO).JYU.intKnum(HH2)     '講師No

         InTeach2(T1).DDHH(iD, HH).intJnum(idx) = Jnum
         InTeach2(T1).DDHH(iD, HH).intHOPT(idx) = JUGYO(JyUGYO).iOPT.iNM(iD, HH)

      Next RL
   End Sub
   ''' <summary>
   ''' Plain placement of elective SNo with codes 30-33, applied per ○ row like sJSetKakutei2, and
   ''' skipped when iD or iH is 0 or less.
   ''' </summary>
   Public Sub sJSetTujyo2(ByVal SNo As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)
      Dim C1 As Short, R1 As Short, L1 As Short, T1 As Short, Y1 As Short
      Dim RL As Short, HH As Short, DD As Short, RL2 As Short, HH2 As Short

      If iD <= 0 Or iH <= 0 Then
         Debug.Print("")
         Exit Sub
      End If

      '**************************************************************************
      '2013eupd
      Dim ch As Short, cc As Short, crlt As Short, idx As Short
      Dim cJ As Short, CRLTNUM As Short
      If jLen = 0 Then
         cJ = Sentaku(SNo).JYU.intJnum(Jnum)
         CRLTNUM = Sentaku(SNo).JYU.numMAX
         For cc = 1 To CRLTNUM
            If cJ = Sentaku(SNo).JYU.intJnum(cc) Then
               jLen = jLen + 1
            End If
         Next
      End If
      '**************************************************************************

      For ch = 1 To Sentaku(SNo).intCRLTMAX
         ' A class, room, Lesson or teacher number beyond its table size is set to 0 both locally
         ' and in the row itself, so that entry goes to index 0 of the grid.
         C1 = Sentaku(SNo).CRLT(ch).intC
         If C1 > gintClass Then C1 = 0 : Sentaku(SNo).CRLT(ch).intC = 0
         R1 = Sentaku(SNo).CRLT(ch).intR
         If R1 > gintRoom Then R1 = 0 : Sentaku(SNo).CRLT(ch).intR = 0
         L1 = Sentaku(SNo).CRLT(ch).intL
         If L1 > gintLesson Then L1 = 0 : Sentaku(SNo).CRLT(ch).intL = 0
         T1 = Sentaku(SNo).CRLT(ch).intT
         If T1 > gintTeach Then T1 = 0 : Sentaku(SNo).CRLT(ch).intT = 0


         For RL = 1 To jLen
            HH = iH + RL - 1 : HH2 = Jnum + RL - 1

            ' As in sJSetKakutei2, only rows flagged ○ at slot HH2 are placed; the shared code is
            ' written once per flagged row.
            If Mid(Sentaku(SNo).CRLT(ch).jFlg, HH2, 1) = "○" Then
               If jLen = 1 Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 30
               ElseIf RL = 1 Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 31
               ElseIf RL = jLen Then
                  Sentaku(SNo).JYU.intHOPT(HH2) = 33
               Else
                  Sentaku(SNo).JYU.intHOPT(HH2) = 32
               End If


               Sentaku(SNo).iOPT.iNM(iD, HH) = Sentaku(SNo).JYU.intHOPT(HH2)


               'イレーカをセット
               cc = InClass(C1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               ' Same limit of 9 as sJSetTujyo: past it, position 10 is overwritten and the count
               ' stays 9.
               If cc > 9 Then
                  cc = 10
                  Debug.Print("★★★CLASS:時間数オーバーOK")
               Else
                  InClass(C1).DDHH(iD, HH).intNum(0) = cc
               End If
               InClass(C1).DDHH(iD, HH).intNum(cc) = SNo                                  '授業No
               InClass(C1).DDHH(iD, HH).intKnum(cc) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No

               InClass2(C1).DDHH(iD, HH).intJnum(cc) = Jnum
               InClass2(C1).DDHH(iD, HH).intHOPT(cc) = Sentaku(SNo).iOPT.iNM(iD, HH)

               crlt = InRoom(R1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               If crlt > 9 Then
                  crlt = 10
                  Debug.Print("★★★ROOM :時間数オーバーOK")
               Else
                  InRoom(R1).DDHH(iD, HH).intNum(0) = crlt
               End If
               InRoom(R1).DDHH(iD, HH).intNum(crlt) = SNo                                 '授業No
               InRoom(R1).DDHH(iD, HH).intKnum(crlt) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No

               InRoom2(R1).DDHH(iD, HH).intJnum(crlt) = Jnum
               InRoom2(R1).DDHH(iD, HH).intHOPT(crlt) = Sentaku(SNo).iOPT.iNM(iD, HH)

               '選択授業数

               idx = InLesson(L1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               If idx > 9 Then
                  idx = 10
                  Debug.Print("★★★Lesson:時間数オーバーOK")
               Else
                  InLesson(L1).DDHH(iD, HH).intNum(0) = idx
               End If
               InLesson(L1).DDHH(iD, HH).intNum(idx) = SNo                                           '授業No
               InLesson(L1).DDHH(iD, HH).intKnum(idx) = Sentaku(SNo).JYU.intKnum(HH2)     '講師No

               InLesson2(L1).DDHH(iD, HH).intJnum(idx) = Jnum
               InLesson2(L1).DDHH(iD, HH).intHOPT(idx) = Sentaku(SNo).iOPT.iNM(iD, HH)

               idx = InTeach(T1).DDHH(iD, HH).intNum(0) + 1   'クラス(CC)の in カウント取得　格納する場所をつくる
               If idx > 9 Then
                  idx = 10
                  Debug.Print("★★★Teach:時間数オーバーOK")
               Else
                  InTeach(T1).DDHH(iD, HH).intNum(0) = idx
               End If
               InTeach(T1).DDHH(iD, HH).intNum(idx) = SNo                       '授業No
               InTeach(T1).DDHH(iD, HH).intKnum(idx) = Sentaku(SNo).JYU.intKnum(HH2)       '講師No

               InTeach2(T1).DDHH(iD, HH).intJnum(idx) = Jnum
               InTeach2(T1).DDHH(iD, HH).intHOPT(idx) = Sentaku(SNo).iOPT.iNM(iD, HH)

            End If
         Next RL
      Next
   End Sub

End Module
