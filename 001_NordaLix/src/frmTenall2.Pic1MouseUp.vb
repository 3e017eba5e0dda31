Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Pic1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseUp

        Dim j As Integer
        Dim w1, w2 As Integer

        Dim X1 As Integer

        Dim wo, etu As Integer

        Dim kck As Integer
        ' MouseButtons values are bit flags (Left &H100000, Right &H200000, Middle &H400000), so
        ' integer division by &H100000 gives 1 for left, 2 for right and 4 for middle. Only the
        ' value 2 is tested below.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' CInt of True is -1 in Visual Basic, so Abs turns the Shift key state into 1 when the key
        ' is held and 0 otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        ' ob and onx are the pointer X and Y in Pic1 client coordinates. Dividing them by Xdiff
        ' and Ydiff gives the column and row indexes.
        Dim ob As Single = eventArgs.X
        Dim onx As Single = eventArgs.Y
        Dim fxm As Integer
        Dim fym As Integer
        Dim fcm, fdm, fhm As Integer
        Dim fc, kg, kj As Integer
        Dim ix As Integer


        ' Any existing NewIcn is disposed on every release, including a right-button one, before
        ' any other test runs.
        If NewIcn IsNot Nothing Then NewIcn.Dispose()

        ' Int floors the quotient. A release at X = 130 with Xdiff = 40 gives column 3, and a
        ' negative X gives a negative index. This is why the column copy taken after the early
        ' exits is clamped to zero.
        curOptLesx = Int(ob / Xdiff)
        curOptLesy = Int(onx / Ydiff)
        ' On a right-button release, the cursor is reset and the press handler runs with the same
        ' arguments. Then popITIRAN is shown at the pointer and brought to the front. The handler
        ' returns before Pic1 is disabled or any TeDDD field is written.
        If Button = 2 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Pic1_MouseDown(eventSender, eventArgs)
            mdi2019.popITIRAN.Show(eventSender, ob, onx)
            mdi2019.popITIRAN.BringToFront()
            Exit Sub
        End If

        ' Nothing happens when every listed field of both TeDDS and TeDDD is zero.
        If TeDDS.sCC = 0 AndAlso TeDDS.sTT = 0 AndAlso TeDDS.sRR = 0 AndAlso TeDDS.sLL = 0 AndAlso TeDDS.sTC = 0 AndAlso TeDDD.sCC = 0 AndAlso TeDDD.sTT = 0 AndAlso TeDDD.sRR = 0 AndAlso TeDDD.sTC = 0 Then Exit Sub

        ' Pic1 stays disabled while the release is processed. Each return from here on sets
        ' Pic1.Enabled back to True before leaving.
        Pic1.Enabled = False
        curOptLesxM = Int(ob / Xdiff)
        If curOptLesxM < 0 Then
            curOptLesxM = 0 'ixtend1
        End If
        curOptLesyM = Int(onx / Ydiff)
        ' In Visual Basic, a True comparison converts to -1. The product is therefore (column +
        ' Xstart - 1) when the column is nonzero, and 0 for column zero. Example: column 3 with
        ' Xstart 2 gives (1 - 3 - 2) * -1 = 4. That index picks the sDD and sHH values out of
        ' intNarabiD and intNarabiH.
        fdm = intNarabiD((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)) 'ixtend1
        fhm = intNarabiH((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)) 'ixtend1
        fcm = 1
        TeDDD.sDD = fdm
        TeDDD.sHH = fhm

        ' If either coordinate of TeDDS is not positive, both are zeroed. The later tests for sDD
        ' = 0 AndAlso sHH = 0 depend on this pairing.
        If TeDDS.sDD <= 0 OrElse TeDDS.sHH <= 0 Then
            TeDDS.sDD = 0
            TeDDS.sHH = 0
        End If

        ' The cell mask is read only when its (0, 0) element is nonzero. A positive value at the
        ' released day and hour rejects the release with a message, zeroes TeDDD.sTT and clears
        ' TeDDS.
        If gintMASK.iNM(0, 0) <> 0 Then
            If gintMASK.iNM(fdm, fhm) > 0 Then
                MsgBox("提案マスクされています", , "理由表示")
                TeDDD.sTT = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                Exit Sub
            End If
        End If

        fc = 0 : kg = 0 : kj = 0 : kck = 0

        ' The release is acted on only when the current cursor is not the default one. With the
        ' default cursor, the held values are cleared and nothing else changes. Otherwise the
        ' cursor is set back to default here, so every later path leaves with the normal cursor.
        If System.Windows.Forms.Cursor.Current = Cursors.Default Then
            TeDDD.sTT = 0
            sTeTCRTClear(TeDDS)
            Pic1.Enabled = True
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' The three branches share one shape. Each maps the row to a teacher, room or class index
        ' and rejects an out-of-range index. It then fills TeDDD from the cell's occupant, setting
        ' sSJ to 1 for a JUGYO entry, 2 for a Sentaku entry and 0 for an empty cell.
        If _Option1_0.Checked = True Then '/////////////////////// 先生 ///////////////////////////////////
            '先生固定
            TeDDD.sTC = TeDDS.sTC
            ' The row uses the same conversion as the column. Row 3 with Ystart 1 gives (1 - 3 -
            ' 1) * -1 = 3. Row zero gives 0, which fails the range test just below.
            TeDDD.sTT = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0) 'ixtend1
            If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
                TeDDD.sTT = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                Exit Sub
            End If

            ' intNum(0) nonzero marks an occupied cell. When intHOPT(1) is below 29, the entry is
            ' read from JUGYO, whose single CRLT gives class, room and lesson. Otherwise it is
            ' read from Sentaku, whose CRLT list has to be searched.
            If InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then '空枠でない
                If InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then '仮選択or錯覚
                    TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                    TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                    TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                    TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                    TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                    TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                    TeDDD.sSJ = 1
                Else '仮配置
                    TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                    TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                    TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                    ' Searches CRLT entries 1 to intCRLTMAX for the first one whose teacher equals
                    ' sTT and whose jFlg has ○ at position sKnum. If the loop passes intCRLTMAX
                    ' without a match, j falls back to 1, so the first entry supplies class, room
                    ' and lesson.
                    j = 1
                    Do While j <= Sentaku(TeDDD.sJJ).intCRLTMAX
                        If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT Then
                            If Mid(Sentaku(TeDDD.sJJ).CRLT(j).jFlg, TeDDD.sKnum, 1) = "○" Then
                                Exit Do
                            End If
                        End If
                        j += 1
                    Loop
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                        j = 1
                    End If
                    TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
                    TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sSJ = 2
                End If
            Else '空き枠
                ' For an empty cell, TeDDD copies the class and room from TeDDS and keeps sJJ, sLL
                ' and sSJ at zero. The sLEN count below is skipped for it.
                TeDDD.sJJ = 0
                TeDDD.sCC = TeDDS.sCC
                TeDDD.sRR = TeDDS.sRR
                TeDDD.sLL = 0
                TeDDD.sSJ = 0
            End If

            ' fc and kg describe the TeDDS cell, and kj and kck describe the TeDDD cell. Both kg
            ' and kck come from intHOPT(1) of the InTeach2 record for each cell's teacher, day and
            ' hour. All four feed the mask checks below.
            fc = TeDDS.sJJ
            kg = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            kj = TeDDD.sJJ
            kck = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)

        ElseIf _Option1_2.Checked = True Then '/////////////////////// 教室 ///////////////////////////////////
            '教室固定
            TeDDD.sTC = TeDDS.sTC
            ' Room rows go through vRoomNo. Element (1, row) is the room index, and element (2,
            ' row) is the slot index etu. etu replaces the fixed 1 used by the teacher and class
            ' branches when reading intNum, intJnum, intKnum and intHOPT.
            w1 = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0) 'ixtend1
            TeDDD.sRR = vRoomNo(1, w1)
            etu = vRoomNo(2, w1)
            ' An out-of-range room clears only TeDDD before returning.
            If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                Exit Sub
            End If

            If InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then '空枠でない
                ' The same threshold of 29 separates JUGYO from Sentaku entries here. In the
                ' Sentaku search, a CRLT entry must match the room instead of the teacher. It must
                ' also have ○ at the cell's intKnum(etu).
                If InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(etu) < 29 Then
                    TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(etu)
                    TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(etu)
                    TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(etu)
                    TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                    TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                    TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                    TeDDD.sSJ = 1
                Else
                    TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(etu)
                    TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(etu)
                    TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(etu)
                    j = 1
                    Do While j <= Sentaku(TeDDD.sJJ).intCRLTMAX
                        If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR Then
                            If Mid(Sentaku(TeDDD.sJJ).CRLT(j).jFlg, InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(etu), 1) = "○" Then
                                Exit Do
                            End If
                        End If
                        j += 1
                    Loop
                    ' With no matching CRLT entry, the first one supplies class, lesson and
                    ' teacher.
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                        j = 1
                    End If
                    TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
                    TeDDD.sSJ = 2
                End If
            Else '空き枠
                ' An empty room cell copies class and teacher from TeDDS, with no entry and no
                ' lesson.
                TeDDD.sJJ = 0
                TeDDD.sCC = TeDDS.sCC
                TeDDD.sLL = 0
                TeDDD.sTT = TeDDS.sTT
                TeDDD.sSJ = 0
            End If

            fc = TeDDS.sJJ
            ' kg is read from the TeDDS room's InRoom2 record at TeDDS's day and hour. It uses the
            ' etu of the released row, not a slot stored in TeDDS.
            kg = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(etu)
            kj = TeDDD.sJJ
            kck = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(etu)

        Else '/////////////////////// クラス ///////////////////////////////////
            'クラス固定
            TeDDD.sTC = TeDDS.sTC
            ' Class rows use the same conversion and must fall in 1 to gintClass. Failing that,
            ' TeDDD is cleared and the form is repainted through frmTenall2_Paint before
            ' returning.
            TeDDD.sCC = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0) 'ixtend1
            If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
                sTeTCRTClear(TeDDD)
                frmTenall2_Paint(Me)
                Pic1.Enabled = True
                Exit Sub
            End If

            If InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then '空枠でない
                ' Same split as the teacher branch. The Sentaku search here matches the class and
                ' reads the ○ flag at the cell's intKnum(1).
                If InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then '仮選択or錯覚
                    TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                    TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                    TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                    TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                    TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                    TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                    TeDDD.sSJ = 1
                Else '仮配置
                    TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                    TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                    TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                    j = 1
                    Do While j <= Sentaku(TeDDD.sJJ).intCRLTMAX
                        If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC Then
                            If Mid(Sentaku(TeDDD.sJJ).CRLT(j).jFlg, InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1), 1) = "○" Then
                                Exit Do
                            End If
                        End If
                        j += 1
                    Loop
                    ' Without a match, CRLT entry 1 supplies room, lesson and teacher.
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                        j = 1
                    End If
                    TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
                    TeDDD.sSJ = 2
                End If
            Else '空き枠

                ' An empty class cell copies room and teacher from TeDDS.
                TeDDD.sJJ = 0
                TeDDD.sRR = TeDDS.sRR
                TeDDD.sLL = 0
                TeDDD.sTT = TeDDS.sTT
                TeDDD.sSJ = 0
            End If

            fc = TeDDS.sJJ
            kg = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            kj = TeDDD.sJJ
            kck = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)

        End If

        ' Each mask test runs only when its global switch equals 1. It rejects the move if either
        ' cell's entry is masked: fc and kg are checked with TeDDS.sKnum, and kj and kck with
        ' TeDDD.sKnum. It also rejects when optMASK of the released cell's teacher, class or
        ' lesson is 1. A rejection zeroes the matching TeDDD field and clears TeDDS.
        If gintTeachMASK = 1 Then '先生マスク
            If fTeachMASKCheck(fc, kg, TeDDS.sKnum) > 0 OrElse fTeachMASKCheck(kj, kck, TeDDD.sKnum) > 0 OrElse Teach(TeDDD.sTT).optMASK = 1 Then
                MsgBox("先生マスクされています", , "理由表示")
                TeDDD.sTT = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                Exit Sub
            End If
        End If

        If gintClassMASK = 1 Then 'クラスマスク
            If fClassMASKCheck(fc, kg, TeDDS.sKnum) > 0 OrElse fClassMASKCheck(kj, kck, TeDDD.sKnum) > 0 OrElse Class_Renamed(TeDDD.sCC).optMASK = 1 Then
                MsgBox("クラスマスクされています", , "理由表示")
                TeDDD.sCC = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True 'ixx2
                Exit Sub
            End If
        End If

        ' For an empty released cell sLL is 0, so Lesson(0).optMASK is the value tested here.
        If gintLessonMASK = 1 Then '科目 turn2024
            If fLessonMASKCheck(fc, kg, TeDDS.sKnum) > 0 OrElse fLessonMASKCheck(kj, kck, TeDDD.sKnum) > 0 OrElse Lesson(TeDDD.sLL).optMASK = 1 Then
                MsgBox("科目マスクされています", , "理由表示")
                TeDDD.sLL = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                Exit Sub
            End If
        End If
        ' sLEN counts the JYU positions whose intJnum equals TeDDD.sjNUM, using JUGYO when sSJ is
        ' 1 and Sentaku otherwise. Example: intJnum {5, 5, 6} with sjNUM 5 gives sLEN 2. An empty
        ' cell keeps 0.
        TeDDD.sLEN = 0
        If TeDDD.sJJ <> 0 Then
            If TeDDD.sSJ = 1 Then
                For X1 = 1 To JUGYO(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).JYU.intJnum(X1) Then
                        TeDDD.sLEN += 1
                    End If
                Next X1
            Else
                For X1 = 1 To Sentaku(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).JYU.intJnum(X1) Then
                        TeDDD.sLEN += 1
                    End If
                Next X1
            End If
        End If

        ' When day, hour, entry number, sjNUM and sKnum all equal the TeDDS values, nothing is
        ' moved. TeDDS is cleared and the form repainted, and no change is counted.
        If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
            sTeTCRTClear(TeDDS)
            frmTenall2_Paint(Me)
            Pic1.Enabled = True
            Exit Sub
        End If

        ' If the released row has the same teacher and sTC as TeDDS, nothing is reassigned.
        ' TEACHTeNA is loaded from TeDDS with destination day and hour zero, and sTeianGO runs
        ' with gintSIKO forced to 1. Control then continues to the TenaARI code of the released
        ' cell.
        If _Option1_0.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sTT = TeDDD.sTT Then
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = CShort(0)
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0

            ' X1 temporarily keeps the old gintSIKO so that it is restored right after sTeianGO
            ' returns. The override to 1 therefore lasts only for that call.
            X1 = gintSIKO
            gintSIKO = 1 '空き枠にはＡＩは入れない
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = X1
        ElseIf _Option1_1.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sCC = TeDDD.sCC Then
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = CShort(0)
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0

            X1 = gintSIKO
            gintSIKO = 1 '空き枠にはＡＩは入れない
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = X1
        ElseIf _Option1_2.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sRR = TeDDD.sRR Then
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = CShort(0)
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0
            TEACHTeNA.intDHH = 0

            X1 = gintSIKO
            gintSIKO = 1 '空き枠にはＡＩは入れない
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = X1
        Else
            ' Any other combination means the row differs from TeDDS. The user must confirm before
            ' the entry's teacher, class or room is rewritten. Answering No clears both TeDDS and
            ' TeDDD and repaints the form.
            If MsgBox("授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", vbYesNo, "ＡＩ手直し") = vbNo Then
                sTeTCRTClear(TeDDS)
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                frmTenall2_Paint(Me)
                Exit Sub
            End If

            ' Teacher reassignment. For a JUGYO entry, both change counters are incremented and
            ' sItteJ runs on the entry before any JYU or CRLT data is modified.
            If _Option1_0.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sTT <> TeDDD.sTT Then
                '先生入替
                If TeDDS.sSJ = 1 Then
                    TesuCNT += 1
                    ItteCount += 1
                    sItteJ(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        ' When intDnum at sjNUM is zero, the sLEN positions starting at sjNUM get
                        ' the released day. Each also gets an hour shifted by that position's
                        ' intJnum minus intKnum. Example: sHH 3, intJnum 7 and intKnum 6 give hour
                        ' 4.
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            JUGYO(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            JUGYO(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(X1) - JUGYO(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    ' w1 stays 0 unless the class, room, lesson and teacher of TeDDS all equal the
                    ' entry's CRLT. If they do, w1 counts the other JYU positions (intJnum
                    ' different from sjNUM) flagged ○ in jFlg. It adds one more when intHOPT at
                    ' sKnum is 11, 12 or 13. Example: ○ at three positions, one of them at sjNUM,
                    ' gives w1 = 2.
                    w1 = 0
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then '脱出の可能性
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> JUGYO(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                        w1 += 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The whole entry is reassigned with sJchange kind 4, old teacher to new, in
                    ' four cases: gSPFlgS is 0, TeDDS.Shift is 0, the teacher is unchanged, or w1
                    ' is 0. Otherwise the entry is split first, then sJchange runs on the same
                    ' sJJ.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sTT = TeDDD.sTT OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                    Else
                        ' fJSplit splits on sjNUM only when Shift is exactly 1. Any other nonzero
                        ' Shift splits on sKnum through fJSplit2.
                        If TeDDS.Shift = 1 Then '授業単位分割
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else '科目単位分割
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))

                    End If
                Else
                    '選択授業変更
                    TesuCNT += 1
                    ItteCount += 1
                    ' For a Sentaku entry, the counters and sItteS update happen first, and the
                    ' zero-intDnum rewrite follows the same formula as for JUGYO.
                    sItteS(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            Sentaku(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            Sentaku(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(X1) - Sentaku(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    ' kj starts as TeDDS.JNO, selecting which CRLT entry is compared and possibly
                    ' split. The w1 count matches the JUGYO case, except for intHOPT 31, 32 or 33.
                    ' Those add one only when that entry's jFlg holds more than one ○ in total,
                    ' counted over all positions.
                    w1 = 0 : kj = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then '脱出の可能性
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(kj).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> Sentaku(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                        wo = 0
                                        For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                wo += 1
                                            End If
                                        Next X1
                                        If wo > 1 Then
                                            w1 += 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Without a split, the change depends on w1, Shift and gSPFlgS. When w1 is 0
                    ' while Shift and gSPFlgS are both nonzero, only CRLT entry kj is changed, and
                    ' only if its teacher is sTT. In every other case, each CRLT entry whose
                    ' teacher is sTT gets sSchange kind 4.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sTT = TeDDD.sTT OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        If w1 = 0 AndAlso TeDDS.Shift <> 0 AndAlso gSPFlgS <> 0 Then   '2010
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                                Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), kj)
                            End If
                        Else
                            For kj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                                    Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), kj)
                                End If
                            Next kj
                        End If
                    Else
                        ' A split happens only if CRLT entry kj has the held teacher. Otherwise
                        ' this Sentaku entry is left unchanged.
                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                            ' The CRLT list holds at most 50 entries. At 50 the operation stops
                            ' with a message and the count is pinned to 50. Both records are
                            ' cleared, everything is redrawn, and the handler returns.
                            If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                MsgBox("これ以上分割できません。処理を中断します", 48, "分割可能数を超過しました")
                                Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                sTeTCRTClear(TeDDS)
                                sTeTCRTClear(TeDDD)
                                sJSSETALL(False)
                                Call sfrmPaintALL()
                                Pic1.Enabled = True 'ixx2
                                Exit Sub
                            End If
                            ' The new last index receives copies of CRLT, JName, JName1 and JName2
                            ' from entry kj. The loop below then divides the ○ marks between the
                            ' two entries.
                            Sentaku(TeDDS.sJJ).intCRLTMAX += 1
                            Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(kj)
                            Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(kj)
                            Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(kj)
                            Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(kj)
                            '所属のクラス、教室、先生フラグは全てそのまま。授業日時は、TeDDS、TeDDDをそのまま入れる
                            For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                ' With Shift 1, the positions whose intJnum equals sjNUM move to
                                ' the new entry. With Shift above 1, the positions whose intKnum
                                ' equals sKnum move. A moved position is blanked in entry kj and
                                ' set to ○ in the new one; every other position is blanked in the
                                ' new entry and left alone in kj. Example: kj ○○○, intJnum {4, 5,
                                ' 5}, sjNUM 5 leaves kj ○ plus two blanks and gives the new entry
                                ' a blank plus ○○.
                                If TeDDS.Shift = 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intJnum(X1) = TeDDS.sjNUM Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                    End If
                                ElseIf TeDDS.Shift > 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intKnum(X1) = TeDDS.sKnum Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                    End If
                                End If
                            Next X1
                            ' Only the new entry goes to sSchange, so the teacher changes just for
                            ' the positions that were split off.
                            Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), Sentaku(TeDDS.sJJ).intCRLTMAX)
                        End If
                    End If

                End If
                ' A held entry with zero day and hour is handed to sTeianGO after the
                ' reassignment, as in the unchanged-row case, with gintSIKO forced to 1 and then
                ' restored. Otherwise TenaARI at the released cell is set to 99 and state is
                ' cleared. sJSSETALL(False) and sfrmPaintALL redraw everything, and the handler
                ' returns before the TenaARI code is read.
                If TeDDS.sDD = 0 AndAlso TeDDS.sHH = 0 Then '空き枠への移動
                    TeachTeNaMode = 2
                    TEACHTeNA.intTEIAN = CShort(0)
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD '空き枠はゼロ scktu2
                    TEACHTeNA.intSHH = TeDDS.sHH '空き枠はゼロ scktu2
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0

                    X1 = gintSIKO
                    gintSIKO = 1 '空き枠にはＡＩは入れない
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = X1
                Else '空き枠でない場合
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL(False)
                    Call sfrmPaintALL()
                    Pic1.Enabled = True
                    Exit Sub
                End If

            ElseIf _Option1_1.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sCC <> TeDDD.sCC Then
                'クラス入替
                If TeDDS.sSJ = 1 Then
                    ' Class reassignment follows the teacher flow step for step, compared on sCC
                    ' and using change kind 1.
                    TesuCNT += 1
                    ItteCount += 1
                    sItteJ(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            JUGYO(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            JUGYO(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(X1) - JUGYO(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    w1 = 0
                    ' Same w1 count as for teachers, requiring the held class, room, lesson and
                    ' teacher to match the JUGYO CRLT.
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then '脱出の可能性
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> JUGYO(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                        w1 += 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Without a split, sJchange kind 1 moves the entry from class TeDDS.sCC to
                    ' TeDDD.sCC. With a split, fJSplit or fJSplit2 runs first, chosen by Shift as
                    ' above.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sCC = TeDDD.sCC OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                    Else
                        If TeDDS.Shift = 1 Then '授業単位分割
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else '科目単位分割
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                    End If
                Else
                    '選択授業変更
                    TesuCNT += 1
                    ItteCount += 1
                    sItteS(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            Sentaku(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            Sentaku(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(X1) - Sentaku(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    ' For a Sentaku entry, kj again starts at TeDDS.JNO. intHOPT 31 to 33 adds one
                    ' to w1 only if that entry's jFlg has more than one ○.
                    w1 = 0 : kj = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then '脱出の可能性
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(kj).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> Sentaku(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    '2007追加5
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                        wo = 0
                                        For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                wo += 1
                                            End If
                                        Next X1
                                        If wo > 1 Then
                                            w1 += 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With w1 0 and both Shift and gSPFlgS nonzero, only entry kj is changed when
                    ' its class matches. Otherwise every CRLT entry of the held class is changed
                    ' with kind 1.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sCC = TeDDD.sCC OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        If w1 = 0 AndAlso TeDDS.Shift <> 0 AndAlso gSPFlgS <> 0 Then   '2010
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then
                                Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), kj)
                            End If
                        Else
                            For kj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then
                                    Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), kj)
                                End If
                            Next kj
                        End If
                    Else
                        ' The split requires CRLT entry kj to belong to the held class. The
                        ' 50-entry limit and the division of ○ marks by Shift work as in the
                        ' teacher case.
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then
                            If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                MsgBox("これ以上分割できません。処理を中断します", 48, "分割可能数を超過しました")
                                Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                sTeTCRTClear(TeDDS)
                                sTeTCRTClear(TeDDD)
                                sJSSETALL(False)
                                Call sfrmPaintALL()
                                Pic1.Enabled = True 'ixx2
                                Exit Sub
                            End If
                            Sentaku(TeDDS.sJJ).intCRLTMAX += 1
                            Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(kj)
                            Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(kj)
                            Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(kj)
                            Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(kj)
                            '所属のクラス、教室、先生フラグは全てそのまま。授業日時は、TeDDS、TeDDDをそのまま入れる
                            For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If TeDDS.Shift = 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intJnum(X1) = TeDDS.sjNUM Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                    End If
                                ElseIf TeDDS.Shift > 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intKnum(X1) = TeDDS.sKnum Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                    End If
                                End If
                            Next X1
                            ' sSchange kind 1 is applied to the new entry only.
                            Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), Sentaku(TeDDS.sJJ).intCRLTMAX)
                        End If
                    End If

                End If
                ' Same ending as the teacher case. A held entry with zero day and hour goes
                ' through sTeianGO, and any other is rejected by marking the released TenaARI cell
                ' 99 and returning.
                If TeDDS.sDD = 0 AndAlso TeDDS.sHH = 0 Then '空き枠への移動
                    TeachTeNaMode = 2
                    TEACHTeNA.intTEIAN = CShort(0)                    '2008a
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD '空き枠はゼロ scktu2
                    TEACHTeNA.intSHH = TeDDS.sHH '空き枠はゼロ scktu2
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0

                    X1 = gintSIKO
                    gintSIKO = 1 '空き枠にはＡＩは入れない
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = X1
                Else '空き枠でない場合
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL(False)
                    Call sfrmPaintALL()
                    Pic1.Enabled = True
                    Exit Sub
                End If

            ElseIf _Option1_2.Checked = True AndAlso TeDDS.sTC = TeDDD.sTC AndAlso TeDDS.sRR <> TeDDD.sRR Then
                '教室入替
                If TeDDS.sSJ = 1 Then
                    ' Room reassignment mirrors the teacher flow, compared on sRR and using change
                    ' kind 2.
                    TesuCNT += 1
                    ItteCount += 1
                    sItteJ(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            JUGYO(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            JUGYO(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(X1) - JUGYO(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    w1 = 0
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then '脱出の可能性
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> JUGYO(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                        w1 += 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Without a split, sJchange kind 2 moves the entry between rooms. With a
                    ' split, fJSplit on sjNUM (Shift 1) or fJSplit2 on sKnum runs first.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sRR = TeDDD.sRR OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                    Else
                        If TeDDS.Shift = 1 Then '授業単位分割
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else '科目単位分割
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                    End If
                Else
                    '選択授業変更
                    TesuCNT += 1
                    ItteCount += 1
                    sItteS(TeDDS.sJJ)
                    '科目所定数がゼロだったら当初配置場所に対して所定数を変更
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For X1 = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1 '1個は入っているのでマイナス１
                            Sentaku(TeDDS.sJJ).JYU.intDnum(X1) = TeDDD.sDD
                            Sentaku(TeDDS.sJJ).JYU.intHnum(X1) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(X1) - Sentaku(TeDDS.sJJ).JYU.intKnum(X1)
                        Next X1
                    End If
                    ' For a Sentaku entry, kj is taken from TeDDS.JNO. The w1 rules are the same
                    ' as in the other two Sentaku cases.
                    w1 = 0 : kj = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(kj).intC Then '脱出の可能性
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(kj).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(kj).intT Then
                                    'クラス、教室、科目、先生が同一の時、選択科目（合併）が？×のみであれば脱出の可能性
                                    For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If TeDDS.sjNUM <> Sentaku(TeDDS.sJJ).JYU.intJnum(X1) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                w1 += 1
                                            End If
                                        End If
                                    Next X1
                                    '2007追加5
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                        wo = 0
                                        For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "○" Then
                                                wo += 1
                                            End If
                                        Next X1
                                        If wo > 1 Then
                                            w1 += 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With w1 0 and both Shift and gSPFlgS nonzero, only entry kj is changed, if
                    ' its room matches. Otherwise each CRLT entry with the held room is changed
                    ' with kind 2.
                    If gSPFlgS = 0 OrElse TeDDS.Shift = 0 OrElse TeDDS.sRR = TeDDD.sRR OrElse w1 = 0 Then
                        '分割なしかシフトなしか科目が合併入替のみなら入替
                        If w1 = 0 AndAlso TeDDS.Shift <> 0 AndAlso gSPFlgS <> 0 Then   '2010
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                                Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), kj)
                            End If
                        Else
                            For kj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                                    Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), kj)
                                End If
                            Next kj
                        End If
                    Else
                        ' The room split also needs kj to equal TeDDS.JNO. It follows the same
                        ' steps: a limit of 50 CRLT entries, a copy of entry kj, ○ marks divided
                        ' by Shift, and sSchange kind 2 on the new entry.
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(kj).intR Then
                            If TeDDS.JNO = kj Then    'intCRLTMAXに加える

                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    MsgBox("これ以上分割できません。処理を中断します", 48, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    sTeTCRTClear(TeDDS)
                                    sTeTCRTClear(TeDDD)
                                    sJSSETALL(False)
                                    Call sfrmPaintALL()
                                    Pic1.Enabled = True 'ixx2
                                    Exit Sub
                                End If

                                Sentaku(TeDDS.sJJ).intCRLTMAX += 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(kj)
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(kj)
                                Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(kj)
                                Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(kj)
                                '所属のクラス、教室、先生フラグは全てそのまま。授業日時は、TeDDS、TeDDDをそのまま入れる
                                For X1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(X1) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(X1) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(kj).jFlg, X1, 1) = "　" '空欄
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, X1, 1) = "　" '空欄
                                        End If
                                    End If
                                Next X1
                                Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If
                    End If


                End If
                ' Same ending as the other two kinds. A zero-position held entry goes to sTeianGO,
                ' and any other sets TenaARI 99 at the released cell and returns.
                If TeDDS.sDD = 0 AndAlso TeDDS.sHH = 0 Then '空き枠への移動
                    TeachTeNaMode = 2
                    TEACHTeNA.intTEIAN = CShort(0)                    '2008a
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD '空き枠はゼロ scktu2
                    TEACHTeNA.intSHH = TeDDS.sHH '空き枠はゼロ scktu2
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0

                    X1 = gintSIKO
                    gintSIKO = 1 '空き枠にはＡＩは入れない
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = X1
                Else '空き枠でない場合
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL(False)
                    Call sfrmPaintALL()
                    Pic1.Enabled = True
                    Exit Sub
                End If
            End If
        End If

        fxm = TeDDD.sDD
        fym = TeDDD.sHH

        ' The code stored in TenaARI at the released day and hour picks the outcome. Codes 0, 20,
        ' 22, 24, 62 and 63 place the entry, while 25 and 27 place it only if a further condition
        ' holds. The other listed codes only show a reason message and leave the timetable
        ' unchanged, and an unlisted code does nothing here.
        Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)
            Case 0, 20, 22, 24, 62, 63 ' xy
                ' TEACHTeNA must carry the destination day and hour before sOsiMAKE is called.
                ' sOsiMAKE builds from them the TeOSI list, entries 1 to TeOSIMAX, that is applied
                ' below.
                TEACHTeNA.intDDD = TeDDD.sDD
                TEACHTeNA.intDHH = TeDDD.sHH
                sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0) '教室ではない

                ' The counters go up once per placement, not once per TeOSI entry.
                TesuCNT += 1      '変更手数カウント
                ItteCount += 1   '変更手数カウント
                w1 = TeOSIMAX
                ' Entries are applied from the last to the first. TeOSIMAX is copied into w1
                ' before the loop starts.
                For fxm = w1 To 1 Step -1 '同時展開（既存＋入替対象）
                    If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                        ' subRSel runs on an entry only if it has an old position, intRSel above 1
                        ' and gintIdoSel equal to 1.
                        If TeOSI(fxm).intRSel > 1 AndAlso gintIdoSel = 1 Then '選択授業のシフト移動でなく手入力から入る
                            Call subRSel(fxm) 'fxm番目の選択授業の見直し
                        End If
                    End If

                    ' For a JUGYO entry, the old range is cleared with sJOutTujyo before intDnum
                    ' and intHnum are rewritten, and the new range is then set with sJSetTujyo. A
                    ' zero old or new day or hour skips only that half. The rewrite itself always
                    ' runs, storing zeros when the new position is zero.
                    If TeOSI(fxm).intSJ = 1 Then '授業

                        sItteJ(TeOSI(fxm).intNum) '回数書き出し２
                        'クリアー（旧枠）
                        If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                            ' The clear starts at hour intSHH + intJnum - intKnum. With intSHH 2,
                            ' intJnum 5 and intKnum 4, that is 3.
                            w2 = TeOSI(fxm).intSHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                            sJOutTujyo(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intSDD, w2)
                        End If

                        ' Each of the intLEN positions from intJnum gets the new day and the hour
                        ' intDHH + ix - intKnum. Example: intDHH 2, intKnum 5, intJnum 5 and
                        ' intLEN 2 give hours 2 and 3 for positions 5 and 6.
                        For ix = TeOSI(fxm).intJnum To TeOSI(fxm).intJnum + TeOSI(fxm).intLEN - 1 '1個は入っているのでマイナス１
                            JUGYO(TeOSI(fxm).intNum).JYU.intDnum(ix) = TeOSI(fxm).intDDD
                            JUGYO(TeOSI(fxm).intNum).JYU.intHnum(ix) = TeOSI(fxm).intDHH + ix - TeOSI(fxm).intKnum
                        Next

                        '配置（新枠）
                        If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                            ' The set uses the same offset as the clear, applied to the new hour,
                            ' and also passes intKnum.
                            w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                            sJSetTujyo(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2, TeOSI(fxm).intKnum)
                        End If
                    ElseIf TeOSI(fxm).intSJ = 2 Then '選択授業

                        ' A Sentaku entry follows the same clear, rewrite and set order, using
                        ' sJOutTujyo2 and sJSetTujyo2. The set routine here receives no intKnum.
                        sItteS(TeOSI(fxm).intNum) '回数書き出し
                        'クリアー（旧枠）
                        If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                            w2 = TeOSI(fxm).intSHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                            sJOutTujyo2(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intSDD, w2)
                        End If

                        For ix = TeOSI(fxm).intJnum To TeOSI(fxm).intJnum + TeOSI(fxm).intLEN - 1 '1個は入っているのでマイナス１
                            Sentaku(TeOSI(fxm).intNum).JYU.intDnum(ix) = TeOSI(fxm).intDDD
                            Sentaku(TeOSI(fxm).intNum).JYU.intHnum(ix) = TeOSI(fxm).intDHH + ix - TeOSI(fxm).intKnum
                        Next
                        '配置（新枠）
                        If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                            w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                            sJSetTujyo2(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2)
                        End If
                    End If
                Next

            Case 10
                MsgBox("先生の禁制時間です", , "理由表示")
            Case 11
                MsgBox("科目の禁制時間です", , "理由表示")
            Case 21
                MsgBox("使用する教室に空きがありません", , "理由表示")
            Case 25
                ' On Yes, each entry with a new position is added through sSetKakutei or
                ' sSetKakutei2 (first argument 2) at that position. No old range is cleared,
                ' intDnum and intHnum are not rewritten, and subRSel is not called. On No, nothing
                ' is placed and the counters stay unchanged.
                If MsgBox("確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", vbYesNo, "理由表示") = vbYes Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0) '教室ではない

                    TesuCNT += 1      '変更手数カウント
                    ItteCount += 1   '変更手数カウント

                    ' This loop also runs from the last TeOSI entry to the first, calling sItteJ
                    ' or sItteS for each entry before its placement.
                    For fxm = TeOSIMAX To 1 Step -1 '同時展開（既存＋入替対象）
                        If TeOSI(fxm).intSJ = 1 Then '授業
                            sItteJ(TeOSI(fxm).intNum) '回数書き出し２
                            If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                                w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                Call sSetKakutei(2, TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2)
                            End If
                        ElseIf TeOSI(fxm).intSJ = 2 Then '選択授業
                            sItteS(TeOSI(fxm).intNum) '回数書き出し
                            If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                                w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                Call sSetKakutei2(2, TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2)
                            End If
                        End If
                    Next
                End If
            Case 27
                ' Code 27 is handled exactly like the placing codes only while gintOSIDASI is 0.
                ' Otherwise only a message is shown.
                If gintOSIDASI = 0 Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0) '教室ではない

                    TesuCNT += 1      '変更手数カウント
                    ItteCount += 1   '変更手数カウント

                    ' From here the steps repeat the placing branch: subRSel when needed, clear
                    ' the old range, rewrite day and hour, then set the new range.
                    w1 = TeOSIMAX
                    For fxm = w1 To 1 Step -1 '同時展開（既存＋入替対象）
                        If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                            If TeOSI(fxm).intRSel > 1 AndAlso gintIdoSel = 1 Then '選択授業のシフト移動でなく手入力から入る
                                Call subRSel(fxm) 'fxm番目の選択授業の見直し
                            End If
                        End If

                        If TeOSI(fxm).intSJ = 1 Then '授業

                            sItteJ(TeOSI(fxm).intNum) '回数書き出し２
                            'クリアー（旧枠）
                            If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                                w2 = TeOSI(fxm).intSHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                sJOutTujyo(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intSDD, w2)
                            End If

                            For ix = TeOSI(fxm).intJnum To TeOSI(fxm).intJnum + TeOSI(fxm).intLEN - 1 '1個は入っているのでマイナス１
                                JUGYO(TeOSI(fxm).intNum).JYU.intDnum(ix) = TeOSI(fxm).intDDD
                                JUGYO(TeOSI(fxm).intNum).JYU.intHnum(ix) = TeOSI(fxm).intDHH + ix - TeOSI(fxm).intKnum
                            Next

                            '配置（新枠）
                            If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                                w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                sJSetTujyo(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2, TeOSI(fxm).intKnum)
                            End If
                        ElseIf TeOSI(fxm).intSJ = 2 Then '選択授業
                            sItteS(TeOSI(fxm).intNum) '回数書き出し
                            'クリアー（旧枠）
                            If TeOSI(fxm).intSDD > 0 AndAlso TeOSI(fxm).intSHH > 0 Then
                                w2 = TeOSI(fxm).intSHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                sJOutTujyo2(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intSDD, w2)
                            End If

                            For ix = TeOSI(fxm).intJnum To TeOSI(fxm).intJnum + TeOSI(fxm).intLEN - 1 '1個は入っているのでマイナス１
                                Sentaku(TeOSI(fxm).intNum).JYU.intDnum(ix) = TeOSI(fxm).intDDD
                                Sentaku(TeOSI(fxm).intNum).JYU.intHnum(ix) = TeOSI(fxm).intDHH + ix - TeOSI(fxm).intKnum
                            Next
                            '配置（新枠）
                            If TeOSI(fxm).intDDD > 0 AndAlso TeOSI(fxm).intDHH > 0 Then
                                w2 = TeOSI(fxm).intDHH + TeOSI(fxm).intJnum - TeOSI(fxm).intKnum
                                sJSetTujyo2(TeOSI(fxm).intNum, TeOSI(fxm).intJnum, TeOSI(fxm).intLEN, TeOSI(fxm).intDDD, w2)
                            End If
                        End If
                    Next
                Else
                    MsgBox("選択授業があります", , "理由表示")
                End If
            Case 30
                MsgBox("すでに同じ授業がこの日にあります", , "理由表示")
            Case 31
                MsgBox("同じ日に授業できない科目があるで指定された科目があります", , "理由表示")
            Case 32
                MsgBox("指定された授業時数の制限を越えます", , "理由表示")
            Case 33
                MsgBox("指定された連続する授業時数の制限を越えます", , "理由表示")
            Case 34
                MsgBox("帯(スライド)指定の授業間隔が確保できません", , "理由表示")
            Case 35
                MsgBox("指定された１日の空き時間が確保できません", , "理由表示")
            Case 38
                MsgBox("同じクラスの授業が連続します", , "理由表示")
            Case 39
                MsgBox("同じクラスの授業がすでにあります", , "理由表示")
            Case 40
                MsgBox("２単位のうち一つは午前に配置しなければなりません", , "理由表示")
            Case 42
                MsgBox("同じ教科が連続するのでこの時間には配置できません", , "理由表示")
            Case 52
                MsgBox("先生マスクされています", , "理由表示")
            Case 99
                MsgBox("ここには授業が入りません", , "理由表示")
        End Select

        ' subSDisp receives TeDDD.sCC when the teacher option is chosen and TeDDD.sTT otherwise.
        ' It must run before TeDDD is cleared just below.
        If _Option1_0.Checked = True Then
            Call subSDisp(CShort(TeDDD.sCC))
        Else
            Call subSDisp(CShort(TeDDD.sTT))
        End If

        ' Common exit after a placement or a reason message. Both records are cleared,
        ' sJSSETALL(False) and sfrmPaintALL refresh all views, and Pic1 is re-enabled.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD) '４手目の移動のバグを抑止する2007
        sJSSETALL(False)
        Call sfrmPaintALL()
        Pic1.Enabled = True

        ' Forces a full garbage collection each time a release reaches this point.
        GC.Collect()

    End Sub

End Class
