Partial Friend Class frmTenav3
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Instance field shared by every MouseUp on this form. It starts False and is set True once a
	''' drop passes the early exits. Each later return path sets it back, and a MouseUp that arrives
	''' while it is True returns at once without changing anything.
	''' </summary>
	Private mouseUpRunning As Boolean
    ''' <summary>
    ''' Turns a button release on the grid into a timetable change. The release pixel gives the
    ''' target day, period and row. The row kind picks which In* table supplies the lesson already
    ''' at the target, and that lesson is written into TeDDD beside the source held in TeDDS. Mask
    ''' checks, the block length and a no-change test follow. Then either a hint search runs for a
    ''' plain move, or, after confirmation, the teacher, class, room or subject of the source lesson
    ''' is replaced. The TenaARI code at the target finally decides whether entries move, and the
    ''' common cleanup clears both records.
    ''' </summary>
    Private Sub Pic1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseUp
        ' MouseButtons stores each button as a high bit, so the division turns Left (&H100000)
        ' into 1, Right (&H200000) into 2 and Middle (&H400000) into 4. The right-click test below
        ' depends on this scaling.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' In VB, CInt(True) is -1, so Abs makes Shift 1 while Shift is held and 0 otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown)) '1:SHIFT
        ' Pixel position inside Pic1. It is divided by Xdiff and Ydiff to find the cell, and
        ' passed unchanged to the popup on a right-click.
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' The sender's Tag must convert to an Integer, since this conversion is late-bound.
        Dim Index As Integer = eventSender.Tag

        ' i is reused in turn as the source row index, a row's key number, the CRLT search result,
        ' a loop counter and a start period, so each use depends on the last write before it.
        Dim i, iii, xx, yy As Integer
        ' ii, xx and yy are reused the same way. ii also holds gintSIKO while sTeianGO runs, xx
        ' later indexes TeOSI, and yy counts ○ flags.
        Dim ii, iDD, iHH, iRR, iCC, iTARGET, iOTT, iDTT, i1, i2, iTujySSFlg As Integer

        '-------------------------------------
        '   前回カーソルのあったセルの位置
        '-------------------------------------
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Converts pixels to a cell index. Example: X = 130, Xdiff = 40 gives column 3.
        curOptLesx = Int(X / Xdiff)
        ' The row uses the same floor division: Y = 95 with Ydiff = 30 gives row 3.
        curOptLesy = Int(Y / Ydiff)

        '------------------------------------
        '   前回のエラークリア
        '------------------------------------
        Err.Clear()

        '-----------------------------------
        '   前回のセルの位置設定
        '-----------------------------------
        xx = curOptLesx
        ' yy keeps the release row only until the ○ counting further down reuses it.
        yy = curOptLesy

        '-------------------------------------
        '   縦軸の順番を再現      修正20160621
        '-------------------------------------
        i = (1 - yy - Ystart) * (yy <> 0)


        '-------------------------------------
        '   前回のデータを残して
        '   今回の日時だけに振り替える
        '-------------------------------------

        If (i > 0) And (i <= TenatblVICnt) Then
            ' i was computed above as (1 - yy - Ystart) * (yy <> 0). Because True is -1, this
            ' equals yy + Ystart - 1 for any row but 0, and 0 for the header row. Example: yy = 3,
            ' Ystart = 2 gives (1 - 3 - 2) * -1 = 4. Row 0, or any row past TenatblVICnt, records
            ' sCRLT as 0.
            TeDDS.sCRLT = TenatblVI(i).crltV
        Else
            ' Zero is recorded when the release is on the header row or past the last counted
            ' entry of TenatblVI.
            TeDDS.sCRLT = 0
        End If
        '-------------------------------------
        '   右クリックの処理
        '-------------------------------------
        If Button = 2 Then
            ' Right-click opens the popup at the pointer and drops any pending source. This exit
            ' comes before mouseUpRunning is set, so mouseUpRunning is left untouched.
            mdi2019.popITIRANK.Show(eventSender, X, Y)
            ' Only the source record is cleared here. TeDDD keeps its values until something else
            ' clears it.
            Call sTeTCRTClear(TeDDS)
            Exit Sub
        End If


        ' With neither a source nor a destination held, there is nothing to move. This exit also
        ' comes before mouseUpRunning is set.
        If TeDDS.sCC = 0 And TeDDS.sTT = 0 And TeDDS.sRR = 0 And TeDDS.sLL = 0 And TeDDS.sTC = 0 Then
            ' The target is tested on sCC, sTT, sRR and sTC only, so a target that holds nothing
            ' but sLL lets the drop go on.
            If TeDDD.sCC = 0 And TeDDD.sTT = 0 And TeDDD.sRR = 0 And TeDDD.sTC = 0 Then
                Exit Sub
            End If
        End If
        ' A positive gintDAME refuses every drop without clearing either record or touching the
        ' guard.
        If gintDAME > 0 Then
            Exit Sub
        End If
        ' Reached only when a source or a target exists. While another drop is in progress, this
        ' one returns without any change.
        If mouseUpRunning = True Then
            Exit Sub
        End If
        ' mouseUpRunning blocks nested handling of a second drop. From here on, every exit must set mouseUpRunning back to
        ' False, or later drops on the grid return at the check above and do nothing. The three
        ' exits above this line run before mouseUpRunning is set, so they leave it alone.
        mouseUpRunning = True

        ' Int rounds toward negative infinity, so a release left of the control gives a negative
        ' column. Example: X = -5, Xdiff = 40 gives -1, which is clamped to 0 here.
        curOptLesxM = Int(X / Xdiff)
        ' Only the column is clamped. The row keeps whatever value the division gives, and the
        ' range test on iii further down decides whether it can be used.
        If curOptLesxM < 0 Then
            curOptLesxM = 0
        End If
        ' Row in grid cells of the release point, floored the same way as the column.
        curOptLesyM = Int(Y / Ydiff)
        ' Uses the same True = -1 trick as the row index: column c gives index c + Xstart - 1, and
        ' column 0 gives index 0. Example: curOptLesxM = 5, Xstart = 1 reads element 5 of
        ' intNarabiD and intNarabiH for the day and period.
        iDD = intNarabiD((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0))
        ' iHH uses the same column index into intNarabiH as iDD does into intNarabiD, so the two
        ' always describe one cell.
        iHH = intNarabiH((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0))
        ' iii is the destination row in TenatblVI, built the same way as i above but from the
        ' release position. Its range is checked at the guard below before any use.
        iii = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)
        '------------------------------
        '   移動先の日付、時間＆配置データ
        '------------------------------
        iTARGET = 1
        ' The destination day and hour must be set before the row Select, because every branch
        ' indexes DDHH with TeDDD.sDD and TeDDD.sHH.
        TeDDD.sDD = iDD
        ' These are written before the range test on iii, so a drop abandoned at that test still
        ' leaves the target day and period in TeDDD.
        TeDDD.sHH = iHH
        '------------------------------
        '   移動元データがない場合
        '------------------------------
        If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then
            ' A source missing either its day or its period counts as unplaced. Both are zeroed
            ' together so the later test sDD = 0 And sHH = 0 recognises it.
            TeDDS.sDD = 0
            TeDDS.sHH = 0
        End If
        '------------------------------
        '   提案マスクチェック
        '------------------------------
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(iDD, iHH) > 0 Then
            ' Element (0, 0) of gintMASK acts as the switch. While it is nonzero, any positive
            ' value at the target cell refuses the drop before the row is even examined.
            MsgBox("提案マスクされています", MsgBoxStyle.OkOnly, "理由表示")
            ' The target teacher is dropped and the source cleared, so the next drag starts with
            ' no pending source.
            TeDDD.sTT = 0
            Call sTeTCRTClear(TeDDS)
            ' The guard was set before this check, so it must be released here or every later drop
            ' would stop at the guard.
            mouseUpRunning = False
            Exit Sub
        End If

        '------------------------------------------------------------
        '   変更前に元に戻す
        '------------------------------------------------------------
        iOTT = 0
        ' Reset so that a row kind matched by no Case passes zeros to the mask checks below.
        iDTT = 0
        i1 = 0
        i2 = 0
        '-------------------------------
        '   同時展開変更の場合
        '-------------------------------
        If Not (iii > 0 AndAlso TenatblVICnt >= iii) OrElse TeDDS.IsCleared() AndAlso TeDDD.IsCleared() Then
            ' Reached when the row is outside 1..TenatblVICnt or when both records are cleared.
            ' AndAlso binds tighter than OrElse, so either part alone leads here; for example, the
            ' header row gives iii = 0 and exits even with a source held.
            mouseUpRunning = False
            Call sTeTCRTClear(TeDDS)
            ' The form is repainted after the guard is released and the source cleared.
            Call frmTenav3_Paint(Me)
            Exit Sub
        End If


        '------------------------------
        '   選択行による
        '------------------------------
        Select Case TenatblVI(iii).crltV
            '------------------------------
            '   先生行の場合
            '------------------------------
            Case 4
                ' crltV gives the kind of row the drop landed on. As the later branches show, 4 is
                ' teacher, 3 is subject, 2 is room and 1 is class. Any other value matches no case
                ' and leaves iOTT, iDTT, i1 and i2 at 0.
                i = TenatblVI(iii).crltNumV
                '------------------------------
                '   目的行に対して＋
                '   移動元に対して－
                '   目的行の処理
                '------------------------------
                TeDDD.sTC = TeDDS.sTC
                ' The teacher number comes from the row under the pointer, not from the source.
                TeDDD.sTT = i
                ' A teacher number outside 1..gintTeach abandons the drop. mouseUpRunning is reset because
                ' this exit comes after the re-entry guard.
                If (TeDDD.sTT < 1) Or (TeDDD.sTT > gintTeach) Then
                    ' The target teacher is zeroed and the source cleared, so no half-filled
                    ' target remains.
                    TeDDD.sTT = 0
                    Call sTeTCRTClear(TeDDS)
                    mouseUpRunning = False
                    Exit Sub
                Else
                    ' Slot 0 being nonzero means the target cell holds a lesson. Only slot 1 is
                    ' read, so when several lessons share the cell the first one is taken as the
                    ' target.
                    If InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                        ' An intHOPT below 29 is read from JUGYO and marked sSJ = 1. Anything else
                        ' is read from Sentaku and marked sSJ = 2. Every later step picks its
                        ' table from sSJ, so these two must stay paired.
                        If InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then
                            ' Slot 1 of intNum gives the JUGYO index of the lesson at the target.
                            ' intJnum and intKnum from the same slot locate its block and slot.
                            TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                            TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                            TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                            ' Class, room and subject come from that lesson's single CRLT, while
                            ' sTT stays the row's teacher.
                            TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                            TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                            TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                            TeDDD.sSJ = 1
                        Else
                            ' The same three slot-1 reads as above, but here sJJ indexes Sentaku,
                            ' whose CRLT is a list of member rows.
                            TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                            TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                            TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                            ' Looks for the CRLT row of this Sentaku entry whose teacher is the
                            ' target teacher and whose jFlg holds ○ at position sKnum.
                            For i = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                ' Mid counts from 1, so sKnum = 3 reads the third character of the
                                ' member's jFlg.
                                If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(i).intT And Mid(Sentaku(TeDDD.sJJ).CRLT(i).jFlg, TeDDD.sKnum, 1) = "○" Then
                                    Exit For
                                End If
                            Next i
                            ' When no row matches, the For leaves i at intCRLTMAX + 1, and the
                            ' code falls back to row 1. Example: intCRLTMAX = 3 with no match
                            ' leaves i = 4, which becomes 1. With intCRLTMAX = 0 the loop never
                            ' runs and i is also 1.
                            If i > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                i = 1
                            End If
                            ' The chosen member row supplies class, room and subject, and the
                            ' teacher remains the row's.
                            TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(i).intC
                            TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(i).intR
                            TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(i).intL
                            TeDDD.sSJ = 2
                        End If
                    Else
                        ' For an empty target cell, the source class and room are carried over, so
                        ' the moved lesson keeps them. sJJ = 0 marks the target as empty for the
                        ' later steps.
                        TeDDD.sJJ = 0
                        ' sjNUM and sKnum are not written on this path, so they keep whatever
                        ' TeDDD last held, and the no-change test below compares those values.
                        TeDDD.sCC = TeDDS.sCC
                        TeDDD.sRR = TeDDS.sRR
                        TeDDD.sLL = 0
                        TeDDD.sSJ = 0
                    End If
                    ' iOTT/iDTT describe the source and i1/i2 the target; both pairs feed the mask
                    ' checks below. When the source had no placement, sDD and sHH were set to 0
                    ' above, so this reads the (0, 0) cell.
                    iOTT = TeDDS.sJJ
                    ' Read through the source teacher's entry of InTeach2, so the cell indexed is
                    ' the source's day and period in that teacher's table.
                    iDTT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    i1 = TeDDD.sJJ
                    ' i2 takes slot 1 of intHOPT at the target cell, the value the mask checks
                    ' pair with i1.
                    i2 = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)
                End If
            Case 3
                ' Subject rows: the row's number becomes sLL, and the lesson at the target
                ' supplies class, room and teacher.
                ii = TenatblVI(iii).crltNumV
                '------------------------------
                '   目的行に対して＋
                '   移動元に対して－
                '   目的行の処理
                '------------------------------
                TeDDD.sTC = TeDDS.sTC
                TeDDD.sLL = ii
                ' iTARGET picks slot 1, the same slot the teacher and class branches name
                ' directly.
                iTARGET = 1
                ' A subject number outside 1..gintLesson abandons the drop. As in the teacher
                ' branch, the slot-1 entry or the fallback CRLT row fills the other keys.
                If (TeDDD.sLL < 1) Or (TeDDD.sLL > gintLesson) Then
                    ' This exit clears the target record instead of the source, so TeDDS stays set
                    ' for the next drop.
                    Call sTeTCRTClear(TeDDD)
                    mouseUpRunning = False
                    Exit Sub
                Else
                    If InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                        If InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(iTARGET) < 29 Then
                            ' The same slot reads as the teacher branch, taken through InLesson
                            ' and InLesson2.
                            TeDDD.sJJ = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(iTARGET)
                            TeDDD.sjNUM = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(iTARGET)
                            TeDDD.sKnum = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET)
                            TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                            TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                            ' For subject rows the teacher comes from JUGYO, while sLL stays the
                            ' row's subject.
                            TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                            TeDDD.sSJ = 1
                        Else
                            TeDDD.sJJ = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(iTARGET)
                            TeDDD.sjNUM = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(iTARGET)
                            TeDDD.sKnum = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET)
                            For i = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                ' The ○ position is read from the cell's intKnum for the slot, the
                                ' same value just stored in sKnum.
                                If TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(i).intL And Mid(Sentaku(TeDDD.sJJ).CRLT(i).jFlg, InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET), 1) = "○" Then
                                    Exit For
                                End If
                            Next i
                            If i > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                i = 1
                            End If
                            ' When no member matches, row 1 is used, as in the teacher branch.
                            TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(i).intC
                            TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(i).intR
                            TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(i).intT
                            TeDDD.sSJ = 2
                        End If
                    Else
                        ' For an empty subject cell the room is set to 0 instead of copied, while
                        ' class and teacher come from the source.
                        TeDDD.sJJ = 0
                        TeDDD.sCC = TeDDS.sCC
                        TeDDD.sRR = 0
                        TeDDD.sTT = TeDDS.sTT
                        TeDDD.sSJ = 0
                    End If
                    iOTT = TeDDS.sJJ
                    ' The source inputs for the mask checks are read through the source subject's
                    ' entry of InLesson2.
                    iDTT = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iTARGET)
                    i1 = TeDDD.sJJ
                    i2 = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(iTARGET)
                End If
            Case 2
                ' Room rows: the row's number is the target room, and the lesson held in that room
                ' at the target fills the other keys.
                iRR = TenatblVI(iii).crltNumV
                TeDDD.sTC = TeDDS.sTC
                ii = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)

                '------------------------------
                '   目的行に対して＋
                '   移動元に対して－
                '------------------------------
                TeDDD.sRR = iRR
                iTARGET = 1
                ' A room number outside 1..gintRoom abandons the drop. The rest of this branch
                ' mirrors the teacher branch, keyed on sRR.
                If (TeDDD.sRR < 1) Or (TeDDD.sRR > gintRoom) Then
                    ' As in the subject branch, the target record is cleared and the source kept.
                    Call sTeTCRTClear(TeDDD)
                    mouseUpRunning = False
                    Exit Sub
                Else
                    If InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                        If InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(iTARGET) < 29 Then
                            TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(iTARGET)
                            TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(iTARGET)
                            TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET)
                            ' sRR stays the row's room, and class, subject and teacher come from
                            ' the JUGYO lesson.
                            TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                            TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                            TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                            TeDDD.sSJ = 1
                        Else
                            TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(iTARGET)
                            TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(iTARGET)
                            TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET)
                            For i = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                ' Matching is on the member's room, with the ○ flag read at the
                                ' cell's intKnum for the slot.
                                If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(i).intR And Mid(Sentaku(TeDDD.sJJ).CRLT(i).jFlg, InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(iTARGET), 1) = "○" Then
                                    Exit For
                                End If
                            Next i
                            If i > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                i = 1
                            End If
                            TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(i).intC
                            TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(i).intL
                            TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(i).intT
                            TeDDD.sSJ = 2
                        End If
                    Else
                        ' An empty room cell copies class and teacher from the source and sets
                        ' subject to 0.
                        TeDDD.sJJ = 0
                        TeDDD.sCC = TeDDS.sCC
                        TeDDD.sLL = 0
                        TeDDD.sTT = TeDDS.sTT
                        TeDDD.sSJ = 0
                    End If
                    iOTT = TeDDS.sJJ
                    ' The source inputs for the mask checks are read through the source room's
                    ' entry of InRoom2.
                    iDTT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iTARGET)
                    i1 = TeDDD.sJJ
                    i2 = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(iTARGET)
                End If
            Case 1
                ' Class rows: the row's number is the target class, and the lesson that class has
                ' at the target supplies room, subject and teacher.
                iCC = TenatblVI(iii).crltNumV
                '------------------------------
                '   目的行に対して＋
                '   移動元に対して－
                '   目的行の処理
                '------------------------------
                TeDDD.sTC = TeDDS.sTC
                TeDDD.sCC = iCC
                ' A class number outside 1..gintClass abandons the drop. The rest of this branch
                ' mirrors the teacher branch, keyed on sCC.
                If (TeDDD.sCC < 1) Or (TeDDD.sCC > gintClass) Then
                    ' Handled like the room and subject branches: the target is cleared and the
                    ' source kept.
                    Call sTeTCRTClear(TeDDD)
                    mouseUpRunning = False
                    Exit Sub
                Else
                    If InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                        If InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then
                            TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                            TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                            TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                            ' sCC stays the row's class, and room, subject and teacher come from
                            ' the JUGYO lesson.
                            TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                            TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                            TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                            TeDDD.sSJ = 1
                        Else
                            TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                            TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                            TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                            For i = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                ' The member must belong to this class and carry ○ at the slot's
                                ' intKnum.
                                If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(i).intC And Mid(Sentaku(TeDDD.sJJ).CRLT(i).jFlg, InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1), 1) = "○" Then
                                    Exit For
                                End If
                            Next i
                            If i > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                i = 1
                            End If
                            TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(i).intR
                            TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(i).intL
                            TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(i).intT
                            TeDDD.sSJ = 2
                        End If
                    Else
                        ' An empty class cell copies room and teacher from the source and sets
                        ' subject to 0.
                        TeDDD.sJJ = 0
                        TeDDD.sRR = TeDDS.sRR
                        TeDDD.sLL = 0
                        TeDDD.sTT = TeDDS.sTT
                        TeDDD.sSJ = 0
                    End If
                    iOTT = TeDDS.sJJ
                    ' The source inputs for the mask checks are read through the source class's
                    ' entry of InClass2.
                    iDTT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    i1 = TeDDD.sJJ
                    i2 = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)
                End If
        End Select

        '------------------------------------------------
        '   先生マスク会議モードの場合      
        '------------------------------------------------
        If gintTeachMASK = 1 Then
            ' The drop is refused if either the source or the target placement is teacher-masked,
            ' or if the target teacher carries optMASK = 1.
            If AIgogo.fTeachMASKCheck(iOTT, iDTT, TeDDS.sKnum) > 0 Or AIgogo.fTeachMASKCheck(i1, i2, TeDDD.sKnum) > 0 Or Teach(TeDDD.sTT).optMASK = 1 Then
                ' The teacher mask refuses the drop. The target teacher and the source are cleared
                ' and the guard released.
                MsgBox("先生マスクされています", MsgBoxStyle.OkOnly, "理由表示")
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                mouseUpRunning = False
                Exit Sub
            End If
        End If
        '------------------------------------------------
        '   クラスマスク会議モードの場合      
        '------------------------------------------------
        If gintClassMASK = 1 Then
            ' The same rule as the teacher mask, applied to the class of the target.
            If AIgogo.fClassMASKCheck(iOTT, iDTT, TeDDS.sKnum) > 0 Or AIgogo.fClassMASKCheck(i1, i2, TeDDD.sKnum) > 0 Or Class_Renamed(TeDDD.sCC).optMASK = 1 Then
                ' Refusal by the class mask. The target class and the source are cleared.
                MsgBox("クラスマスクされています", MsgBoxStyle.OkOnly, "理由表示")
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                mouseUpRunning = False
                Exit Sub
            End If
        End If
        '------------------------------------------------
        '   科目マスク会議モードの場合      
        '------------------------------------------------
        If gintLessonMASK = 1 Then
            ' The same rule as the teacher mask, applied to the subject of the target.
            If AIgogo.fLessonMASKCheck(iOTT, iDTT, TeDDS.sKnum) > 0 Or AIgogo.fLessonMASKCheck(i1, i2, TeDDD.sKnum) > 0 Or Lesson(TeDDD.sLL).optMASK = 1 Then
                ' Refusal by the subject mask. Clearing and release follow the class case,
                ' including zeroing sCC.
                MsgBox("科目マスクされています", MsgBoxStyle.OkOnly, "理由表示")
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                mouseUpRunning = False
                Exit Sub
            End If
        End If


        ' sLEN counts the JYU entries that share the target's sjNUM, which is the length of the
        ' target block. Example: intJnum = 1, 1, 2, 2, 2 and sjNUM = 2 gives sLEN = 3. An empty
        ' target (sJJ = 0) keeps sLEN at 0.
        TeDDD.sLEN = 0
        ' sLEN stays 0 for an empty target. Otherwise the entries are counted in JUGYO or Sentaku
        ' according to sSJ.
        If TeDDD.sJJ <> 0 Then
            If TeDDD.sSJ = 1 Then
                ' numMAX bounds the JYU entries. With numMAX 0 the loop does not run and sLEN
                ' stays 0 even for a lesson.
                For i = 1 To JUGYO(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).JYU.intJnum(i) Then
                        TeDDD.sLEN = TeDDD.sLEN + 1
                    End If
                Next i
            Else
                For i = 1 To Sentaku(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).JYU.intJnum(i) Then
                        TeDDD.sLEN = TeDDD.sLEN + 1
                    End If
                Next i
            End If
        End If

        '-----------------------------------
        '   変化がないか
        '-----------------------------------
        If (TeDDS.sDD = TeDDD.sDD) And (TeDDS.sHH = TeDDD.sHH) And (TeDDS.sJJ = TeDDD.sJJ) And (TeDDS.sjNUM = TeDDD.sjNUM) And (TeDDS.sKnum = TeDDD.sKnum) Then
            ' Same day, period, lesson, block and slot means the drop landed where it started.
            ' Only the source is cleared, and the whole grid is repainted.
            Call sTeTCRTClear(TeDDS)
            Call sfrmPaintALL()
            mouseUpRunning = False
            Exit Sub
        End If

        '------------------------------------------------------------
        '   全体の時だけヒントを示す
        '   全体は先生、クラス、教室、科目とも変更になった時だけ　20170204
        '------------------------------------------------------------
        If TenatblVI(iii).crltV = 4 And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then       '先生
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            ' The destination stays 0 here. It is filled in just before sOsiMAKE once the move is
            ' accepted.
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0
            ' gintSIKO is saved in ii, forced to 1 for the call and then restored.
            ii = gintSIKO
            gintSIKO = 1
            Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = ii
            '---------修正20160103
        ElseIf TenatblVI(iii).crltV = 1 And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then   'クラス 修正20160315
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0
            ii = gintSIKO
            gintSIKO = 1
            Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = ii
            '---------修正20160103
        ElseIf TenatblVI(iii).crltV = 2 And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then   '教室
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0
            ii = gintSIKO
            gintSIKO = 1
            Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = ii
        ElseIf TenatblVI(iii).crltV = 3 And TeDDS.sTC = TeDDD.sTC And TeDDS.sLL = TeDDD.sLL Then   '科目
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0
            ii = gintSIKO
            gintSIKO = 1
            Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = ii
        Else
            ' A source whose keys differ from the target row is a reassignment, and the user must
            ' confirm it. Answering No clears both records and repaints.
            If TeDDS.CRLTisEmpty() = False Then
                ' Yes goes on to the reassignment for the row kind. No clears both records,
                ' releases the guard and repaints.
                If MsgBox("授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", MsgBoxStyle.YesNo, "ＡＩ手直し") = vbNo Then
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    mouseUpRunning = False
                    Call frmTenav3_Paint(Me)
                    Exit Sub
                End If
                '-------------------------------------------------------------------------
                '           先生全体手直し                       TenatblVI(iii).crltV = 4
                'TenatblVI(iii).crltNumV == TeDDD.sTT ではない  TeDDS.sTT <> TeDDD.sTT
                '-------------------------------------------------------------------------
                If TenatblVI(iii).crltV = 4 And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then       '先生
                    ' Teacher reassignment. sSJ 1 works on JUGYO and any other value on Sentaku.
                    If TeDDS.sSJ = 1 Then
                        ' TesuCNT and ItteCount rise before the change, once per confirmed
                        ' reassignment.
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        ' sItteJ is called before any field of JUGYO(sJJ) is written. Whatever it
                        ' records therefore reflects the state before the change.
                        sItteJ(TeDDS.sJJ)
                        ' A source block with no day yet is placed at the target cell first.
                        ' Placement covers sLEN entries starting at sjNUM.
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            ' Example: sjNUM 3 and sLEN 2 write entries 3 and 4.
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                ' Each entry of the block gets the target day. Its hour is shifted
                                ' by intJnum(i) - intKnum(i). Example: target hour 2 with intJnum
                                ' 4 and intKnum 3 gives hour 3.
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        ' iTujySSFlg counts signs that other placements share the source lesson.
                        ' Zero means the lesson is changed as a whole.
                        iTujySSFlg = 0
                        '---------------------------------
                        '   選択枠の変更   SselTB
                        '---------------------------------
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, i, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next i
                            '------------------------------------------
                            '   同じ科目の連結授業も同時変更扱い
                            '------------------------------------------
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                ' This one extra count lets such a lesson reach the split even
                                ' when no other ○ is found.
                                iTujySSFlg = iTujySSFlg + 1
                            End If
                        End If
                        ' The Shift tested here is TeDDS.Shift, held in the source record, not the
                        ' Shift read at the top of this handler. Any one of these conditions
                        ' changes the whole lesson in place. The split runs only when splitting is
                        ' on, Shift is set, the teacher really changes, and other placements share
                        ' the source row.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or iTujySSFlg = 0 Then
                            ' sJchange receives kind 4 with the old and new teacher numbers.
                            ' CShort narrows each argument, and a value outside the Short range
                            ' would overflow there.
                            Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))       '先生:4 変更
                        Else
                            ' Shift = 1 splits by block number (sjNUM). Any other value splits by
                            ' sKnum. sJchange then applies to the split-off part.
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)            '全体同時展開３　 
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)             '全体同時展開４
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))       '先生:4 変更
                        End If
                    Else
                        ' Selection lessons take the same steps on Sentaku, with sItteS called
                        ' before any write.
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        ' An unplaced source block is placed at the target first, as for JUGYO.
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        ' JNO selects the source's CRLT row in Sentaku. It must lie in
                        ' 1..intCRLTMAX for the comparisons below.
                        i = TeDDS.JNO
                        '----------------------------------
                        '   選択枠の変更   SselTB
                        '   同時展開で選択枠変更の場合
                        '----------------------------------
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                            For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) <> TeDDS.sjNUM Then
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next ii

                            ' For HOPT 31, 32 or 33, more than one ○ anywhere in this row also
                            ' counts as shared.
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                yy = 0
                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        yy = yy + 1
                                    End If
                                Next ii
                                If yy > 1 Then
                                    iTujySSFlg = iTujySSFlg + 1
                                End If
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or iTujySSFlg = 0 Then
                            ' Splitting is on but nothing else shares the row, so only row i
                            ' changes, and only if it holds the source teacher.
                            If iTujySSFlg = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                ' The single row is changed only while it still holds the source
                                ' teacher. Otherwise nothing changes on this path.
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                                    Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, i)
                                End If
                            Else
                                ' Otherwise every CRLT row with the source teacher is changed.
                                ' slen is read once, before the loop.
                                Dim slen As Integer
                                slen = Sentaku(TeDDS.sJJ).intCRLTMAX
                                For i = 1 To slen
                                    ' Example: rows 1 and 3 holding the source teacher both get
                                    ' the target teacher, and row 2 is left alone.
                                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                                        Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, i)
                                    End If
                                Next i
                            End If
                        Else
                            ' The split applies only when row i holds the source teacher.
                            ' Otherwise nothing changes on this path.
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                                ' A Sentaku entry holds at most 50 CRLT rows. Past that, the drop
                                ' is abandoned, the count is clamped back to 50, and the grid is
                                ' rebuilt.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then             '全体
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    ' Clamping keeps intCRLTMAX at no more than 50 for the loops
                                    ' that read it later.
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(0)
                                    Call sfrmPaintALL()
                                    mouseUpRunning = False
                                    Exit Sub
                                End If
                                ' The source row is duplicated into a new last row that keeps its
                                ' JName. The ○ flags are then moved so the two rows split the
                                ' entries between them.
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                ' The new row goes at the incremented intCRLTMAX and is filled
                                ' from Clones of row i, with row i's JName after it.
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(i).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(i)

                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        ' Shift above 1 does the same, matching intKnum against
                                        ' sKnum.
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(ii) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    End If
                                Next ii
                                ' Only the new row gets the new teacher; the rest of row i keeps
                                ' the old one.
                                Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, Sentaku(TeDDS.sJJ).intCRLTMAX)        '先生:4 変更:建てる
                            End If
                        End If
                    End If
                    ' If the source had no placement, the hint search runs for it. Otherwise the
                    ' change is already applied in place, and the target cell is marked 99 before
                    ' the handler finishes here without reaching the placement Select.
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        '-----------------------------
                        '   同時展開
                        '-----------------------------
                        TeachTeNaMode = 2
                        ' This runs after the reassignment above. Control then continues to the
                        ' placement Select, which reads TenaARI at the target.
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0
                        ii = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = ii
                    Else
                        ' The mark is written to TenaARI just before both records are cleared and
                        ' the grid rebuilt.
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        ' sJSSETALL(0) and then sfrmPaintALL run in that order, as on the other
                        ' exits that change data.
                        Call sJSSETALL(0)
                        Call sfrmPaintALL()
                        mouseUpRunning = False
                        Exit Sub
                    End If

                    '-------------------------------------------------------------------------
                    '           クラス全体手直し                       TenatblVI(iii).crltV = 1
                    '-------------------------------------------------------------------------
                ElseIf TenatblVI(iii).crltV = 1 And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
                    ' Class reassignment follows the teacher case step for step, using the class
                    ' keys and kind 1.
                    If TeDDS.sSJ = 1 Then
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        '---------------------------------
                        '   選択枠の変更   SselTB
                        '---------------------------------
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, i, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next i
                            '------------------------------------------
                            '   同じ科目の連結授業も同時変更扱い
                            '------------------------------------------
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                iTujySSFlg = iTujySSFlg + 1
                            End If
                        End If
                        ' As in the teacher case, TeDDS.Shift and gSPFlgS decide whether the
                        ' lesson is split before the class change.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or iTujySSFlg = 0 Then
                            ' sJchange receives kind 1 with the old and new class numbers, each
                            ' narrowed by CShort.
                            Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))       'クラス:1 変更
                        Else
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)            '全体同時展開１
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)             '全体同時展開１
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))       'クラス:1 変更
                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        ' JNO selects row i again, this time for the class comparisons.
                        i = TeDDS.JNO
                        '----------------------------------
                        '   選択枠の変更   SselTB
                        '   同時展開で選択枠変更の場合
                        '----------------------------------
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                            For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) <> TeDDS.sjNUM Then
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next ii

                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                yy = 0
                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        yy = yy + 1
                                    End If
                                Next ii
                                If yy > 1 Then
                                    iTujySSFlg = iTujySSFlg + 1
                                End If
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or iTujySSFlg = 0 Then
                            If iTujySSFlg = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                ' The single row is changed only while row i still holds the
                                ' source class.
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC Then
                                    Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, i)
                                End If
                            Else
                                ' VB evaluates the For bound once, so this loop visits only the
                                ' rows present when it starts.
                                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC Then
                                        Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, i)
                                    End If
                                Next i
                            End If
                        Else
                            ' The cap of 50 rows and the ○ move follow the teacher case. The new
                            ' row alone gets the new class.
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC Then
                                ' The same limit of 50 rows as the teacher case. The drop is
                                ' abandoned and the grid rebuilt.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then             'クラス全体
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(0)
                                    Call sfrmPaintALL()
                                    mouseUpRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(i).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(i)

                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(ii) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    End If
                                Next ii
                                ' Only the new row's class changes. Row i keeps the source class
                                ' for the entries left in it.
                                Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, Sentaku(TeDDS.sJJ).intCRLTMAX)        'クラス:1 変更:建てる
                            End If
                        End If
                    End If
                    ' An unplaced source gets the hint search and then the placement Select. A
                    ' placed source is marked and the handler leaves, as in the teacher case.
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        '-----------------------------
                        '   同時展開
                        '-----------------------------
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0
                        ii = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = ii
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(0)
                        Call sfrmPaintALL()
                        mouseUpRunning = False
                        Exit Sub
                    End If
                    '-------------------------------------------------------------------------
                    '           教室全体手直し                       TenatblVI(iii).crltV = 2
                    '-------------------------------------------------------------------------
                ElseIf TenatblVI(iii).crltV = 2 And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
                    ' Room reassignment, the same steps with kind 2, decided on sRR.
                    If TeDDS.sSJ = 1 Then
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        '---------------------------------
                        '   選択枠の変更   SselTB
                        '---------------------------------
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, i, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next i
                            '------------------------------------------
                            '   同じ科目の連結授業も同時変更扱い
                            '------------------------------------------
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                iTujySSFlg = iTujySSFlg + 1
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or iTujySSFlg = 0 Then
                            ' sJchange receives kind 2 with the old and new room numbers.
                            Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))       '教室:2 変更
                        Else
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)            '全体同時展開２
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)             '全体同時展開１
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))       '教室:2 変更
                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        ' JNO selects row i for the room comparisons.
                        i = TeDDS.JNO
                        '----------------------------------
                        '   選択枠の変更   SselTB
                        '   同時展開で選択枠変更の場合
                        '----------------------------------
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                            For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) <> TeDDS.sjNUM Then
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next ii

                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                yy = 0
                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        yy = yy + 1
                                    End If
                                Next ii
                                If yy > 1 Then
                                    iTujySSFlg = iTujySSFlg + 1
                                End If
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or iTujySSFlg = 0 Then
                            If iTujySSFlg = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                ' The single row is changed only while row i still holds the
                                ' source room.
                                If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR Then
                                    Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, i)
                                End If
                            Else
                                ' Every member row holding the source room gets the target room.
                                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR Then
                                        Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, i)
                                    End If
                                Next i
                            End If
                        Else
                            ' Besides the room, the source row must be row JNO before it is split.
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And TeDDS.JNO = i Then
                                ' The same limit of 50 rows as the other kinds.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then             '教室全体
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(0)
                                    Call sfrmPaintALL()
                                    mouseUpRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(i).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(i)

                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(ii) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    End If
                                Next ii
                                ' Only the new row gets the target room.
                                Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, Sentaku(TeDDS.sJJ).intCRLTMAX)        '教室:2 変更:建てる
                            End If
                        End If
                    End If
                    ' The same choice between a hint search and a marked exit as in the teacher
                    ' case.
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        '-----------------------------
                        '   同時展開
                        '-----------------------------
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0
                        ii = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = ii
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(0)
                        Call sfrmPaintALL()
                        mouseUpRunning = False
                        Exit Sub
                    End If
                    '-------------------------------------------------------------------------
                    '           科目全体手直し                       TenatblVI(iii).crltV = 3
                    '-------------------------------------------------------------------------
                ElseIf TenatblVI(iii).crltV = 3 And TeDDS.sTC = TeDDD.sTC And TeDDS.sLL <> TeDDD.sLL Then
                    ' Subject reassignment, the same steps with kind 3, decided on sLL.
                    If TeDDS.sSJ = 1 Then
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        '---------------------------------
                        '   選択枠の変更   SselTB
                        '---------------------------------
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, i, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next i
                            '------------------------------------------
                            '   同じ科目の連結授業も同時変更扱い
                            '------------------------------------------
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                iTujySSFlg = iTujySSFlg + 1
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or iTujySSFlg = 0 Then
                            ' sJchange receives kind 3 with the old and new subject numbers.
                            Call sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))       '科目:3 変更
                        Else
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)            '全体同時展開２
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)             '全体同時展開１
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))       '科目:3 変更
                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If
                        iTujySSFlg = 0
                        ' JNO selects row i for the subject comparisons.
                        i = TeDDS.JNO
                        '----------------------------------
                        '   選択枠の変更   SselTB
                        '   同時展開で選択枠変更の場合
                        '----------------------------------
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT Then
                            For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) <> TeDDS.sjNUM Then
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        iTujySSFlg = iTujySSFlg + 1
                                    End If
                                End If
                            Next ii

                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                yy = 0
                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "○" Then
                                        yy = yy + 1
                                    End If
                                Next ii
                                If yy > 1 Then
                                    iTujySSFlg = iTujySSFlg + 1
                                End If
                            End If
                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or iTujySSFlg = 0 Then
                            If iTujySSFlg = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL Then
                                    ' The single row is changed only while row i still holds the
                                    ' source subject.
                                    Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, i)
                                End If
                            Else
                                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    ' Every member row holding the source subject gets the target
                                    ' subject.
                                    If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL Then
                                        Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, i)
                                    End If
                                Next i
                            End If
                        Else
                            ' Besides the subject, the source row must be row JNO before it is
                            ' split.
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(i).intL And TeDDS.JNO = i Then
                                ' The same limit of 50 rows as the other kinds.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then             '科目全体
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(0)
                                    Call sfrmPaintALL()
                                    mouseUpRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(i).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(i)

                                For ii = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(ii) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(ii) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, ii, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, ii, 1) = "　"
                                        End If
                                    End If
                                Next ii
                                ' Only the new row gets the target subject.
                                Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, Sentaku(TeDDS.sJJ).intCRLTMAX)        '科目:3 変更:建てる
                            End If
                        End If
                    End If
                    ' The same choice between a hint search and a marked exit as in the teacher
                    ' case.
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        '-----------------------------
                        '   同時展開
                        '-----------------------------
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0
                        ii = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = ii
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(0)
                        Call sfrmPaintALL()
                        mouseUpRunning = False
                        Exit Sub
                    End If

                End If
            End If
        End If

        '--------------------------------------------------------------------------------------------
        '   変更可能かチェック
        '   sFLAG:すでに入っているならば＝９９ なし＞０ あり＝行番号
        '--------------------------------------------------------------------------------------------
        xx = TeDDD.sDD
        ' xx and yy now hold the target day and period. xx is then reused as the TeOSI loop index.
        yy = TeDDD.sHH
        ' iNM at the destination decides the outcome. Only 0, 20, 22, 24, 62 and 63 (and 25 or 27
        ' under their conditions) move anything. Every other listed value only shows its reason;
        ' unlisted values do nothing. In all cases the handler then falls through to the cleanup.
        Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)
            ' These six values move entries without asking first.
            Case 0, 20, 22, 24, 62, 63
                ' The destination is set just before sOsiMAKE, which also receives the same day
                ' and period as separate arguments.
                TEACHTeNA.intDDD = TeDDD.sDD
                TEACHTeNA.intDHH = TeDDD.sHH
                ' sOsiMAKE fills TeOSI with the entries to move, including the ones displaced from
                ' the target. TesuCNT and ItteCount rise once per accepted drop, however many
                ' entries move.
                Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)       '落ちる分の操作を追加 20170331
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1

                ' Entries are applied from TeOSIMAX down to 1.
                For xx = TeOSIMAX To 1 Step -1
                    ' Only an entry with both a source day and a source period has a previous
                    ' placement.
                    If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                        ' subRSel runs only for an entry that already had a placement, whose
                        ' intRSel is above 1, and only while gintIdoSel is 1.
                        If TeOSI(xx).intRSel > 1 And gintIdoSel = 1 Then
                            ' subRSel receives the entry index xx, not the lesson number.
                            Call subRSel(xx)
                        End If
                    End If

                    ' intSJ 1 applies the entry to JUGYO and 2 to Sentaku. Any other value is
                    ' skipped.
                    If TeOSI(xx).intSJ = 1 Then
                        ' sItteJ runs before the old slot is released and the entries rewritten.
                        Call sItteJ(TeOSI(xx).intNum)
                        '-------------------------------------------------------
                        '   出元がブランクでなければ
                        '-------------------------------------------------------
                        If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                            ' i becomes the old period of the block's first entry, intSHH +
                            ' intJnum - intKnum. Example: intSHH 3, intJnum 2 and intKnum 3 give
                            ' 2.
                            i = TeOSI(xx).intSHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                            ' Releases the old placement, passing block start, length, old day and
                            ' the start period just computed.
                            Call sJOutTujyo(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intSDD, i)     '科目外時間の設定＆AISCの設定を解除 
                        End If

                        ' Entries intJnum to intJnum + intLEN - 1 receive the destination. A zero
                        ' destination writes zeros and leaves them unplaced.
                        For i = TeOSI(xx).intJnum To TeOSI(xx).intJnum + TeOSI(xx).intLEN - 1
                            JUGYO(TeOSI(xx).intNum).JYU.intDnum(i) = TeOSI(xx).intDDD
                            ' Hours follow the loop index: intDHH + i - intKnum. Example: intDHH =
                            ' 4, intKnum = 5 and a block at i = 5, 6 gives hours 4 and 5, so the
                            ' block stays contiguous.
                            JUGYO(TeOSI(xx).intNum).JYU.intHnum(i) = TeOSI(xx).intDHH + i - TeOSI(xx).intKnum       '20170412 iHH

                        Next i
                        ' A destination of day 0 or hour 0 leaves the entries at 0 and sets no
                        ' slot.
                        If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                            ' The same start-period formula with the new period. Example: intDHH
                            ' 4, intJnum 5 and intKnum 5 give 4.
                            i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum       '20170412 iHH
                            ' sJSetTujyo also gets intKnum, while the Sentaku counterpart further
                            ' down takes one argument fewer.
                            Call sJSetTujyo(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i, TeOSI(xx).intKnum)     '科目外時間の設定＆AISCの設定　20170501
                        End If
                    ElseIf TeOSI(xx).intSJ = 2 Then
                        ' Selection entries go through the same release, write and set steps on
                        ' Sentaku.
                        Call sItteS(TeOSI(xx).intNum)
                        '-------------------------------------------------------
                        '   出元がブランクでなければ
                        '-------------------------------------------------------
                        If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                            i = TeOSI(xx).intSHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                            ' The old period of the block start is passed as for JUGYO.
                            Call sJOutTujyo2(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intSDD, i)
                        End If

                        For i = TeOSI(xx).intJnum To TeOSI(xx).intJnum + TeOSI(xx).intLEN - 1
                            Sentaku(TeOSI(xx).intNum).JYU.intDnum(i) = TeOSI(xx).intDDD
                            Sentaku(TeOSI(xx).intNum).JYU.intHnum(i) = TeOSI(xx).intDHH + i - TeOSI(xx).intKnum       '20170412 iHH

                        Next i
                        If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                            i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum       '20170412 iHH
                            ' The new start period, computed as for JUGYO.
                            Call sJSetTujyo2(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i)
                        End If
                    End If
                Next xx

            Case 10
                ' Values 10 and 11 report the teacher's and the subject's forbidden times.
                MsgBox("先生の禁制時間です", MsgBoxStyle.OkOnly, "理由表示")
            Case 11
                MsgBox("科目の禁制時間です", MsgBoxStyle.OkOnly, "理由表示")
            Case 21
                MsgBox("使用する教室に空きがありません", MsgBoxStyle.OkOnly, "理由表示")
            Case 25
                ' Answering No changes nothing. Yes places the entries as fixed lessons with mode
                ' 2. This branch releases no old slot and writes no intDnum or intHnum itself.
                If MsgBox("確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", MsgBoxStyle.YesNo, "理由表示") = MsgBoxResult.Yes Then
                    ' The destination is set before sOsiMAKE, as in case 0.
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)       '落ちる分の操作を追加 20170331
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ' Entries are handled from last to first. Only those with both a destination
                    ' day and period are set, with the start period computed as in case 0.
                    For xx = TeOSIMAX To 1 Step -1
                        If TeOSI(xx).intSJ = 1 Then
                            Call sItteJ(TeOSI(xx).intNum)
                            If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                                i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                                ' sSetKakutei receives mode 2 and the block start. Its Sentaku
                                ' form is sSetKakutei2 with the same arguments.
                                Call sSetKakutei(2, TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i)
                            End If
                        ElseIf TeOSI(xx).intSJ = 2 Then
                            Call sItteS(TeOSI(xx).intNum)
                            If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                                i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                                Call sSetKakutei2(2, TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i)
                            End If
                        End If
                    Next xx
                End If
            Case 27
                ' This value moves the entries like case 0, but only while gintOSIDASI is 0.
                ' Otherwise it just shows the reason.
                If gintOSIDASI = 0 Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)       '落ちる分の操作を追加 20170331
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1

                    ' The same loop as case 0: optional subRSel, release of the old slot, rewrite
                    ' of the entries, then the new slot.
                    For xx = TeOSIMAX To 1 Step -1
                        If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                            If TeOSI(xx).intRSel > 1 And gintIdoSel = 1 Then
                                Call subRSel(xx)
                            End If
                        End If

                        If TeOSI(xx).intSJ = 1 Then
                            Call sItteJ(TeOSI(xx).intNum)
                            '-------------------------------------------------------
                            '   出元がブランクでなければ
                            '-------------------------------------------------------
                            If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                                i = TeOSI(xx).intSHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                                Call sJOutTujyo(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intSDD, i)     '科目外時間の設定＆AISCの設定を解除
                            End If

                            For i = TeOSI(xx).intJnum To TeOSI(xx).intJnum + TeOSI(xx).intLEN - 1
                                JUGYO(TeOSI(xx).intNum).JYU.intDnum(i) = TeOSI(xx).intDDD
                                JUGYO(TeOSI(xx).intNum).JYU.intHnum(i) = TeOSI(xx).intDHH + i - TeOSI(xx).intKnum      '20170412 iHH

                            Next i
                            If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                                i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum       '20170412 iHH
                                Call sJSetTujyo(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i, TeOSI(xx).intKnum)     '科目外時間の設定＆AISCの設定　20170501 iな＞sなへ帰した
                            End If
                        ElseIf TeOSI(xx).intSJ = 2 Then
                            Call sItteS(TeOSI(xx).intNum)
                            '-------------------------------------------------------
                            '   出元がブランクでなければ
                            '-------------------------------------------------------
                            If TeOSI(xx).intSDD > 0 And TeOSI(xx).intSHH > 0 Then
                                i = TeOSI(xx).intSHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum
                                Call sJOutTujyo2(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intSDD, i)
                            End If

                            For i = TeOSI(xx).intJnum To TeOSI(xx).intJnum + TeOSI(xx).intLEN - 1
                                Sentaku(TeOSI(xx).intNum).JYU.intDnum(i) = TeOSI(xx).intDDD
                                Sentaku(TeOSI(xx).intNum).JYU.intHnum(i) = TeOSI(xx).intDHH + i - TeOSI(xx).intKnum        '20170412 iHH
                            Next i
                            If TeOSI(xx).intDDD > 0 And TeOSI(xx).intDHH > 0 Then
                                i = TeOSI(xx).intDHH + TeOSI(xx).intJnum - TeOSI(xx).intKnum       '20170412 iHH
                                Call sJSetTujyo2(TeOSI(xx).intNum, TeOSI(xx).intJnum, TeOSI(xx).intLEN, TeOSI(xx).intDDD, i)
                            End If
                        End If
                    Next xx
                Else
                    ' With gintOSIDASI nonzero the drop is refused with this message.
                    MsgBox("選択授業があります", MsgBoxStyle.OkOnly, "理由表示")
                End If
            Case 30
                MsgBox("すでに同じ授業がこの日にあります", MsgBoxStyle.OkOnly, "理由表示")
            Case 31
                MsgBox("同じ日に授業できない科目があるで指定された科目があります", MsgBoxStyle.OkOnly, "理由表示")
            Case 32
                MsgBox("指定された授業時数の制限を越えます", MsgBoxStyle.OkOnly, "理由表示")
            Case 33
                MsgBox("指定された連続する授業時数の制限を越えます", MsgBoxStyle.OkOnly, "理由表示")
            Case 34
                MsgBox("帯(スライド)指定の授業間隔が確保できません", MsgBoxStyle.OkOnly, "理由表示")
            Case 35
                MsgBox("指定された１日の空き時間が確保できません", MsgBoxStyle.OkOnly, "理由表示")
            Case 38
                MsgBox("同じクラスの授業が連続します", MsgBoxStyle.OkOnly, "理由表示")
            Case 39
                MsgBox("同じクラスの授業がこの日にあります", MsgBoxStyle.OkOnly, "理由表示")
            Case 40
                MsgBox("２単位のうち一つは午前に配置しなければなりません", MsgBoxStyle.OkOnly, "理由表示")
            Case 42
                MsgBox("同じ教科が連続するのでこの時間には配置できません", MsgBoxStyle.OkOnly, "理由表示")
            Case 52
                MsgBox("先生マスクされています", MsgBoxStyle.OkOnly, "理由表示")
            Case 99
                ' 99 is also the value the reassignment exits for a placed source write into
                ' TenaARI at the target.
                MsgBox("ここには授業が入りません", MsgBoxStyle.OkOnly, "理由表示")
        End Select

        '------------------------------------------------------------------
        '  単独変更ヒント
        '------------------------------------------------------------------
        Call sTeTCRTClear(TeDDS)
        ' This cleanup runs after every outcome of the Select. Both records are cleared,
        ' sJSSETALL(0) runs, TeDDS is cleared once more, and then the whole grid is repainted.
        Call sTeTCRTClear(TeDDD)
        Call sJSSETALL(0)
        Call sTeTCRTClear(TeDDS)
        Call sfrmPaintALL()

        ' mouseUpRunning is released only after the final repaint, so a new drop cannot start on a half-drawn
        ' grid.
        Call frmTenav3_Paint(Me)      '20161101
        '-----------2015/01/09
        mouseUpRunning = False
    End Sub
End Class
