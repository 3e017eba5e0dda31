' Turns a click on the Picture1 timetable grid into a change to one lesson's fixed placement, and
' draws that grid plus a teacher-name board on Picture3. Picture1_Paint sets the cell pitch
' pXX/pYY that Picture1_MouseUp later uses to turn mouse coordinates into a day and hour. Both
' handlers read the lesson from the selected row of grdJyu, and its columns past 6 stand for the
' lesson's slots. MouseUp acts only after DwnFlg has been set, and ends by calling sJSSETALL and
' sfrmPaintALL. Picture3_GotFocus covers the grid with a board that lists teacher names in as many
' columns as needed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmJyugyo
	Inherits System.Windows.Forms.Form

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division gives 1 or 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' CInt(True) is -1 in VB, so Abs gives 1 while Shift is held and 0 otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim I As Integer
        Dim J As Integer
        Dim A As Integer
        Dim B As Integer
        Dim CNT As Integer
        Dim BF As Integer
        Dim thr As Integer
        Dim tyu As Integer

        Dim TeaM As String
        Dim ClsM As String

        ' Clearing the flag means each press is handled by at most one mouse-up.
        If DwnFlg = 0 Then Exit Sub
        DwnFlg = 0
        ' From here on, a runtime error such as an index out of range moves on to the next
        ' statement instead of leaving the handler.
        On Error Resume Next
        Dim SCOL As Integer
        Dim SROW As Integer

        If grdJyu.SelectedCells.Count > 0 Then
            SROW = grdJyu.SelectedCells(0).RowIndex
            SCOL = grdJyu.SelectedCells(0).ColumnIndex
        Else
            Exit Sub
        End If

        ' Row 0 and rows past gintJyugyo hold no lesson. JNO is the shared lesson index that the
        ' helper calls below also receive.
        If SROW > gintJyugyo Or SROW <= 0 Then Exit Sub
        JNO = SROW
        If JUGYO(JNO).JYU.numMAX <= 0 Then Exit Sub
        Picture1.SuspendLayout()
        Dim Dayx As Integer
        Dim HRx As Integer
        ' pXX and pYY are the cell pitch set by Picture1_Paint. For example, with pXX = 50 and X =
        ' 120, Int(2.4) + 1 gives day 3.
        Dayx = VB.Int((X / pXX)) + 1
        HRx = VB.Int((Y / pYY)) + 1
        ' Each early exit calls ResumeLayout first, so it stays paired with the SuspendLayout
        ' above.
        If Dayx > gintDay Then Picture1.ResumeLayout() : Exit Sub
        If HRx > gintHour Then Picture1.ResumeLayout() : Exit Sub
        If Dayx <= 0 Then Picture1.ResumeLayout() : Exit Sub
        If HRx <= 0 Then Picture1.ResumeLayout() : Exit Sub

        ' Class, lesson, room and teacher must all be set. The room is optional once gSPFlg2
        ' reaches 5, and the teacher once gSPFlg reaches 5.
        If JUGYO(JNO).CRLT.intC = 0 Then GoTo Skip1
        If JUGYO(JNO).CRLT.intR = 0 And gSPFlg2 < 5 Then GoTo Skip1
        If JUGYO(JNO).CRLT.intL = 0 Then GoTo Skip1
        If JUGYO(JNO).CRLT.intT = 0 And gSPFlg < 5 Then GoTo Skip1
        GoTo Skip2
Skip1:
        MsgBox("授業を駒入れするために必要な設定項目が不足しています。設定を確認してください。", MsgBoxStyle.OkOnly, "サンプルのＡＩ時間割 2019 Pro 体験版　")
        Picture1.ResumeLayout()
        Exit Sub
