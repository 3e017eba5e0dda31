Partial Module FandS
    Public Sub IcnMakeT2(ByRef NIcn As Icon, ByRef DIcn As Bitmap, ByVal Frm As Form)
        Dim IcnW, IcnH As Single
        ' This icon is cloned before the arrows are drawn, so PictIcnDrg shows the plain image and
        ' PictIcnDrg2 shows it with the arrows. The clone rectangle is the cursor size, so DIcn
        ' must be at least that big.
        NIcn = Icon.FromHandle(DIcn.Clone(New Rectangle(0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height), Imaging.PixelFormat.DontCare).GetHicon)

        Dim g As Graphics
        g = Graphics.FromImage(DIcn)
        ' CInt(True) is -1 in VB, so Abs(...) * 2 adds 2 only when a tenth of the cursor width is
        ' zero or less. A 32-pixel cursor gives a 3.2 pen with nothing added.
        Dim p As Pen = New Pen(Brushes.Red, SystemInformation.CursorSize.Width / 10 + Math.Abs(CInt(SystemInformation.CursorSize.Width / 10 <= 0)) * 2)

        p.SetLineCap(Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Round)
        IcnW = SystemInformation.CursorSize.Width / 20 : IcnH = SystemInformation.CursorSize.Height / 20
        Dim LineP1() As PointF = {New PointF(4 * IcnW, IcnH * 16), New PointF(3 * IcnW, IcnH * 10), New PointF(4 * IcnW, IcnH * 4)}
        g.DrawCurve(p, LineP1)
        Dim LineP2() As PointF = {New PointF(16 * IcnW, IcnH * 4), New PointF(IcnW * 17, IcnH * 10), New PointF(IcnW * 16, IcnH * 16)}
        g.DrawCurve(p, LineP2)
        Dim DIcn2 As Icon
        DIcn2 = Icon.FromHandle(DIcn.Clone(New Rectangle(0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height), Imaging.PixelFormat.DontCare).GetHicon)
        PictIcnDrg2 = New Cursor(DIcn2.Handle)

        PictIcnDrg = New Cursor(NIcn.Handle)
        ' The caller's bitmap is disposed here even though it is passed ByRef, so it must not be
        ' used after this call.
        DIcn.Dispose()
    End Sub
    Public Sub ClassPicture1_Paint(ByRef pBox As PictureBox, ByVal cno As Integer, ByVal fonSZ As Single, Optional ByVal JyuFLG As Integer = 0, Optional ByVal sjFlg As Short = 0, Optional ByVal intSSJJ As Integer = 0)

        Dim CB As TENAOSI.tblTEIAN
        Dim HK As AIgogo.tblHYOUKA
        Dim i, j, K, Xi, Yi, od, ss, itteFLG As Integer
        Dim odw As Single  'カレント表示
        Dim x, y, w, h, p, q, HFonSZ, FonM, colorCI, colorFI As Single
        Dim hh As Single

        Dim dd As Object
        Dim sFlg, colorT, NowItte, ItteModosiQ, sHo, OptC As Integer
        Dim strOut As String
        Dim sjctX, sjctY As Single
        Dim Dframe, colorL, ClsPenSize, FonT2 As Single
        Dim pCI, pCF As Color
        colorL = 2 : ClsPenSize = 2
        ' 1.333 converts points to pixels at 96 DPI and is used as the height of one text line.
        ' The second line is drawn one HFonSZ lower.
        HFonSZ = fonSZ * 1.333F

        Dim tdd As System.Drawing.Graphics
        Dim selSize As SizeF

        ' Each cell takes 0.95 of a stride plus a 0.05 margin. With gintDay = 5 the divisor is
        ' 4.8, so a 480-wide box gives w = 100, a stride p = 95 and a drawn width x = 90.
        w = pBox.ClientSize.Width / (gintDay * 0.05 + gintDay * 0.9 + 0.05)
        h = pBox.ClientSize.Height / (gintHour * 0.05 + gintHour * 0.9 + 0.05)
        x = w * 0.9 : p = w * 0.95 : y = h * 0.9 : q = h * 0.95

        Call fandS.ClsP(pBox)
        tdd = Graphics.FromImage(pBox.Image)

        pBox.Font = fandS.CFontSize(pBox.Font, fonSZ)
        For I = 1 To gintDay
            sjctX = p * (I - 1) + p * 0.05
            For J = 1 To gintHour   '表示時限は固定

                sjctY = q * (J - 1) + q * 0.07
                K = Class_Renamed(cno).iOPT.iNM(I, J)
                sFlg = 0 : sHo = 0
                ss = InClass(cno).DDHH(I, J).intNum(0)
                itteFLG = 0
                ' Only when JyuFLG = 1 does the HOPT category replace the picture index K taken
                ' from iOPT. sFlg is 1 for codes 10 to 23, 2 for codes 30 to 43, and 0 otherwise.
                If JyuFLG = 1 Then

                    Select Case InClass2(cno).DDHH(I, J).intHOPT(1)
                        Case 0, 1, 2, 3 '日、小、中、高、特等
                        Case 10            ' 書写
                            K = 2
                            sFlg = 1
                        Case 11, 12, 13   ' 選択　国語　英語　数学
                            K = 58
                            sFlg = 1
                        Case 20             ' 日本語
                            K = 6
                            sFlg = 1
                        Case 21, 22, 23  '中(国語、社会、数学、理科、英語、保健体育、技術、家庭、音楽、美術、道徳、特別活動、総合的な学習の時間 選択
                            K = 62
                            sFlg = 1
                        Case 30             ' 自立活動
                            K = 3
                            sFlg = 2
                        Case 31, 32, 33    ' 選択　書写　図工
                            K = 59
                            sFlg = 2
                        Case 40             ' 自立活動
                            K = 4
                            sFlg = 2
                        Case 41, 42, 43    ' 自立活動
                            K = 60
                            sFlg = 2
                        Case 90, 91               ' 通級　日本語、自立
                            K = 41
                        Case 99            ' その他
                            K = 49
                    End Select
                End If
                CB.intDDD = I
                CB.intDHH = J
                CB.intJnum = InClass2(cno).DDHH(I, J).intJnum(1)
                CB.intKnum = InClass(cno).DDHH(I, J).intKnum(1)     '授業名、教員名のコードにあわせ１コマ目時間数
                CB.intNum = InClass(cno).DDHH(I, J).intNum(1)
                CB.intLEN = 1
                ' A code of exactly 29 takes the fWatchS path here but falls into the lesson
                ' branch when the text is drawn further down.
                If InClass2(cno).DDHH(I, J).intHOPT(1) < 29 Then
                    CB.intSJ = 1
                    ' HK is filled by fWatchJ or fWatchS, and its StatFLG later picks the warning
                    ' frame colour.
                    dd = AIgogo.fWatchJ(CB, HK)
                    If sjFlg = 1 And intSSJJ = InClass(cno).DDHH(I, J).intNum(1) Then
                        itteFLG = 1
                    End If

                Else
                    CB.intSJ = 2
                    dd = AIgogo.fWatchS(CB, HK)
                    If sjFlg = 2 And intSSJJ = InClass(cno).DDHH(I, J).intNum(1) Then
                        itteFLG = 1
                    End If
                End If
                ' Later drawing covers earlier drawing. The picture goes first, then the mask
                ' lines, then the frames and text, and the magenta frame goes last.
                Call PRcaMaker(ClsO(K), tdd, sjctX, sjctY, x, y) '曜日・時限のpictureに記載
                If JyuFLG = 1 Then
                    ' gintMASK.iNM(0, 0) works as an on switch. When this diagonal and the one
                    ' from fTeachMASKCheck are both drawn, they form an X.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(I, J) > 0 Then
                        Call POLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 自立　学校間教員＞４日　TEACH
                    If AIgogo.fTeachMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), InClass(cno).DDHH(I, J).intKnum(1)) Then
                        Call POLNMaker(tdd, sjctX + x, sjctY, sjctX, sjctY + y, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 自立　クラスローテーション２日を超える場合　クラス
                    If gintClassMASK > 0 And Class_Renamed(cno).optMASK > 0 Or AIgogo.fClassMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), 0) Then
                        Call POLNMaker(tdd, sjctX + x, sjctY + y / 2, sjctX, sjctY + y / 2, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 選択、一日の複数授業　レッスン
                    If AIgogo.fLessonMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), 0) Then
                        ' This is the same horizontal midline as the class mask, so the two marks
                        ' cannot be told apart.
                        Call POLNMaker(tdd, sjctX + x, sjctY + y / 2, sjctX, sjctY + y / 2, RGB(255, 0, 0), ClsPenSize)
                    End If
                End If

                ' Only the first-slot code decides the item state, even when ss shows more than
                ' one entry.
                od = InClass(cno).DDHH(I, J).intNum(1)  '１コマ目コードのみで判定
                NowItte = ItteModosi.sItteModosiTZN(sFlg, od, 0, I, J)
                '/// 15時間以上の支援指導　カレントフレーム
                If JyuFLG = 1 Then
                    If ItteModosi.gintItteView > 0 And NowItte > 0 Then
                        Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(0, 0, 255), ClsPenSize)
                    End If
                    If gintJOHOV = 0 Then
                        ' Status 4 to 6 draws a yellow frame and 7 to 9 a red frame over the same
                        ' rectangle as the blue frame, so the later colour covers it.
                        Select Case HK.StatFLG
                            Case 4, 5, 6
                                Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 240, 0), ClsPenSize)
                            Case 7, 8, 9
                                Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 10, 0), ClsPenSize)
                        End Select
                    End If
                    '''自立活動　クラスを表示
                    If InClass2(cno).DDHH(I, J).intHOPT(1) > 29 Then
                        OptC = InClass(cno).DDHH(I, J).intNum(1)
                        If gintSColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Sentaku(OptC).lngColor)
                        End If
                        strOut = MainAndSub.fstrSSName(CShort(OptC), InClass2(cno).DDHH(I, J).intJnum(1), 0, CShort(cno), 0)
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + q * 0.05, pBox.Font, pBox.ForeColor, tdd, strOut)
                        Call colorSet.picPrnSentakuT(pBox, OptC, InClass2(cno).DDHH(I, J).intJnum(1), 1, cno, InClass(cno).DDHH(I, J).intKnum(1), p * (I - 1) + p * 0.1, q * (J - 1) + HFonSZ + q * 0.05, tdd)
                    Else
                        OptC = InClass(cno).DDHH(I, J).intNum(1)
                        If gintLColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(OptC).CRLT.intL).lngColor)
                        End If
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Trim(Lesson(JUGYO(OptC).CRLT.intL).strName))
                        If gintTColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(OptC).CRLT.intT).lngColor)
                        End If
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Trim(Teach(JUGYO(OptC).CRLT.intT).strName))
                    End If
                    pBox.ForeColor = ColorTranslator.FromOle(0)
                    If ss > 1 And gintOPTDBLV = 0 Then
                        ' dd holds the current point size so the font can be shrunk to 60% for the
                        ' count and then rebuilt.
                        dd = pBox.Font.SizeInPoints
                        pBox.Font = fandS.CFontSize(pBox.Font, dd * 0.6)
                        ' Str puts a leading space before positive numbers and Right keeps two
                        ' characters. ss = 7 gives " 7" and ss = 12 gives "12", so counts up to 99
                        ' fit right-aligned.
                        Call PSTRMaker(p * I - 20 - HFonSZ, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Microsoft.VisualBasic.Right("  " & Str(ss), 2))
                        pBox.Font = fandS.CFontSize(pBox.Font, dd)
                    ElseIf ss > 1 And gintOPTDBLV = 1 Then
                        Call PRFLMaker(tdd, sjctX + x, sjctY, sjctX + x + 2, sjctY + y + 2, RGB(0, 0, 0))
                        Call PRFLMaker(tdd, sjctX, sjctY + y, sjctX + x + 2, sjctY + y + 2, RGB(0, 0, 0))
                        ' Only one character is drawn here, so counts above 9 show as "*". The two
                        ' filled strips along the right and bottom edges mark the cell as holding
                        ' several entries.
                        strOut = Str(CDbl(Trim(ss)))
                        If ss > 9 Then
                            strOut = "*"
                        End If
                        pBox.ForeColor = ColorTranslator.FromOle(0)
                        Call PSTRMaker(p * I - 20 - HFonSZ, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, strOut)
                    End If
                End If
                If itteFLG > 0 And JyuFLG = 1 Then
                    Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 0, 240), ClsPenSize)
                End If
            Next
        Next
    End Sub
End Module
