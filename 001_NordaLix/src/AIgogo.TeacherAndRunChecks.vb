' Checks, before automatic timetable building, whether each teacher, class and room has more
' lessons than usable slots, and builds sort orders for the builders. fTJcheck works out a
' teacher's capacity from their availability grid and their demand from class lessons (JUGYO) and
' special-room lessons (Sentaku). It uses the module-level tCNT grid as scratch, re-created and
' erased on every call. fChkSRT and fChkART call it for every teacher and call fCJcheck and
' fRJcheck for classes and rooms, and both fill the module-level setTeach array. fChkSRT asks the
' user whether to go on and then ranks the lessons, while fChkART only logs and opens the
' confirmation screens.
Partial Module AIgogo

    '---------------------------------------------------------------------------
    ''' <summary>
    ''' 先生ごとの時間数チェック
    ''' </summary>
    ''' <param name="TT">チェックする対象・先生ナンバー</param>
    ''' <param name="Jcnt">返り値・授業カウント</param>
    ''' <param name="SJcnt">返り値・選択授業カウント</param>
    ''' <param name="TTcnt">返り値・先生授業カウント</param>
    ''' <param name="t0">返り値（整数）・セットできない授業数の算定</param>
    ''' <returns>返り値・過不足数　0以外はNGのこと、通常はそのリミットを示す</returns>
    Public Function fTJcheck(ByVal TT As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef TTcnt As Integer, ByRef t0 As Integer) As Integer
        Dim intReturn As Integer
        ' A cell is set only for a class slot whose lesson has intNOCount > 0, so two such lessons
        ' on the same day and hour still count as one cell.
        Dim intJkCntA(14, 16) As Integer   'その先生のクラス存在フラグ
        Dim intJkCntB(14, 16) As Integer   'その先生の特別教室存在フラグ
        Dim intD, intH, intC, intF As Integer
        Dim intJCNTsub, intMAXsub As Integer
        Dim intTcntTOTAL, intCount, intCntBAIBLE As Integer
        Dim intJk, intSJk, intSJ As Integer    'クラス・特別教室の授業カウント
        Dim intRoomNum As Integer
        Dim intsJCNTsub, intSumMAsub, intFumbar As Integer

        intReturn = 0   '返り値
        ' t0 is cleared before the range check, so an out-of-range TT returns 0 with t0 = 0 while
        ' Jcnt, SJcnt and TTcnt keep whatever the caller passed in.
        t0 = 0
        intSumMAsub = 0
        intCntBAIBLE = 0    '担任バイブルの数
        intJk = 0       'クラス授業カウンター
        intJCNTsub = 0
        intSJ = 0
        intSJk = 0      '特別教室授業カウンター
        intTcntTOTAL = 0  'トータル数
        intCount = 0    'カウンター

        If TT > 定義.gintTeach Or TT <= 0 Then
            Exit Function
        End If

        ' tCNT is shared module state; ReDim gives a fresh zeroed 14-day by 16-hour grid, and cell
        ' (0,0) is later used as the counter of occupied cells, which is why days and hours are
        ' 1-based.
        ReDim tCNT(14, 16)

        'クラス
        For intD = 1 To 定義.gintDay
            intMAXsub = 0
            For intH = 1 To 定義.gintHour
                '個数カウント
                Select Case 定義.Teach(TT).iOPT.iNM(intD, intH)
                    Case 0, 17
                    Case 1, 9, 57
                        intMAXsub = intMAXsub + 1
                    Case Else
                End Select
            Next

            'i日の先生のマスカウント
            intSumMAsub = intSumMAsub + intMAXsub

            '補正していないMAXを求める
            intsJCNTsub = 定義.Teach(TT).optMAX
            ' When the teacher has no daily maximum of their own, the global one is used; if that
            ' is also 0 or less, the day is not capped at all.
            If intsJCNTsub <= 0 Then
                intsJCNTsub = 定義.gintOPTMAX
            End If

            '1日の先生のマスカウントがLIMITを超えていたら補正値を代入
            If intMAXsub > intsJCNTsub And intsJCNTsub > 0 Then
                ' Example: 6 usable hours with a daily maximum of 4 adds 6 to intSumMAsub but only
                ' 4 to t0, so intSumMAsub - t0 ends up as the total hours cut by the cap.
                intMAXsub = intsJCNTsub
            End If

            '先生それぞれの最大時数の合計
            t0 = t0 + intMAXsub
        Next

        'クラス授業
        If 定義.gintJyugyo > 0 Then
            For intF = 1 To 定義.gintJyugyo
                If TT = 定義.JUGYO(intF).CRLT.intT Then
                    For intC = 1 To 定義.JUGYO(intF).JYU.numMAX
                        If 定義.JUGYO(intF).CRLT.intL <= 定義.gintLesson And 定義.JUGYO(intF).CRLT.intL > 0 Then
                            If 定義.Lesson(定義.JUGYO(intF).CRLT.intL).intNOCount > 0 Then
                                ' An unplaced slot still has day and hour 0 and marks cell (0,0),
                                ' which the tally loop below never reads.
                                intJkCntA(定義.JUGYO(intF).JYU.intDnum(intC), 定義.JUGYO(intF).JYU.intHnum(intC)) = 1
                            End If
                        End If
                        ' Codes 10–13 are unplaced slots and count straight into demand; 20–23 are
                        ' placed slots and are recorded on the tCNT grid.
                        Select Case 定義.JUGYO(intF).JYU.intHOPT(intC)
                            Case 10, 11, 12, 13
                                intCntBAIBLE = intCntBAIBLE + 1
                            Case 20, 21, 22, 23
                                If 定義.gintDay >= 定義.JUGYO(intF).JYU.intDnum(intC) And 定義.gintHour >= 定義.JUGYO(intF).JYU.intHnum(intC) Then
                                    intJk = intJk + 1
                                    tCNT(定義.JUGYO(intF).JYU.intDnum(intC), 定義.JUGYO(intF).JYU.intHnum(intC)) = 1
                                Else
                                    ' A placement outside the day/hour grid is turned back into an
                                    ' unplaced slot: 10 is subtracted from the code (e.g. 22
                                    ' becomes 12) and the day and hour are zeroed. This changes
                                    ' the shared lesson data, so later callers see it as unplaced.
                                    intCntBAIBLE = intCntBAIBLE + 1
                                    定義.JUGYO(intF).JYU.intHOPT(intC) = 定義.JUGYO(intF).JYU.intHOPT(intC) - 10
                                    定義.JUGYO(intF).JYU.intDnum(intC) = 0  'クリア
                                    定義.JUGYO(intF).JYU.intHnum(intC) = 0  'クリア
                                End If
                            Case Else
                        End Select
                    Next
                End If
            Next
        End If

        '特別教室
        If 定義.gintSJyugyo > 0 Then
            For intF = 1 To 定義.gintSJyugyo
                If 定義.Sentaku(intF).intCRLTMAX > 0 Then
                    If 定義.Sentaku(intF).JYU.numMAX > 0 Then
                        For intC = 1 To 定義.Sentaku(intF).JYU.numMAX
                            For intRoomNum = 1 To 定義.Sentaku(intF).intCRLTMAX
                                ' A teacher takes part in slot intC only if their room entry's
                                ' jFlg has "○" at character position intC.
                                If TT = 定義.Sentaku(intF).CRLT(intRoomNum).intT Then
                                    If Mid(定義.Sentaku(intF).CRLT(intRoomNum).jFlg, intC, 1) = "○" Then
                                        If 定義.Sentaku(intF).CRLT(intRoomNum).intL <= 定義.gintLesson And 定義.Sentaku(intF).CRLT(intRoomNum).intL > 0 Then
                                            If 定義.Lesson(定義.Sentaku(intF).CRLT(intRoomNum).intL).intNOCount > 0 Then
                                                intJkCntB(定義.Sentaku(intF).JYU.intDnum(intC), 定義.Sentaku(intF).JYU.intHnum(intC)) = 1
                                            End If
                                        End If
                                        Select Case 定義.Sentaku(intF).JYU.intHOPT(intC)
                                            ' Same rule as class lessons: 30–33 unplaced, 40–43
                                            ' placed, with out-of-grid placements reverted the
                                            ' same way.
                                            Case 30, 31, 32, 33
                                                intSJ = intSJ + 1
                                            Case 40, 41, 42, 43
                                                If 定義.gintDay >= 定義.Sentaku(intF).JYU.intDnum(intC) And 定義.gintHour >= 定義.Sentaku(intF).JYU.intHnum(intC) Then
                                                    intSJk = intSJk + 1
                                                    tCNT(定義.Sentaku(intF).JYU.intDnum(intC), 定義.Sentaku(intF).JYU.intHnum(intC)) = 1
                                                Else
                                                    intSJ = intSJ + 1
                                                    定義.Sentaku(intF).JYU.intHOPT(intC) = 定義.Sentaku(intF).JYU.intHOPT(intC) - 10
                                                    定義.Sentaku(intF).JYU.intDnum(intC) = 0  'クリア
                                                    定義.Sentaku(intF).JYU.intHnum(intC) = 0  'クリア
                                                End If
                                            Case Else
                                        End Select
                                        ' Leaving after the first matching room means a teacher
                                        ' listed in several rooms of one Sentaku counts each slot
                                        ' once.
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            Next
        End If

        ' tCNT(0,0) counts distinct occupied cells, so two placed lessons on the same day and hour
        ' count once here, though intJk and intSJk count both.
        For intD = 1 To 定義.gintDay
            For intH = 1 To 定義.gintHour
                If tCNT(intD, intH) = 1 Then
                    tCNT(0, 0) = tCNT(0, 0) + 1
                End If
                If intJkCntA(intD, intH) = 1 Then
                    intJCNTsub = intJCNTsub + 1
                End If
                If intJkCntB(intD, intH) = 1 Then
                    intTcntTOTAL = intTcntTOTAL + 1
                End If
            Next
        Next

        ' Example: 30 usable hours capped to t0 = 25 leaves 5 cut hours, so 2 non-counted cells
        ' give intFumbar = 2. With 3 unplaced class slots, 2 unplaced special slots and 20
        ' occupied cells the result is 25 - 25 - 2 = -2, one slot short of full.
        If intJCNTsub + intTcntTOTAL > intSumMAsub - t0 Then
            intFumbar = intSumMAsub - t0
        Else
            intFumbar = intJCNTsub + intTcntTOTAL
        End If

        '結果（正なら盛りすぎ、負なら不足数、0なら丁度）
        intReturn = intSJ + intCntBAIBLE + tCNT(0, 0) - t0 - intFumbar

        'データ転送
        TTcnt = intSJ + intCntBAIBLE + tCNT(0, 0)
        ' TTcnt, Jcnt and SJcnt count every placed slot, unlike tCNT(0,0), so Jcnt + SJcnt can
        ' exceed TTcnt when lessons share a cell.
        Jcnt = intCntBAIBLE + intJk
        SJcnt = intSJ + intSJk

        'モードが有効の場合
        If 定義.gintLCNT = 1 Then
            'データ転送
            TTcnt = intSJ + intCntBAIBLE + tCNT(0, 0) - intJCNTsub - intTcntTOTAL
            ' With gintLCNT = 1 the cells of lessons whose intNOCount > 0 are taken out of the
            ' reported counts.
            Jcnt = intCntBAIBLE + intJk - intJCNTsub
            SJcnt = intSJ + intSJk - intTcntTOTAL
        End If


        ' The scratch grid is released, so nothing may read tCNT after this call expecting this
        ' teacher's cells.
        Erase tCNT
        fTJcheck = intReturn  'リターン代入
    End Function

    '-----------------------------------------------------------------------------
    ''' <summary>
    ''' 自動編成ルーチンその１・チェック
    ''' </summary>
    ''' <returns>0以外はNG</returns>
    Public Function fChkSRT() As Integer
        Dim intReturn As Integer
        Dim inti, intJ, intAs, inta, intX, intY, intK, intCntBAIBLE, intCNTJ, intCNTSJ, intCntSAIHOU, intBAK As Integer
        Dim strNGTmsg As String    'NG先生格納用
        Dim strNGClassmsg As String    'NGクラス格納用
        Dim strNGROOMmsg As String    'NG教室格納用
        Dim intNGTFLG, intNGRFLG As Integer  '先生・教室のエラーフラグ

        intReturn = 0

        intNGTFLG = 0 '先生の時間数チェックOK

        strNGTmsg = ""
        strNGClassmsg = ""

        ' With no class or special lessons at all, the check stops with 99 before any arrays are
        ' built.
        If 定義.gintJyugyo = 0 And 定義.gintSJyugyo = 0 Then
            intReturn = 99
            MsgBox("授業が登録されていません", MsgBoxStyle.OkOnly, "作成チェック")
            fChkSRT = intReturn
            Exit Function
        End If


        'ソート用配列
        ReDim setTeach(4, 定義.gintTeach + 1)
        ' ReDim without Preserve clears any ranking left by an earlier run.
        ReDim setJugyo(1, 定義.gintJyugyo + 1)
        ReDim setSentaku(1, 定義.gintSJyugyo + 1)

        '時数チェック
        For intJ = 1 To 定義.gintTeach
            ' By this ByRef order intCNTJ receives the class count, intCNTSJ the special count and
            ' intCntBAIBLE the total demand, so row 1 is the excess, row 2 the class count, row 3
            ' the special count and row 4 the total.
            setTeach(1, intJ) = fTJcheck(intJ, intCNTJ, intCNTSJ, intCntBAIBLE, intCntSAIHOU)
            setTeach(2, intJ) = intCNTJ
            setTeach(3, intJ) = intCNTSJ
            setTeach(4, intJ) = intCntBAIBLE

            If setTeach(1, intJ) > 0 Then   '時数チェック
                intNGTFLG = 1   'NG

                If strNGTmsg <> "" Then
                    strNGTmsg = strNGTmsg & ","
                End If
                strNGTmsg = strNGTmsg & Trim(定義.Teach(intJ).strName)

            End If
            ' Only the original result decides NG; after that row 1 is stored as result minus
            ' special count, e.g. -2 with 5 special slots becomes -7.
            setTeach(1, intJ) = setTeach(1, intJ) - intCNTSJ   '先生の隠れた必要時数を表出化
            setTeach(0, intJ) = intJ
        Next

        If intNGTFLG > 0 Then
            ' OK sets 1 and goes on to the next check; Cancel returns 2 at once. A later OK keeps
            ' 1, so only Cancel changes the outcome.
            Select Case MsgBox("授業の多すぎる先生がいます、処理を継続しますか？　（" & strNGTmsg & "）" & vbNewLine & "先生別授業確認で授業時数をチェックしてください", MsgBoxStyle.OkCancel, "授業チェック")
                Case MsgBoxResult.Ok
                    intReturn = 1
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる先生がいますが、処理を継続します。（" & strNGTmsg & "）" & vbNewLine & "先生別授業確認で授業時数をチェックしてください" & vbNewLine
                Case MsgBoxResult.Cancel
                    intReturn = 2
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる先生がいたので、処理を中断しました。（" & strNGTmsg & "）" & vbNewLine & "先生別授業確認で授業時数をチェックしてください" & vbNewLine
                    fChkSRT = intReturn
                    Exit Function
            End Select
        End If

        '時数チェック
        For intJ = 1 To 定義.gintClass
            ' inta starts at 0 by language default and serves as the class NG flag here, then is
            ' reused as a loop counter in the sorting below.
            If fCJcheck(intJ, intCNTJ, intCNTSJ, intCntBAIBLE, intBAK) > 0 Then
                inta = 1   'NG
                If strNGClassmsg <> "" Then
                    strNGClassmsg = strNGClassmsg & ","
                End If
                strNGClassmsg = strNGClassmsg & Trim(定義.Class_Renamed(intJ).strName)
            End If
        Next

        If inta > 0 Then
            Select Case MsgBox("授業の多すぎるクラスがあります、処理を継続しますか？　（" & strNGClassmsg & "）" & vbNewLine & "クラス別授業確認で授業時数をチェックしてください", MsgBoxStyle.OkCancel, "授業チェック")
                Case MsgBoxResult.Ok
                    intReturn = 1
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎるクラスがありますが、処理を継続します。（" & strNGClassmsg & "）" & vbNewLine & "クラス別授業確認で授業時数をチェックしてください" & vbNewLine
                Case MsgBoxResult.Cancel
                    intReturn = 2
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎるクラスがあったので、処理を中断しました。（" & strNGClassmsg & "）" & vbNewLine & "クラス別授業確認で授業時数をチェックしてください" & vbNewLine
                    fChkSRT = intReturn
                    Exit Function
            End Select
        End If

        '時数チェック
        For intJ = 1 To 定義.gintRoom
            If fRJcheck(intJ, intCNTJ, intCNTSJ, intCntBAIBLE, intAs) > 0 Then
                intNGRFLG = 1   'NG
                If strNGROOMmsg <> "" Then
                    strNGROOMmsg = strNGROOMmsg & ","
                End If
                strNGROOMmsg = strNGROOMmsg & Trim(定義.Room(intJ).strName)
            End If
        Next

        If intNGRFLG > 0 Then
            Select Case MsgBox("授業の多すぎる教室があります、処理を継続しますか？　（" & strNGROOMmsg & "）", MsgBoxStyle.OkCancel, "授業チェック")
                Case MsgBoxResult.Ok
                    intReturn = 1
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる教室がありますが、処理を継続します。（" & strNGROOMmsg & "）" & vbNewLine
                Case MsgBoxResult.Cancel
                    intReturn = 2
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる教室があったので、処理を中断しました。（" & strNGROOMmsg & "）" & vbNewLine
                    fChkSRT = intReturn
                    Exit Function
            End Select
        End If

        'チェックが終わったところでソート
        '特別教室ソート
        If 定義.gintSJyugyo > 0 Then
            For intJ = 1 To 定義.gintSJyugyo
                If 定義.Sentaku(intJ).intCRLTMAX > 0 Then
                    For intX = 1 To 定義.Sentaku(intJ).intCRLTMAX
                        ' Each room entry adds its teacher's special count and total demand, e.g.
                        ' (4 + 20) + (3 + 18) = 45 for two rooms; a teacher number of 0 reads
                        ' column 0, which stays 0.
                        setSentaku(1, intJ) = setSentaku(1, intJ) + setTeach(3, 定義.Sentaku(intJ).CRLT(intX).intT) + setTeach(4, 定義.Sentaku(intJ).CRLT(intX).intT)
                    Next
                    ' Example continued: 2 rooms and 3 slots add 2 * 2 + 3 = 7, giving 52.
                    setSentaku(1, intJ) = setSentaku(1, intJ) + 定義.Sentaku(intJ).intCRLTMAX * 2 + 定義.Sentaku(intJ).JYU.numMAX
                    For inta = 1 To 定義.Sentaku(intJ).JYU.numMAX
                        If 定義.Sentaku(intJ).JYU.intJnum(inta) <> 定義.Sentaku(intJ).JYU.intKnum(inta) Then
                            ' If any slot has intJnum different from intKnum the score is doubled
                            ' once (52 becomes 104), since the loop exits right after.
                            setSentaku(1, intJ) = setSentaku(1, intJ) + setSentaku(1, intJ)
                            Exit For
                        End If
                    Next inta
                End If
                setSentaku(0, intJ) = intJ
            Next

            ' Bubble sort in descending score order; row 0 carries the Sentaku index along, so it
            ' ends up as the processing order, highest score first.
            If 定義.gintSJyugyo > 1 Then
                For inti = 1 To 定義.gintSJyugyo - 1
                    For intY = 1 To 定義.gintSJyugyo - inti
                        If setSentaku(1, intY) < setSentaku(1, intY + 1) Then
                            intJ = setSentaku(0, intY)
                            intK = setSentaku(1, intY)
                            setSentaku(0, intY) = setSentaku(0, intY + 1)
                            setSentaku(1, intY) = setSentaku(1, intY + 1)
                            setSentaku(0, intY + 1) = intJ
                            setSentaku(1, intY + 1) = intK
                        End If
                    Next intY
                Next inti
            End If
        End If

        If 定義.gintJyugyo > 0 Then
            For intJ = 1 To 定義.gintJyugyo
                If 定義.JUGYO(intJ).CRLT.intT > 0 Then
                    ' Base score is the teacher's class-lesson count plus the lesson's slot count;
                    ' lessons with no teacher keep 0.
                    setJugyo(1, intJ) = setJugyo(1, intJ) + setTeach(2, 定義.JUGYO(intJ).CRLT.intT) + 定義.JUGYO(intJ).JYU.numMAX
                    For inta = 1 To 定義.JUGYO(intJ).JYU.numMAX
                        If 定義.JUGYO(intJ).JYU.intJnum(inta) <> 定義.JUGYO(intJ).JYU.intKnum(inta) Then
                            ' Unlike Sentaku there is no early exit, so the base is added again
                            ' for each mismatched slot: count 10 and 3 slots with 2 mismatches
                            ' gives 13 * 3 = 39.
                            setJugyo(1, intJ) = setJugyo(1, intJ) + setTeach(2, 定義.JUGYO(intJ).CRLT.intT) + 定義.JUGYO(intJ).JYU.numMAX
                        End If
                    Next inta
                End If
                setJugyo(0, intJ) = intJ
            Next

            If 定義.gintJyugyo > 1 Then
                For inti = 1 To 定義.gintJyugyo - 1
                    For intY = 1 To 定義.gintJyugyo - inti
                        ' Bubble sort in ascending score order, so the lowest-scored class lessons
                        ' come first in row 0.
                        If setJugyo(1, intY) > setJugyo(1, intY + 1) Then
                            intJ = setJugyo(0, intY)
                            intK = setJugyo(1, intY)
                            setJugyo(0, intY) = setJugyo(0, intY + 1)
                            setJugyo(1, intY) = setJugyo(1, intY + 1)
                            setJugyo(0, intY + 1) = intJ
                            setJugyo(1, intY + 1) = intK
                        End If
                    Next intY
                Next inti
            End If
        End If

        ' Returns 0 when no check failed, or 1 when the user chose to continue past at least one
        ' failure.
        fChkSRT = intReturn
    End Function

    '-----------------------------------------------------------------------------
    ''' <summary>
    ''' 自動編成ルーチンその２・チェック
    ''' </summary>
    ''' <returns>0以外はNG</returns>
    Public Function fChkART() As Integer
        Dim intReturn As Integer
        Dim intJ, intCNTJ, intCNTSJ, intAddC, intAddR, intBAK, intCntBAIBLE As Integer
        Dim strNGTmsg As String    'NG先生格納用
        Dim strNGClassmsg As String    'NGクラス格納用
        Dim strNGROOMmsg As String    'NG教室格納用
        Dim intNGTFLG, intNGCFLG, intNGRFLG As Integer  '先生・クラス・教室のエラーフラグ

        intReturn = 0
        intNGTFLG = 0 '先生の時間数チェックOK

        strNGTmsg = ""
        strNGClassmsg = ""

        If 定義.gintJyugyo = 0 And 定義.gintSJyugyo = 0 Then
            intReturn = 99
            MsgBox("授業が登録されていません", MsgBoxStyle.OkOnly, " 授業チェック")
            fChkART = intReturn
            Exit Function
        End If

        'ソート用配列
        ReDim setTeach(4, 定義.gintTeach + 1)
        ReDim setJugyo(1, 定義.gintJyugyo + 1)
        ReDim setSentaku(1, 定義.gintSJyugyo + 1)

        '時数チェック
        For intJ = 1 To 定義.gintTeach
            ' The ByRef order differs from fChkSRT, but intBAK, intCNTJ and intCNTSJ get the
            ' class, special and total counts, so the rows of setTeach are laid out the same way.
            setTeach(1, intJ) = fTJcheck(intJ, intBAK, intCNTJ, intCNTSJ, intCntBAIBLE)
            setTeach(2, intJ) = intBAK
            setTeach(3, intJ) = intCNTJ
            setTeach(4, intJ) = intCNTSJ

            If setTeach(1, intJ) > 0 Then   '時数チェック
                intNGTFLG = 1   'NG
                If strNGTmsg <> "" Then
                    strNGTmsg = strNGTmsg & ","
                End If
                strNGTmsg = strNGTmsg & Trim(定義.Teach(intJ).strName)
            End If
            ' intCNTJ holds the special count here, so row 1 again becomes the excess minus the
            ' special count.
            setTeach(1, intJ) = setTeach(1, intJ) - intCNTJ   '先生の隠れた必要時数を表出化
            setTeach(0, intJ) = intJ
        Next

        ' No prompt: a failure sets 1, logs the teacher names and opens the teacher confirmation
        ' screen, and the class and room checks still run, so more than one screen may open.
        If intNGTFLG > 0 Then
            intReturn = 1
            fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる先生がいます。（" & strNGTmsg & "）" & vbNewLine & "[設定と表示]-[授業の確認]-[先生別授業確認]で授業時数をチェックしてください" & vbNewLine
            mdi2019.menuTJyugyo_Click(mdi2019, New System.EventArgs)
        End If

        '時数チェック
        For intJ = 1 To 定義.gintClass
            If fCJcheck(intJ, intBAK, intCNTJ, intCNTSJ, intAddC) > 0 Then
                intNGCFLG = 1   'NG
                If strNGClassmsg <> "" Then
                    strNGClassmsg = strNGClassmsg & ","
                End If
                strNGClassmsg = strNGClassmsg & Trim(定義.Class_Renamed(intJ).strName)
            End If
        Next

        If intNGCFLG > 0 Then
            intReturn = 1
            fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎるクラスがあります。（" & strNGClassmsg & "）" & vbNewLine & "[設定と表示]-[授業の確認]-[クラス別授業確認]で授業時数をチェックしてください" & vbNewLine
            mdi2019.menuCJyugyo_Click(mdi2019, New System.EventArgs)

        End If

        '時数チェック
        For intJ = 1 To 定義.gintRoom
            ' Failing rooms are reported with a hint to check their simultaneous capacity as well
            ' as their hours.
            If fRJcheck(intJ, intBAK, intCNTJ, intCNTSJ, intAddR) > 0 Then
                intNGRFLG = 1   'NG
                If strNGROOMmsg <> "" Then
                    strNGROOMmsg = strNGROOMmsg & ","
                End If
                strNGROOMmsg = strNGROOMmsg & Trim(定義.Room(intJ).strName)
            End If
        Next

        If intNGRFLG > 0 Then
            intReturn = 1
            fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の多すぎる教室があります。（" & strNGROOMmsg & "）" & vbNewLine & "[設定と表示]-[教室]で該当の教室を開き、[教室の詳細設定]で同時収容数をチェックしてください" & vbNewLine & "[設定と表示]-[授業の確認]-[教室別授業確認]で授業時数をチェックしてください" & vbNewLine & vbNewLine
            mdi2019.menuRJyugyo_Click(mdi2019, New System.EventArgs)
        End If

        ' Returns 0, or 1 when any check failed; processing never stops here, unlike Cancel in
        ' fChkSRT.
        fChkART = intReturn
    End Function

End Module