Skip2:
        '必要項目設定済み
        '----- クラスの開講かどうかと、同時科目であることのチェック
        Dim DDJ As Integer
        Dim DDK As Integer
        Dim DDCnt As Integer
        Dim DDmax As Integer
        Dim tt As Integer
        Dim DDI As Single
        Dim Ite As Integer
        ' A cell code above 1 other than 9 means the cell already holds a slot, so DDJ becomes the
        ' slot whose day and hour match the click, or 1 if none match.
        If JUGYO(JNO).iOPT.iNM(Dayx, HRx) > 1 And JUGYO(JNO).iOPT.iNM(Dayx, HRx) <> 9 Then
            DDJ = 1
            DDmax = JUGYO(JNO).JYU.numMAX
            For tt = 1 To DDmax
                If JUGYO(JNO).JYU.intDnum(tt) = Dayx And JUGYO(JNO).JYU.intHnum(tt) = HRx Then DDJ = tt : Exit For
            Next tt
        Else
            ' Otherwise the slot comes from the selected grid column, where column n + 6 is slot
            ' n. For example, column 9 gives slot 3, and a column past numMAX falls back to slot
            ' 1.
            If SCOL > 6 Then
                DDJ = SCOL - 6
                If JUGYO(JNO).JYU.numMAX < DDJ Then DDJ = 1
            Else
                DDJ = 1
            End If
        End If
        DDCnt = 0
        ' Slots with the same intJnum form one block. DDJ moves to the first of them and DDCnt
        ' counts them. With intJnum = {5,7,7,9} and DDJ = 3, the result is DDK = 7, DDJ = 2 and
        ' DDCnt = 2. Later loops use slots DDJ to DDJ + DDCnt - 1, so a block's slots are expected
        ' to sit next to each other.
        DDK = JUGYO(JNO).JYU.intJnum(DDJ)
        For DDI = 1 To JUGYO(JNO).JYU.numMAX
            If JUGYO(JNO).JYU.intJnum(DDI) = DDK Then
                If DDCnt = 0 Then DDJ = DDI
                DDCnt = DDCnt + 1
            End If
        Next DDI

        ' The clicked cell's code picks the action: 1, 9 and 57 place a fixed lesson, 10 to 13
        ' take the 10-range path through sOutKakutei, 20 to 23 lower fixed codes by 10, 17 is
        ' refused, and 14 to 16, 18 and 19 do nothing.
        Select Case JUGYO(JNO).iOPT.iNM(Dayx, HRx)
            Case 1, 9, 57
                ' A cell coded 57 is kept for homeroom, so only a lesson whose trimmed name is one
                ' of these four spellings can go there.
                If JUGYO(JNO).iOPT.iNM(Dayx, HRx) = 57 And Trim(Lesson(JUGYO(JNO).CRLT.intL).strName) <> "LHR" And Trim(Lesson(JUGYO(JNO).CRLT.intL).strName) <> "ＬＨＲ" And Trim(Lesson(JUGYO(JNO).CRLT.intL).strName) <> "学活" And Trim(Lesson(JUGYO(JNO).CRLT.intL).strName) <> "がっかつ" Then
                    MsgBox("ＬＨＲの時間に他の授業を配置することはできません", MsgBoxStyle.OkOnly, "確定授業の配置エラー")
                Else
                    Dim vSub As Object
                    vSub = komaCHK.fschkCRLT(JUGYO(JNO).CRLT, DDJ, DDCnt, Dayx, HRx)
                    ' This condition passes when vSub is 0 to 9, 55 to 58 or 59. The codes 10, 20,
                    ' 30 and 40 are reported below, and any other value does nothing.
                    If Not (Not vSub = 0 And Not vSub = 1 And Not vSub = 2 And Not vSub = 3 And Not vSub = 4 And Not vSub = 5 And Not vSub = 6 And Not vSub = 7 And Not vSub = 8 And Not vSub = 9 And Not vSub = 55 And Not vSub = 56 And Not vSub = 57 And Not vSub = 58) Or vSub = 59 Then
                        ' Every hour the block will cover is checked, up to the last hour of the
                        ' day. TeaM gathers fixed lessons already in this class, and ClsM those
                        ' already held by this teacher.
                        For Ite = HRx To HRx + DDCnt - 1
                            If Ite <= gintHour Then
                                ' intNum(0) holds the count of entries, and entries 1 onward are
                                ' lesson or elective indexes. Only the first conflict is named,
                                ' and each later one adds "など" ("etc.").
                                If InClass(JUGYO(JNO).CRLT.intC).DDHH(Dayx, Ite).intNum(0) > 0 Then
                                    TeaM = ""
                                    For thr = 1 To InClass(JUGYO(JNO).CRLT.intC).DDHH(Dayx, Ite).intNum(0)
                                        bf = InClass(JUGYO(JNO).CRLT.intC).DDHH(Dayx, Ite).intNum(thr)
                                        Select Case InClass2(JUGYO(JNO).CRLT.intC).DDHH(Dayx, Ite).intHOPT(thr)
                                            Case 20, 21, 22, 23
                                                If TeaM = "" Then
                                                    TeaM = Trim(Class_Renamed(JUGYO(JNO).CRLT.intC).strName) & "クラスに" + Trim(Teach(JUGYO(bf).CRLT.intT).strName) + "先生の" + Trim(Lesson(JUGYO(bf).CRLT.intL).strName) & "の確定授業"
                                                Else
                                                    TeaM = TeaM + "など"
                                                End If
                                            ' Codes 40 to 43 point into Sentaku. The loop finds
                                            ' that elective's member for this class, and member 1
                                            ' is used if none matches.
                                            Case 40, 41, 42, 43
                                                tyu = 1
                                                CNT = Sentaku(bf).intCRLTMAX
                                                For A = 1 To CNT
                                                    If JUGYO(JNO).CRLT.intC = Sentaku(bf).CRLT(A).intC Then tyu = A : Exit For
                                                Next A
                                                If TeaM = "" Then
                                                    TeaM = Trim(Class_Renamed(JUGYO(JNO).CRLT.intC).strName) & "クラスに" & Trim(Teach(Sentaku(bf).CRLT(tyu).intT).strName) & "先生の" & Trim(Lesson(Sentaku(bf).CRLT(tyu).intL).strName) & "の確定の選択授業"
                                                Else
                                                    TeaM = TeaM + "など"
                                                End If
                                        End Select
                                    Next thr
                                End If
                                If InTeach(JUGYO(JNO).CRLT.intT).DDHH(Dayx, Ite).intNum(0) > 0 Then
                                    ClsM = ""
                                    For thr = 1 To InTeach(JUGYO(JNO).CRLT.intT).DDHH(Dayx, Ite).intNum(0)
                                        bf = InTeach(JUGYO(JNO).CRLT.intT).DDHH(Dayx, Ite).intNum(thr)
                                        Select Case InTeach2(JUGYO(JNO).CRLT.intT).DDHH(Dayx, Ite).intHOPT(thr)
                                            Case 20, 21, 22, 23
                                                If ClsM = "" Then
                                                    ClsM = Trim(Teach(JUGYO(JNO).CRLT.intT).strName) + "先生に" & Trim(Class_Renamed(JUGYO(bf).CRLT.intC).strName) & "クラスの" + Trim(Lesson(JUGYO(bf).CRLT.intL).strName) & "の確定授業"
                                                Else
                                                    ClsM = ClsM + "など"
                                                End If
                                            Case 40, 41, 42, 43
                                                tyu = 1
                                                CNT = Sentaku(bf).intCRLTMAX
                                                For A = 1 To CNT
                                                    If JUGYO(JNO).CRLT.intT = Sentaku(bf).CRLT(A).intT Then tyu = A : Exit For
                                                Next
                                                If ClsM = "" Then
                                                    ClsM = Trim(Teach(JUGYO(JNO).CRLT.intT).strName) & "先生に" & Trim(Class_Renamed(Sentaku(bf).CRLT(tyu).intC).strName) & "クラスの" & Trim(Lesson(Sentaku(bf).CRLT(tyu).intL).strName) & "の確定の選択授業"
                                                Else
                                                    ClsM = ClsM & "など"
                                                End If
                                        End Select
                                    Next thr
                                End If
                            End If
                        Next Ite
                        ' MsgBox returns 1 for OK and 2 for Cancel, so J stays 0 when there was
                        ' nothing to confirm.
                        J = 0
                        If ClsM <> "" And TeaM <> "" Then
                            J = MsgBox(TeaM + "と、" + ClsM + "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", MsgBoxStyle.OkCancel, "確定授業の重複配置")
                        Else
                            If ClsM <> "" Or TeaM <> "" Then
                                J = MsgBox(TeaM + ClsM + "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？。", MsgBoxStyle.OkCancel, "確定授業の重複配置")
                            End If
                        End If
                        ' The room is checked only at the first hour. The question comes only once
                        ' the room already holds at least intLEN entries, one of them fixed, and
                        ' it is asked at most once.
                        If J <> 2 And InRoom(JUGYO(JNO).CRLT.intR).DDHH(Dayx, HRx).intNum(0) > 0 Then
                            If InRoom(JUGYO(JNO).CRLT.intR).DDHH(Dayx, HRx).intNum(0) >= Room(JUGYO(JNO).CRLT.intR).intLEN Then
                                For thr = 1 To InRoom(JUGYO(JNO).CRLT.intR).DDHH(Dayx, HRx).intNum(0)
                                    Select Case InRoom2(JUGYO(JNO).CRLT.intR).DDHH(Dayx, HRx).intHOPT(thr)
                                        Case 20, 21, 22, 23
                                            J = MsgBox(Trim(Room(JUGYO(JNO).CRLT.intR).strName) + "の教室の同時収容数がすでに一杯です。同じ時間に重複して授業を配置してよろしいですか？。", MsgBoxStyle.OkCancel, "確定授業の重複配置")
                                            Exit For
                                        Case 40, 41, 42, 43
                                            J = MsgBox(Trim(Room(JUGYO(JNO).CRLT.intR).strName) + "の教室の同時収容数がすでに一杯です。同じ時間に重複して授業を配置してよろしいですか？。", MsgBoxStyle.OkCancel, "確定授業の重複配置")
                                            Exit For
                                    End Select
                                Next thr
                            End If
                        End If
                        ' Cancel on any of the prompts leaves the lesson unchanged.
                        If J = 2 Then
                            Picture1.ResumeLayout()
                            Exit Sub
                        End If


                        ' Both counters rise and sItteJ(JNO) runs before the placement changes.
                        ' The 10-range and 20-range branches below do the same.
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(JNO)
                        komaCHK.sSetKakutei(2, JNO, DDJ, DDCnt, Dayx, HRx)
                        grdJyu.Item(0, JNO).Value = ""
                        ' Slot n appears in column n + 6. With DDJ = 2 and DDCnt = 2, columns 8
                        ' and 9 are marked "確" (fixed).
                        For i = DDJ + 6 To DDJ + DDCnt + 5
                            grdJyu.Item(i, JNO).Value = "確"
                        Next i

                    ElseIf vSub = 10 Then
                        ' The messages mean: 10, the teacher has a forbidden hour; 20, the block
                        ' starts in a forbidden hour for the subject; 30, the block runs past the
                        ' class or room hours; 40, another fixed lesson is already there.
                        MsgBox("先生の禁制時間があるので確定授業を配置できません", MsgBoxStyle.Exclamation, "確定授業")
                    ElseIf vSub = 20 Then
                        MsgBox("科目の禁制時間から始まる確定授業を配置できません", MsgBoxStyle.Exclamation, "確定授業")
                    ElseIf vSub = 30 Then
                        MsgBox("クラスや教室の授業時間からはみ出します", MsgBoxStyle.Exclamation, "確定授業")
                    ElseIf vSub = 40 Then
                        MsgBox("他の確定授業が配置されています", MsgBoxStyle.Exclamation, "確定授業")
                    End If

                    ' The selection moves on to the slot after the block, or back to slot 1
                    ' (column 7) after the last slot. With DDJ = 2, DDCnt = 2 and numMAX = 5,
                    ' column 10 (slot 4) is selected. Nothing moves when the block ends past slot
                    ' 32.
                    If DDJ + DDCnt - 1 <= 32 Then
                        If DDJ + DDCnt - 1 < JUGYO(JNO).JYU.numMAX Then
                            grdJyu.ClearSelection()
                            grdJyu.Item(DDJ + DDCnt + 6, SROW).Selected = True
                        Else
                            grdJyu.ClearSelection()
                            grdJyu.Item(7, SROW).Selected = True
                        End If
                        ' JCNO keeps the column that was selected at click time, and Paint uses it
                        ' to frame a slot.
                        JCNO = SCOL
                    End If
                    If grdJyu.Enabled Then grdJyu.Focus()
                End If
            Case 10, 11, 12, 13
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteJ(JNO)
                ' The grid cells show "○" for these slots instead of "確".
                komaCHK.sOutKakutei(2, JNO, DDJ, DDCnt, Dayx, HRx)
                grdJyu.Item(0, JNO).Value = ""
                For i = DDJ + 6 To DDJ + DDCnt + 5
                    grdJyu.Item(i, JNO).Value = "○"
                Next i
                If DDJ + DDCnt - 1 <= 32 Then
                    If DDJ + DDCnt - 1 < JUGYO(JNO).JYU.numMAX Then
                        grdJyu.ClearSelection()
                        grdJyu.Item(DDJ + DDCnt + 6, SROW).Selected = True
                    Else
                        grdJyu.ClearSelection()
                        grdJyu.Item(7, SROW).Selected = True
                    End If
                    JCNO = SCOL
                End If
                If grdJyu.Enabled Then grdJyu.Focus()

            Case 20, 21, 22, 23
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteJ(JNO)
                For B = 1 To DDCnt
                    ' Lowering each slot's cell code and intHOPT by 10 turns codes 20 to 23 into
                    ' 10 to 13, so a later click on the same cell takes the 10 to 13 branch.
                    JUGYO(JNO).iOPT.iNM(JUGYO(JNO).JYU.intDnum(DDJ + B - 1), JUGYO(JNO).JYU.intHnum(DDJ + B - 1)) = JUGYO(JNO).iOPT.iNM(JUGYO(JNO).JYU.intDnum(DDJ + B - 1), JUGYO(JNO).JYU.intHnum(DDJ + B - 1)) - 10
                    JUGYO(JNO).JYU.intHOPT(DDJ + B - 1) = JUGYO(JNO).JYU.intHOPT(DDJ + B - 1) - 10
                Next B
                grdJyu.Item(0, JNO).Value = ""
                For i = DDJ + 6 To DDJ + DDCnt + 5
                    grdJyu.Item(i, JNO).Value = "○"
                Next i
                If grdJyu.Enabled Then grdJyu.Focus()

            ' A cell coded 17 is a transfer target and cannot take a lesson.
            Case 17
                MsgBox("振替先に授業を配置することはできません", MsgBoxStyle.OkOnly, "確定授業の配置エラー")

            Case 14, 15, 16, 18, 19

        End Select
        ' Every outcome that reaches this point refreshes the shared schedule state and repaints,
        ' even when only a message was shown.
        sJSSETALL(True)
        sfrmPaintALL()

        Picture1.ResumeLayout(True)
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only when called directly.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim OPTSYMBOL As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim B As Integer
        Dim X As Single
        Dim Y As Single
        Dim XJ As Single
        Dim YJ As Single

        Dim w1 As Single
        Dim h1 As Single
        Dim tyu As Integer

        Dim SELROW As Integer

        Dim TSX As Single

        ' TSX is the pen width, in pixels, of the frame around the current slot.
        TSX = 2
        ' The image is cleared before the checks, so any early exit leaves the grid blank.
        ClsP(Picture1)
        If grdJyu.SelectedCells.Count > 0 Then
            SELROW = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If

        If SELROW > gintJyugyo Or SELROW <= 0 Then Exit Sub
        I = SELROW
        If gintDay = 0 Or gintHour = 0 Then Exit Sub
        ' And binds tighter than Or, so gSPFlg affects only the missing-teacher test. A missing
        ' count, class or lesson always blanks the picture.
        If JUGYO(I).JYU.numMAX = 0 Or JUGYO(I).CRLT.intC = 0 Or JUGYO(I).CRLT.intL = 0 Or JUGYO(I).CRLT.intT = 0 And gSPFlg = 0 Then
            ClsP(Picture1)
            Exit Sub
        End If
        Dim g As System.Drawing.Graphics

        ' Drawing goes into Picture1's backing Image, so Image must already exist.
        g = System.Drawing.Graphics.FromImage(Picture1.Image)

        Picture1.SuspendLayout()

        ' The drawn cell size XJ/YJ divides by days + 1, while the pitch pXX/pYY divides by days
        ' and takes 98%. With a width of 600 and 5 days, each cell is 100 wide on a pitch of
        ' 117.6, which leaves gaps.
        XJ = Picture1.ClientRectangle.Width / (gintDay + 1)
        pXX = CSng(Picture1.ClientRectangle.Width / gintDay * 0.98)
        YJ = Picture1.ClientRectangle.Height / (gintHour + 1)
        pYY = CSng(Picture1.ClientRectangle.Height / gintHour * 0.98)

        For J = 1 To gintDay

            X = pXX * (J - 1) + pXX * 0.1
            For K = 1 To gintHour
                Y = pYY * (K - 1) + pYY * 0.1F
                tyu = 0
                ' The cell code becomes the index into the ClsO image list. Codes not listed in
                ' the Select below are used as they stand.
                OPTSYMBOL = JUGYO(I).iOPT.iNM(J, K)
                Select Case CInt(JUGYO(I).iOPT.iNM(J, K))
                    Case 10
                        OPTSYMBOL = 2
                    Case 11, 12, 13
                        OPTSYMBOL = 58
                    Case 20
                        OPTSYMBOL = 6
                    Case 21, 22, 23
                        OPTSYMBOL = 62
                    Case 40
                        OPTSYMBOL = 4
                    Case 41, 42, 43
                        OPTSYMBOL = 60
                    Case 90, 91
                        OPTSYMBOL = 41
                    Case 99
                        OPTSYMBOL = 49
                End Select
                ' tyu becomes the number of the slot placed at this day and hour, or 0. Codes of
                ' 90 and above never get a number.
                If JUGYO(I).iOPT.iNM(J, K) < 90 And OPTSYMBOL > 0 And JUGYO(I).JYU.numMAX > 0 Then
                    For B = 1 To JUGYO(I).JYU.numMAX
                        If J = JUGYO(I).JYU.intDnum(B) And K = JUGYO(I).JYU.intHnum(B) Then tyu = B : Exit For
                    Next
                End If
                ' A class, room or lesson code of 0 clears the symbol outright, and so does a
                ' class or room code of 90 or 99. Later steps can still set a new symbol.
                Select Case Class_Renamed(JUGYO(I).CRLT.intC).iOPT.iNM(J, K)
                    Case 0, 90, 99
                        OPTSYMBOL = 0
                End Select

                ' Other lessons in this class at this hour change only the open symbols: fixed
                ' lessons (20 to 23) give 30, codes 30 to 33 give 27, and fixed electives give 31.
                If InClass(JUGYO(I).CRLT.intC).DDHH(J, K).intNum(0) > 0 Then
                    For B = 1 To InClass(JUGYO(I).CRLT.intC).DDHH(J, K).intNum(0)
                        Select Case InClass2(JUGYO(I).CRLT.intC).DDHH(J, K).intHOPT(B)
                            Case 20, 21, 22, 23
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Then
                                    OPTSYMBOL = 30
                                End If
                            Case 30, 31, 32, 33
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Or OPTSYMBOL = 30 Then
                                    OPTSYMBOL = 27
                                End If
                            Case 40, 41, 42, 43
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Or OPTSYMBOL = 30 Then
                                    OPTSYMBOL = 31
                                End If
                        End Select
                    Next B
                End If
                Select Case Room(JUGYO(I).CRLT.intR).iOPT.iNM(J, K)
                    Case 0, 90, 99
                        OPTSYMBOL = 0
                End Select
                ' A lesson code of 90, 91 or 99 changes any symbol from 1 to 49: 33 or 41 becomes
                ' 49, and anything else becomes 33.
                Select Case Lesson(JUGYO(I).CRLT.intL).iOPT.iNM(J, K)
                    Case 0
                        OPTSYMBOL = 0
                    Case 90, 91, 99
                        If OPTSYMBOL < 50 And OPTSYMBOL > 0 Then
                            If OPTSYMBOL = 33 Or OPTSYMBOL = 41 Then
                                OPTSYMBOL = 49
                            Else
                                OPTSYMBOL = 33
                            End If
                        End If
                End Select
                ' The teacher check runs after the lesson check. A teacher code of 90, 91 or 99
                ' makes 49 from a lesson-marked 33, and 41 from anything else, even a cleared 0.
                Select Case Teach(JUGYO(I).CRLT.intT).iOPT.iNM(J, K)
                    Case 0
                        OPTSYMBOL = 0
                    Case 90, 91, 99
                        If OPTSYMBOL = 33 Or OPTSYMBOL = 41 Then
                            OPTSYMBOL = 49
                        Else
                            OPTSYMBOL = 41
                        End If
                End Select
                ' This mirrors the class pass for the teacher. Fixed lessons give 26, codes 30 to
                ' 33 give 27, and fixed electives give 28, this time also replacing 33.
                If InTeach(JUGYO(I).CRLT.intT).DDHH(J, K).intNum(0) > 0 Then
                    For B = 1 To InTeach(JUGYO(I).CRLT.intT).DDHH(J, K).intNum(0)
                        Select Case InTeach2(JUGYO(I).CRLT.intT).DDHH(J, K).intHOPT(B)
                            Case 20, 21, 22, 23
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Or OPTSYMBOL = 33 Then
                                    OPTSYMBOL = 26
                                End If
                            Case 30, 31, 32, 33
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Or OPTSYMBOL = 30 Or OPTSYMBOL = 33 Then
                                    OPTSYMBOL = 27
                                End If
                            Case 40, 41, 42, 43
                                If OPTSYMBOL = 1 Or OPTSYMBOL = 9 Or OPTSYMBOL = 30 Or OPTSYMBOL = 33 Then
                                    OPTSYMBOL = 28
                                End If
                        End Select
                    Next B
                End If

                ' OPTSYMBOL must be a valid index into ClsO, and 0 is the blank cell.
                g.DrawImage(ClsO(OPTSYMBOL), X, Y, XJ, YJ)

                If tyu > 0 Then
                    Using br As New SolidBrush(Picture1.ForeColor)
                        w1 = X : h1 = Y : g.DrawString(tyu, Picture1.Font, br, w1, h1)
                    End Using
                    ' JCNO - 6 turns the selected grid column back into a slot number, and that
                    ' slot gets a blue frame.
                    If JCNO - 6 = tyu Then
                        Using pn As New Pen(ColorTranslator.FromOle(RGB(0, 128, 255)), TSX)
                            g.DrawRectangle(pn, X, Y, XJ, YJ)
                        End Using
                    End If
                End If

            Next K
        Next J
        g.Dispose()
        Picture1.ResumeLayout(False)
    End Sub


    ''' <summary>
    ''' Picture3 takes the grid's exact place and hides the grid, so the board replaces the list for
    ''' as long as it is shown.
    ''' </summary>
    Private Sub Picture3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture3.GotFocus
        Dim bFONTX As Single
        Picture3.Top = grdJyu.Top
        Picture3.Left = grdJyu.Left
        Picture3.Height = grdJyu.Height
        Picture3.Width = grdJyu.Width
        grdJyu.Visible = False


        ' This works out to 7 × height / width. For example, a height of 300 and a width of 700
        ' give 3 rows for each column.
        bFONTX = 15 * (Picture3.Height() / (15 * Picture3.Width()) * 7)
        ' TxX keeps its value between focus events, so each search starts from the last column
        ' count, or from 6 the first time.
        If TxX = 0 Then TxX = 6

        ' Each pass sets the row count from the column count and resizes the font so that TxX
        ' columns fit across the width. The final font therefore matches the final TxX.
        Do
            TyY = TxX * bFONTX

            Picture3.Font = CFontSize(Picture3.Font, (CSng(Picture3.Width / 7 / TxX * 0.75)))

            ' With too few cells a column is added. With more than 2 spare rows, one fewer column
            ' is used if it still fits every teacher. For example, with bFONTX = 3 and 40
            ' teachers, 6 columns go down to 5 and then to 4 (12 rows), and the loop stops there
            ' because 12 - 10 is not above 2.
            If TxX * TyY < gintTeach Then
                TxX = TxX + 1
            Else
                If TyY - Int(gintTeach / TxX) > 2 And (TxX - 1) * Int((TxX - 1) * bFONTX) > gintTeach Then
                    TxX = TxX - 1
                Else
                    Exit Do
                End If
            End If
        Loop

        ' A column is seven font widths wide and a row 1.3 font heights tall, both divided by the
        ' system font ratio GSngSysFntHRatio.
        TxSize = Picture3.Font.SizeInPoints * 7 / GSngSysFntHRatio
        TySize = Picture3.Font.SizeInPoints * 1.3F / GSngSysFntHRatio

        ClsP(Picture3)
        Dim J As Integer

        Dim K As Integer
        Dim PX As Single
        Dim PY As Single
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(Picture3.Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' Teachers run across each row in turn, so teacher number K + (J - 1) × TxX sits in row J,
        ' column K. With 4 columns, row 2, column 3 holds teacher 7.
        For J = 1 To TyY
            PY = (J - 1) * TySize
            For K = 1 To TxX
                If K + (J - 1) * TxX <= gintTeach Then
                    ' Each teacher's own colour is used when gintTColorFlg is positive, and black
                    ' otherwise.
                    If gintTColorFlg > 0 Then
                        Picture3.ForeColor = ColorTranslator.FromOle(Teach(K + (J - 1) * TxX).lngColor)
                    Else
                        Picture3.ForeColor = ColorTranslator.FromOle(0)
                    End If
                    PX = (K - 1) * TxSize + 6.6F
                    ' Only the first 6 characters of a name are drawn, to fit the seven-character
                    ' column.
                    PSTRMaker(PX, PY, Picture3.Font, Picture3.ForeColor, g, Trim(VB.Left(Teach(K + (J - 1) * TxX).strName, 6)))
                Else
                    Exit For
                End If
            Next K
        Next J
        g.Dispose()

    End Sub

End Class
