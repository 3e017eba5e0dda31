' Handles clicks on a teacher's day-by-period grid and draws that grid into the picture's bitmap.
' Picture1_Paint works out the cell pitch pXX/pYY, which Picture1_MouseUp needs to turn a click
' into a day and period, so a paint must run before any click can act. With JyuFLG = 0 a click
' toggles the cell's forbidden mark. Otherwise the repair mode in AIgogo.TenaFLG chooses the
' action, after a series of mask checks. Both routines work on teacher tNO through the shared 定義
' tables, and each click edit ends by repainting.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmTeachS
    Inherits System.Windows.Forms.Form

    '先生個人シミュレーション作業

    Private Sub Picture1_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        ' Integer division maps the MouseButtons flag values to small numbers: Left (&H100000)
        ' gives 1 and Right (&H200000) gives 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' CInt(True) is -1 in Visual Basic, so Abs turns the Shift state into 1 when held and 0
        ' when not.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' Without a bitmap, neither the hit test nor the repaint at the end has anything to work
        ' on.
        If Picture1.Image Is Nothing Then Exit Sub

        ' A release is handled only while DwnFlg is nonzero and the grid is not locked. Clearing
        ' DwnFlg here means a second release needs a new press before it does anything.
        If Lockflg = 1 Or DwnFlg = 0 Or X < 0 Or Y < 0 Then Exit Sub
        DwnFlg = 0

        ' Static keeps this flag between calls. While a message box or frmTEIAN is open, events
        ' still run, and the flag stops a nested click from starting a second edit.
        Static isRunning As Boolean

        ' Zero pitch means Picture1_Paint has not sized the cells yet, and the divisions below
        ' would be meaningless.
        If isRunning = True Or pXX = 0 Or pYY = 0 Then Exit Sub
        isRunning = True
        ' Errors are swallowed, so execution always reaches the reset of isRunning at the end.
        On Error Resume Next
        Dim IX As Integer
        Dim IY As Integer
        Dim j As Integer

        Dim k As Integer
        Dim n As Integer
        Dim m As Integer
        Dim wf As Integer

        ' Cells are 1-based. For example, with pXX = 80, a release at X = 170 gives Int(2.125) + 1
        ' = 3, the third day column.
        IX = Int(X / pXX) + 1
        IY = Int(Y / pYY) + 1
        ' Every early exit after isRunning was set must clear it first, or the guard would block
        ' all later clicks.
        If (IX > 定義.gintDay Or IY > 定義.gintHour Or IX <= 0) Then isRunning = False : Exit Sub
        If (IY <= 0) Then isRunning = False : Exit Sub
        ' JyuFLG = 0 is the mode for editing forbidden periods. Any other value works on the
        ' lessons placed in the grid.
        If JyuFLG = 0 Then

            '手直しモード回数
            ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            ' Runs after the counters are raised and before iNM is changed for this teacher.
            ItteModosi.sItteT(tNO)
            ' Values 90 and 91 mark a forbidden cell. Clicking one puts back the base value from
            ' gintKihon; clicking any other cell marks it 90. n follows the color index that Paint
            ' uses for the result (41 for a forbidden mark).
            Select Case 定義.Teach(tNO).iOPT.iNM(IX, IY)
                Case 90, 91
                    定義.Teach(tNO).iOPT.iNM(IX, IY) = 定義.gintKihon.iNM(IX, IY)
                    n = 定義.gintKihon.iNM(IX, IY)
                Case Else
                    ' intNum(0) is the number of lessons in the cell. An empty cell is marked at
                    ' once, without asking.
                    If 定義.InTeach(tNO).DDHH(IX, IY).intNum(0) <= 0 Then
                        定義.Teach(tNO).iOPT.iNM(IX, IY) = 90
                        n = 41
                    Else
                        ' For an occupied cell, OK marks the cell and then calls TsjOut with mode
                        ' 2. Cancel leaves iNM as it was.
                        If VB.MsgBox("この時間に配置されている授業を残り駒にして禁制時間にしますか？", MsgBoxStyle.OkCancel, "確認") = MsgBoxResult.Ok Then
                            定義.Teach(tNO).iOPT.iNM(IX, IY) = 90
                            AIgogo.TsjOut(tNO, IX, IY, 2)
                            n = 41
                        Else
                            n = 定義.gintKihon.iNM(IX, IY)
                        End If

                    End If

            End Select

            ' The grid is redrawn at once, and all forms are repainted as well when gTeachAFLG is
            ' 1.
            Picture1_Paint(Picture1)
            k = tNO
            If 定義.gTeachAFLG = 1 Then Call MainAndSub.sfrmPaintALLnMe(Me)
        Else

            ' The checks run in this order, and only the first one that applies shows its message;
            ' a blocked click changes nothing. gintMASK.iNM(0, 0) = 1 switches the per-cell
            ' proposal mask on.
            If 定義.gintMASK.iNM(0, 0) = 1 And 定義.gintMASK.iNM(IX, IY) = 1 And IX > 0 And IY > 0 Then
                VB.MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            ElseIf 定義.gintTeachMASK > 0 And 定義.Teach(tNO).optMASK > 0 Then
                VB.MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            ElseIf AIgogo.fTeachMASKCheck(定義.InTeach(tNO).DDHH(IX, IY).intNum(1), 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1), 定義.InTeach(tNO).DDHH(IX, IY).intKnum(1)) <> 0 Then
                VB.MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            ElseIf AIgogo.fClassMASKCheck(定義.InTeach(tNO).DDHH(IX, IY).intNum(1), 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1), 定義.InTeach(tNO).DDHH(IX, IY).intKnum(1)) <> 0 Then
                VB.MsgBox("クラスマスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            ElseIf AIgogo.fLessonMASKCheck(定義.InTeach(tNO).DDHH(IX, IY).intNum(1), 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1), 定義.InTeach(tNO).DDHH(IX, IY).intKnum(1)) <> 0 Then
                VB.MsgBox("科目マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            ElseIf 定義.InTeach(tNO).DDHH(IX, IY).intNum(0) > 0 Then
                ' An HOPT value below 29 means a regular lesson looked up in JUGYO. Anything else
                ' is looked up in Sentaku, and wf keeps that index (it is 0 for regular lessons).
                If 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1) < 29 Then '授業ハコ配置
                    k = 定義.InTeach(tNO).DDHH(IX, IY).intNum(1)
                    j = 定義.JUGYO(k).CRLT.intC
                    n = 定義.JUGYO(k).CRLT.intR
                    m = 定義.JUGYO(k).CRLT.intL
                    wf = 0
                Else  '選択授業ハコ配置
                    wf = 定義.InTeach(tNO).DDHH(IX, IY).intNum(1)
                    j = 定義.Sentaku(wf).CRLT(1).intC
                    n = 定義.Sentaku(wf).CRLT(1).intR
                    m = 定義.Sentaku(wf).CRLT(1).intL
                End If
                ' The fields are read as C, R, L but passed to sRendo in the order C, L, R.
                sRendo(j, m, n)
                ' Modes 1 and 2 run the same steps and differ only in the TeachTeNaMode they store
                ' and in their refusal message.
                Select Case AIgogo.TenaFLG
                    Case 1
                        TeachTeNaMode = 1
                        tenaNUM = 定義.InTeach(tNO).DDHH(IX, IY).intNum(1)
                        tenaJnum = 定義.InTeach2(tNO).DDHH(IX, IY).intJnum(1)
                        tenaKnum = 定義.InTeach(tNO).DDHH(IX, IY).intKnum(1)

                        ' HOPT 10–13 is a regular lesson and 30–33 a Sentaku one. Both are handed
                        ' to frmTEIAN. The values 20–23 and 40–43, which Paint draws as fixed
                        ' lessons, are refused.
                        Select Case 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1)
                            Case 10, 11, 12, 13
                                TenaSJ = 1
                                tenaLen = 0
                                ' tenaLen counts the entries in the lesson's JYU list that match
                                ' tenaJnum. For example, the list {5, 5, 7} with tenaJnum = 5
                                ' gives 2. X is reused as the loop variable because the click
                                ' position is not needed after this point.
                                For X = 1 To 定義.JUGYO(tenaNUM).JYU.numMAX
                                    If tenaJnum = 定義.JUGYO(tenaNUM).JYU.intJnum(X) Then tenaLen += 1
                                Next X
                                TenaDD = IX
                                TenaHH = IY
                                ' The window is restored to Normal before frmTEIAN is shown.
                                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                                frmTEIAN.Show()
                            Case 30, 31, 32, 33
                                TenaSJ = 2
                                tenaLen = 0
                                ' Same count as above, but over the Sentaku entry's JYU list.
                                For X = 1 To 定義.Sentaku(tenaNUM).JYU.numMAX
                                    If tenaJnum = 定義.Sentaku(tenaNUM).JYU.intJnum(X) Then tenaLen += 1
                                Next X
                                TenaDD = IX
                                TenaHH = IY
                                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                                frmTEIAN.Show()
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                VB.MsgBox("確定授業は振替提案できません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")
                            Case Else
                        End Select
                    Case 2  '移動授業確定
                        TeachTeNaMode = 2
                        tenaNUM = 定義.InTeach(tNO).DDHH(IX, IY).intNum(1)
                        tenaJnum = 定義.InTeach2(tNO).DDHH(IX, IY).intJnum(1)
                        tenaKnum = 定義.InTeach(tNO).DDHH(IX, IY).intKnum(1)
                        Select Case 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1)
                            Case 10, 11, 12, 13
                                TenaSJ = 1
                                tenaLen = 0
                                ' Same steps as mode 1; only TeachTeNaMode = 2 differs.
                                For X = 1 To 定義.JUGYO(tenaNUM).JYU.numMAX
                                    If tenaJnum = 定義.JUGYO(tenaNUM).JYU.intJnum(X) Then tenaLen += 1
                                Next X
                                TenaDD = IX
                                TenaHH = IY
                                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                                frmTEIAN.Show()
                            Case 30, 31, 32, 33
                                TenaSJ = 2
                                tenaLen = 0
                                For X = 1 To 定義.Sentaku(tenaNUM).JYU.numMAX
                                    If tenaJnum = 定義.Sentaku(tenaNUM).JYU.intJnum(X) Then tenaLen += 1
                                Next X
                                TenaDD = IX
                                TenaHH = IY
                                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                                frmTEIAN.Show()
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                VB.MsgBox("確定授業は移動提案できません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")
                            Case Else
                        End Select
                    ' Mode 3 removes a regular or Sentaku lesson through TsjOut with mode 1 and
                    ' refuses fixed lessons. All forms are repainted either way.
                    Case 3 '授業を外す
                        Select Case 定義.InTeach2(tNO).DDHH(IX, IY).intHOPT(1)
                            Case 10, 11, 12, 13, 30, 31, 32, 33
                                TsjOut(tNO, IX, IY, 1)
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                '確定授業は外せない 手出し確定できる
                                VB.MsgBox("確定授業は駒はずしできません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")
                            Case Else
                        End Select
                        Call MainAndSub.sfrmPaintALL()
                    Case 4
                        ' Mode 4 passes the cell to TsjTuKaku with mode 1 and then repaints every
                        ' form.
                        TsjTuKaku(tNO, IX, IY, 1)
                        Call MainAndSub.sfrmPaintALL()
                    Case 5
                        ' On an occupied cell, modes 5 and 6 only show guidance. Mode 6 acts only
                        ' on empty cells, in the branch below.
                        VB.MsgBox("上の残り駒をクリックしてください", MsgBoxStyle.OkOnly, "残り駒の駒入れ")
                    Case 6
                        VB.MsgBox("この時限には授業があります", MsgBoxStyle.OkOnly, "禁制の変更ができません")
                    Case Else
                        VB.MsgBox("手直しモードを指定してください", MsgBoxStyle.OkOnly, "手直しモードが未指定です")
                End Select
            Else
                '空きの場合
                Select Case AIgogo.TenaFLG
                    ' On an empty cell, mode 6 toggles the forbidden mark the same way the JyuFLG
                    ' = 0 branch does. Here it repaints frmTeachA instead of calling
                    ' sfrmPaintALLnMe.
                    Case 6
                        '手直しモード回数
                        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                        ItteModosi.sItteT(tNO)
                        Select Case 定義.Teach(tNO).iOPT.iNM(IX, IY)
                            Case 90, 91
                                定義.Teach(tNO).iOPT.iNM(IX, IY) = 定義.gintKihon.iNM(IX, IY)
                                n = 定義.gintKihon.iNM(IX, IY)
                            Case Else
                                定義.Teach(tNO).iOPT.iNM(IX, IY) = 90
                                n = 41
                        End Select


                        Picture1_Paint(Picture1)
                        k = tNO

                        If 定義.gTeachAFLG = 1 Then Call frmTeachA.frmTeachA_Paint(frmTeachA)
                    Case Else


                End Select
            End If
        End If
        ' Clears any error left behind by On Error Resume Next, brings the form to the front, and
        ' releases the reentry guard for the next click.
        Call Err.Clear()
        Call Me.BringToFront()
        isRunning = False

    End Sub
    Public Sub Picture1_Paint(eventSender As System.Object)

        Dim fcol As Integer
        Dim X As Single
        Dim Y As Single
        Dim Jnum As Integer
        Dim i As Integer
        Dim j As Integer

        Dim k As Integer
        Dim LC As Integer '色
        Dim jw As Integer
        Dim m As Integer
        Dim st As String
        Dim x1 As Single
        Dim y1 As Single
        Dim typTeach As TENAOSI.tblTEIAN
        Dim typHyouka As AIgogo.tblHYOUKA
        Dim lnZU As Single
        Dim jcnt As Integer
        lnZU = 2

        ' pX and pY are the sizes of the drawn box: 91% of a column and 82% of a row, taken from
        ' the control's outer size. pXX and pYY are the full cell pitch taken from the client
        ' area, and MouseUp uses them for hit testing. For example, a client width of 560 over 7
        ' days gives pXX = 80.
        pX = (Picture1.Width / 定義.gintDay) * 0.91
        pXX = (Picture1.ClientSize.Width / 定義.gintDay)
        pY = (Picture1.Height / 定義.gintHour) * 0.82
        pYY = (Picture1.ClientSize.Height / 定義.gintHour)
        ' The font size is half the box height divided by 1.333, capped at pX / 4.5. For example,
        ' pY = 60 gives 22.5, but pX = 80 caps it at about 17.8.
        fonSZ = (pY / 2) / 1.333F
        If fonSZ > pX / 4.5F Then fonSZ = pX / 4.5F
        ' fonSZW is half the box height. It is the vertical offset of the second text line and of
        ' the count number.
        fonSZW = (pY / 2)

        Call FandS.ClsP(Picture1)

        Dim g As System.Drawing.Graphics
        ' Everything is drawn into the bitmap in Picture1.Image, and the Refresh at the end shows
        ' it on screen.
        g = System.Drawing.Graphics.FromImage(Picture1.Image)
        Picture1.Font = FandS.CFontSize(Picture1.Font, fonSZ)

        For i = 1 To 定義.gintDay
            ' Each box is inset 5% of the pitch from the left and top of its cell.
            X = (pXX * (i - 1)) + (pXX * 0.05)
            For j = 1 To 定義.gintHour
                Y = (pYY * (j - 1)) + (pYY * 0.05)

                ' Jnum is the index into ClsO for the cell background. Forbidden marks 90/91 map
                ' to 41 and 99 maps to 49, which matches the n values set in MouseUp.
                Jnum = 定義.Teach(tNO).iOPT.iNM(i, j)
                jcnt = 0
                fcol = 定義.InTeach(tNO).DDHH(i, j).intNum(0)
                jw = 0
                Select Case Jnum 'フォントカラー
                    Case 90, 91
                        Jnum = 41
                    Case 99
                        Jnum = 49
                    Case Else

                End Select
                ' In lesson mode, the HOPT value of slot 1 overrides the color. jcnt becomes 1 for
                ' regular lesson kinds and 2 for Sentaku kinds and is passed to sItteModosiTZN; it
                ' stays 0 for cells without these kinds.
                If JyuFLG = 1 Then
                    Select Case 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1)
                        Case 0, 1, 2, 3 '制限なし
                        Case 4 To 9 '制限あり

                        Case 10  '必須
                            Jnum = 2 : jcnt = 1 '色
                        Case 11 To 13  '必須
                            Jnum = 58 : jcnt = 1 '色

                        Case 20 '移動確定
                            Jnum = 6 : jcnt = 1 '色

                        Case 21 To 23 '固定2018

                            Jnum = 62 : jcnt = 1 '色


                        Case 30  '必須
                            Jnum = 3 : jcnt = 2
                        Case 31 To 33  '必須
                            Jnum = 59 : jcnt = 2
                        Case 40 '移動確定
                            Jnum = 4 : jcnt = 2

                        Case 41 To 43 '固定2018

                            Jnum = 60 : jcnt = 2

                        Case 90, 91
                            Jnum = 41
                        Case 99
                            Jnum = 49
                        Case Else
                    End Select

                End If
                ' A one-period record is built for the cell and checked by fWatchJ or fWatchS. The
                ' StatFLG those calls put into typHyouka picks the warning frame further down.
                typTeach.intDDD = i
                typTeach.intDHH = j
                typTeach.intJnum = 定義.InTeach2(tNO).DDHH(i, j).intJnum(1)
                typTeach.intKnum = 定義.InTeach(tNO).DDHH(i, j).intKnum(1)
                typTeach.intNum = 定義.InTeach(tNO).DDHH(i, j).intNum(1)
                typTeach.intLEN = 1
                If 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1) < 29 Then
                    typTeach.intSJ = 1
                    Call AIgogo.fWatchJ(typTeach, typHyouka)
                    ' jw marks the cell for a magenta frame when its lesson is the one currently
                    ' selected, of the kind given by sjFlg.
                    If sjFlg = 1 And intSSJJ = 定義.InTeach(tNO).DDHH(i, j).intNum(1) Then jw = 1
                Else
                    typTeach.intSJ = 2
                    Call AIgogo.fWatchS(typTeach, typHyouka)
                    If sjFlg = 2 And intSSJJ = 定義.InTeach(tNO).DDHH(i, j).intNum(1) Then jw = 1
                End If

                ' The colored background box is drawn first, so the marks and text below go on top
                ' of it.
                Call FandS.PRcaMaker(定義.ClsO(Jnum), g, X, Y, pX, pY)

                If JyuFLG = 1 Then
                    ' Masks are drawn as red strokes: a top-left to bottom-right diagonal for the
                    ' proposal mask, the other diagonal for a teacher mask, and a horizontal
                    ' middle line for a class or lesson mask.
                    If 定義.gintMASK.iNM(0, 0) Then
                        If 定義.gintMASK.iNM(i, j) > 0 Then
                            '可能マスク
                            Call FandS.POLNMaker(g, X, Y, X + pX + 1.333F, Y + pY + 1.333F, RGB(255, 0, 0), lnZU)
                        End If
                    End If

                    ' And binds tighter than Or, so this reads as (global teacher mask and this
                    ' teacher's mask) or a nonzero cell check.
                    If 定義.gintTeachMASK > 0 And 定義.Teach(tNO).optMASK > 0 Or AIgogo.fTeachMASKCheck(定義.InTeach(tNO).DDHH(i, j).intNum(1), 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1), 定義.InTeach(tNO).DDHH(i, j).intKnum(1)) Then
                        Call FandS.POLNMaker(g, X + pX + 1.333F, Y, X, Y + pY + 1.333F, RGB(255, 0, 0), lnZU)
                    End If
                    If AIgogo.fClassMASKCheck(定義.InTeach(tNO).DDHH(i, j).intNum(1), 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1), 定義.InTeach(tNO).DDHH(i, j).intKnum(1)) <> 0 Then
                        Call FandS.POLNMaker(g, X + pX + 1.333F, Y + (pY / 2), X, Y + (pY / 2), RGB(255, 0, 0), lnZU)
                    End If

                    If AIgogo.fLessonMASKCheck(定義.InTeach(tNO).DDHH(i, j).intNum(1), 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1), 定義.InTeach(tNO).DDHH(i, j).intKnum(1)) <> 0 Then
                        Call FandS.POLNMaker(g, X + pX + 1.333F, Y + (pY / 2), X, Y + (pY / 2), RGB(255, 0, 0), lnZU)
                    End If
                End If

                k = 定義.InTeach(tNO).DDHH(i, j).intNum(1)
                ' A positive LC draws a blue frame, but only while gintItteView is above 0.
                LC = sItteModosiTZN(jcnt, k, 0, i, j)

                If JyuFLG = 1 Then

                    If gintItteView > 0 And LC > 0 Then
                        Call FandS.PRLNMaker(g, X, Y, X + pX, Y + pY, RGB(0, 0, 255), lnZU)
                    End If

                    ' When gintJOHOV = 0, StatFLG 4–6 gives a yellow frame and 7–9 a red one.
                    If 定義.gintJOHOV = 0 Then
                        Select Case typHyouka.StatFLG
                            Case 4, 5, 6
                                Call FandS.PRLNMaker(g, X, Y, X + pX, Y + pY, RGB(255, 240, 0), lnZU)
                            Case 7, 8, 9
                                Call FandS.PRLNMaker(g, X, Y, X + pX, Y + pY, RGB(255, 10, 0), lnZU)
                            Case Else
                        End Select

                    End If

                    '合成授業
                    If 定義.InTeach2(tNO).DDHH(i, j).intHOPT(1) > 29 Then

                        m = 定義.InTeach(tNO).DDHH(i, j).intNum(1)
                        k = 定義.InTeach2(tNO).DDHH(i, j).intJnum(1)

                        ' With a color flag of 0 the text is black (OLE 0); otherwise it uses the
                        ' color stored with the item.
                        If 定義.gintSColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Sentaku(m).lngColor)
                        End If
                        st = fstrSSName(CShort(m), 定義.InTeach2(tNO).DDHH(i, j).intJnum(1), CShort(tNO), 0, 0)

                        x1 = X + 1.333F
                        y1 = Y + 1.333F
                        Call FandS.PSTRMaker(x1, y1, Picture1.Font, Picture1.ForeColor, g, st)

                        y1 = Y + fonSZW + 1.333F

                        Call colorSet.picPrnSentakuT(Picture1, m, 定義.InTeach2(tNO).DDHH(i, j).intJnum(1), 4, tNO, 定義.InTeach(tNO).DDHH(i, j).intKnum(1), x1, y1, g)

                    Else
                        m = 定義.InTeach(tNO).DDHH(i, j).intNum(1)

                        x1 = X + 1.333F
                        y1 = Y + 1.333F
                        st = Trim(定義.Lesson(定義.JUGYO(m).CRLT.intL).strName)

                        If 定義.gintLColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(定義.JUGYO(m).CRLT.intL).lngColor)
                        End If

                        Call FandS.PSTRMaker(x1, y1, Picture1.Font, Picture1.ForeColor, g, st)

                        y1 = Y + fonSZW + 1.333F
                        st = Trim(定義.Class_Renamed(定義.JUGYO(m).CRLT.intC).strName)

                        If 定義.gintCColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(定義.JUGYO(m).CRLT.intC).lngColor)
                        End If

                        Call FandS.PSTRMaker(x1, y1, Picture1.Font, Picture1.ForeColor, g, st)
                    End If
                    '複数対応
                    Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    '複数対応

                    '03/15　ダブル表示 開始 ======================================================
                    If fcol > 1 And 定義.gintOPTDBLV = 0 Then
                        Dim wX As Object
                        wX = fonSZ
                        x1 = (pXX * i) - 20 - fonSZW
                        y1 = (pYY * (j - 1)) + fonSZW
                        Picture1.Font = FandS.CFontSize(Picture1.Font, wX * 0.6)
                        ' Str puts a leading space before positive numbers, and Right keeps two
                        ' characters. So 3 gives " 3" and 12 gives "12", and the number lines up
                        ' on the right.
                        Call FandS.PSTRMaker(x1, y1, Picture1.Font, Picture1.ForeColor, g, Microsoft.VisualBasic.Right("  " & VB.Str(fcol), 2))
                        ' The normal size is set back so that the next cell's text is not drawn
                        ' small.
                        Picture1.Font = FandS.CFontSize(Picture1.Font, wX)
                    End If

                    ' gintOPTDBLV = 1 draws black bars along the right and bottom edges and then
                    ' the count, with "*" for counts above 9.
                    If fcol > 1 And 定義.gintOPTDBLV = 1 Then
                        Call FandS.PRFLMaker(g, X + pX, Y, X + pX + 1.333F, Y + pY + 1.333F, RGB(0, 0, 0))
                        Call FandS.PRFLMaker(g, X, Y + pY, X + pX + 1.333F, Y + pY + 1.333F, RGB(0, 0, 0))

                        st = VB.Str(CDbl(Trim(CStr(fcol))))

                        '複数対応
                        If fcol > 9 Then st = "*"

                        x1 = (pXX * i) - 20 - fonSZW
                        y1 = (pYY * (j - 1)) + fonSZW
                        Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Call FandS.PSTRMaker(x1, y1, Picture1.Font, Picture1.ForeColor, g, st)
                    End If
                    '03/15　ダブル表示 終了 ======================================================
                End If

                ' The selected lesson's frame is drawn last, so it stays on top of the other
                ' frames.
                If jw > 0 And JyuFLG = 1 Then
                    Call FandS.PRLNMaker(g, X, Y, X + pX, Y + pY, RGB(255, 0, 240), lnZU)
                End If

            Next j
        Next i

        ' The Graphics object is released before the refresh, which then shows the finished
        ' bitmap.
        g.Dispose()
        Call Picture1.Refresh()

    End Sub
    ''' <summary>
    ''' Clears the sender picture and fills its whole client area with the ClsO color whose index is
    ''' stored in the sender's Tag. The sender is accessed late-bound as Object.
    ''' </summary>
    Private Sub Picture2_Paint(eventSender As System.Object)
        Dim pNHN As Integer = eventSender.Tag
        Call FandS.ClsP(eventSender)
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(eventSender.Image)
        Call FandS.PRcaMaker(定義.ClsO(pNHN), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
        g.Dispose()
    End Sub

End Class
