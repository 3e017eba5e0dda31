' Draws the day-by-hour grid for the selected entry Sentaku(SNo) and handles editing of its name
' fields and its grid. Picture1_Paint starts each cell's display code from the entry's own option,
' then lets the options and booked slots of every class, room, lesson and teacher in its CRLT rows
' replace that code before drawing the cell. The name text boxes and the paste handler write edits
' back into Sentaku(SNo), and before changing data they bump TesuCNT, ItteCount and gintUpdateFlg
' and call sItteS or sItteJ. The paste handler sets sFin to False while it works, so
' TextName_Leave returns at once, and sets it back at the end. sSaveRegS and sGetRegS keep the
' form size and grid column widths in the user settings store, using the same scale factors in
' both directions.
Option Strict Off
Option Explicit On
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers run this to repaint. It returns with only the cleared picture when no entry is
    ''' selected, when days or hours are zero, or when the entry has no CRLT rows. Those checks also
    ''' keep the divisions below away from zero.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim j, o, s, x, y, nnn As Integer
        Dim X1, Y1, pw, by As Single
        Dim ix, idayH, z, k As Integer
        Dim PSNGLW As Single

        ' Used only for the outline drawn around the cell whose list position matches JCNO - 6.
        PSNGLW = 2 '枠の太さ

        'エラーの場合無視
        On Error Resume Next

        '初期識別
        If JCNO <= 6 Then
            JCNO = 7
        End If

        '表示スクリーン消去
        ClsP(Picture1)

        'DIBGRAPHICの設定


        If SNo <= 0 Then Exit Sub

        '日数と時数が未設定の場合ははじく
        If gintDay = 0 Or gintHour = 0 Then Exit Sub
        '予定数が未設定の場合ははじく
        If Sentaku(SNo).intCRLTMAX = 0 Then Exit Sub
        Dim G As Graphics = Graphics.FromImage(Picture1.Image)
        ' y and x become the first and last positions in 1..32 whose intJnum value equals the one
        ' at JCNO - 6; the teacher pass later scans jFlg characters y..x. Example: JCNO = 9 with
        ' intJnum(2..4) all holding 5 and no other 5 gives s = 5, y = 2, x = 4.
        s = Sentaku(SNo).JYU.intJnum(JCNO - 6)
        y = 0
        x = 0
        For z = 1 To 32
            If y = 0 And s = Sentaku(SNo).JYU.intJnum(z) Then
                y = z
                Exit For
            End If
        Next
        For z = 32 To 1 Step -1
            If x = 0 And s = Sentaku(SNo).JYU.intJnum(z) Then
                x = z
                Exit For
            End If
        Next

        ' With MouseFlg 0 or 1, sJSSETNOKORI and sfrmPaintALLnMe run first; any other value skips
        ' them and only redraws this picture.
        If MouseFlg = 0 Or MouseFlg = 1 Then
            sJSSETNOKORI()
            sfrmPaintALLnMe(Me)
        End If

        Picture1.Visible = True
        '初期設定  X1は改行時の戻り座標
        pw = Picture1.ClientRectangle.Width / (gintDay + 1)
        pXX = Picture1.ClientRectangle.Width / gintDay * 0.98
        by = Picture1.ClientRectangle.Height / (gintHour + 1)
        pYY = Picture1.ClientRectangle.Height / gintHour * 0.98
        '科目入力
        For j = 1 To gintDay
            X1 = pXX * (j - 1) + pXX * 0.1
            For o = 1 To gintHour
                Y1 = pYY * (o - 1) + pYY * 0.1
                nnn = 0
                ' ix starts as the entry's raw option for this day and hour. The Select turns the
                ' listed option values into display codes; any unlisted value, 0 included, passes
                ' through unchanged.
                ix = Sentaku(SNo).iOPT.iNM(j, o)
                Select Case Sentaku(SNo).iOPT.iNM(j, o)
                    Case 10
                        ix = 1
                    Case 11, 12, 13
                        ix = 1
                    Case 20
                        ix = 6
                    Case 21, 22, 23
                        ix = 62
                    Case 30
                        ix = 3
                    Case 31, 32, 33
                        ix = 59
                    Case 40
                        ix = 4
                    Case 41, 42, 43
                        ix = 60
                    Case 90, 91
                        ix = 41
                    Case 99
                        ix = 49
                End Select

                ' nnn is the 1-based place in the entry's JYU day/hour list that falls on this
                ' cell. It is looked up only when the raw option is below 90 and the mapped code
                ' is nonzero; otherwise it stays 0 and no number is drawn.
                If Sentaku(SNo).iOPT.iNM(j, o) < 90 And ix > 0 And Sentaku(SNo).JYU.numMAX > 0 Then
                    z = Sentaku(SNo).JYU.numMAX
                    For idayH = 1 To z
                        If j = Sentaku(SNo).JYU.intDnum(idayH) _
                                And o = Sentaku(SNo).JYU.intHnum(idayH) Then
                            nnn = idayH
                            Exit For
                        End If
                    Next
                End If

                ' The class, room, lesson and teacher passes run in this order over every CRLT
                ' row, and each can replace ix, so a later row or pass overrides an earlier one.
                ' Here any class whose own option at this slot is 0, 90 or 99 clears ix, and the
                ' class's booked entries can turn code 1 or 9 into 30, 27 or 31.
                z = Sentaku(SNo).intCRLTMAX
                For s = 1 To z
                    Select Case Class_Renamed(Sentaku(SNo).CRLT(s).intC).iOPT.iNM(j, o)
                        Case 0, 90, 99
                            ix = 0 'オプションをクリア
                    End Select
                    ' Slot entries are counted in intNum(0) of InClass, while their options are
                    ' read from InClass2 at the same index 1..count.
                    If InClass(Sentaku(SNo).CRLT(s).intC).DDHH(j, o).intNum(0) > 0 Then
                        Dim intMax As Short = InClass(Sentaku(SNo).CRLT(s).intC).DDHH(j, o).intNum(0)
                        For idayH = 1 To intMax
                            '該当日時数がつまっている場合
                            Select Case InClass2(Sentaku(SNo).CRLT(s).intC).DDHH(j, o).intHOPT(idayH)
                                Case 10, 11, 12, 13
                                Case 20, 21, 22, 23
                                    If ix = 1 Or ix = 9 Then ix = 30
                                Case 30, 31, 32, 33
                                    If ix = 1 Or ix = 9 Then ix = 27
                                Case 40, 41, 42, 43
                                    If ix = 1 Or ix = 9 Then ix = 31
                            End Select
                        Next
                    End If
                Next s
                z = Sentaku(SNo).intCRLTMAX
                For s = 1 To z
                    Select Case Room(Sentaku(SNo).CRLT(s).intR).iOPT.iNM(j, o)
                        Case 0, 90, 99
                            ix = 0 'オプションをクリア
                    End Select
                Next s

                ' Lesson option 0 clears ix; 90, 91 or 99 turn any code from 1 to 49 into 33,
                ' which the teacher pass below handles separately.
                z = Sentaku(SNo).intCRLTMAX
                For s = 1 To z
                    Select Case Lesson(Sentaku(SNo).CRLT(s).intL).iOPT.iNM(j, o)
                        Case 0
                            ix = 0 'オプションをクリア
                        Case 90, 91, 99
                            If ix < 50 And ix > 0 Then ix = 33
                    End Select
                Next s

                ' Only rows whose jFlg has a ○ somewhere in positions y..x take part, and Exit For
                ' stops at the first one so each row applies its teacher once. Teacher option 90,
                ' 91 or 99 sets 41 even when ix was cleared to 0 earlier; the exceptions are 33,
                ' which becomes 49, and 4 or 60, which are kept.
                z = Sentaku(SNo).intCRLTMAX
                For s = 1 To z
                    For k = y To x
                        If Mid(Sentaku(SNo).CRLT(s).jFlg, k, 1) = "○" Then
                            Select Case Teach(Sentaku(SNo).CRLT(s).intT).iOPT.iNM(j, o)
                                Case 0
                                    ix = 0 'オプションをクリア
                                Case 90, 91, 99
                                    If ix = 33 Then '33に変換済み集会の場合
                                        ix = 49 '49（集会＆休み時間）にする
                                    ElseIf ix = 4 Or ix = 60 Then
                                        '休み時間で、NULLの場合は変換されない
                                    Else
                                        ix = 41
                                    End If
                            End Select

                            ' Booked teacher entries promote codes 1, 9 or 33 (and 2 for the 20s
                            ' group) to 2, 26, 27 or 28. A later entry acts only while ix is still
                            ' one of the codes it accepts.
                            If InTeach(Sentaku(SNo).CRLT(s).intT).DDHH(j, o).intNum(0) > 0 Then
                                Dim intMax As Short = InTeach(Sentaku(SNo).CRLT(s).intT).DDHH(j, o).intNum(0)
                                For idayH = 1 To intMax
                                    Select Case InTeach2(Sentaku(SNo).CRLT(s).intT).DDHH(j, o).intHOPT(idayH)
                                        Case 10, 11, 12, 13
                                            If ix = 1 Or ix = 9 Or ix = 33 Then ix = 2
                                        Case 20, 21, 22, 23
                                            If ix = 1 Or ix = 2 Or ix = 9 Or ix = 33 Then ix = 26
                                        Case 30, 31, 32, 33
                                            If ix = 1 Or ix = 9 Or ix = 33 Then ix = 27
                                        Case 40, 41, 42, 43
                                            If ix = 1 Or ix = 9 Or ix = 33 Then ix = 28
                                    End Select
                                Next
                            End If
                            Exit For
                        End If
                    Next k
                Next s

                ' Draws the cell background from the ClsO entry chosen by the final ix, at the
                ' cell origin, with size pw by by.
                PRcaMaker(ClsO(ix), G, X1, Y1, pw, by)

                If nnn > 0 Then
                    Dim tXX, tYY As Single
                    ' Copies are passed so that X1 and Y1 stay the cell origin for the outline
                    ' below, whatever PSTRMaker does with its coordinate arguments.
                    tXX = X1 : tYY = Y1
                    'GRAPHIC STRING　ONのバグ回避 03/02/23
                    PSTRMaker(tXX, tYY, Picture1.Font, Picture1.ForeColor, G, CStr(nnn))
                    ' The cell whose list position equals JCNO - 6 gets an outline of width
                    ' PSNGLW.
                    If JCNO - 6 = nnn Then
                        PRLNMaker(G, X1, Y1, X1 + pw, Y1 + by, RGB(0, 128, 255), PSNGLW)
                    End If
                End If
            Next o
        Next j
        ' The Graphics object draws into Picture1.Image; it is disposed here, and Refresh shows
        ' the finished bitmap.
        G.Dispose()
        Picture1.Visible = True
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' Return commits the edit through TextName_Leave and marks the key handled. Escape first puts
    ''' back the stored name for JNO, so the name comparison in TextName_Leave finds no change and
    ''' the box just closes.
    ''' </summary>
    Private Sub TextName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextName.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return 'IG-XP RETURN KEY
                KeyCode = 0
                TextName_Leave(TextName, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape 'IG-XP ESC KEY
                TextName.Text = Trim(Sentaku(SNo).JName(JNO))
                TextName_Leave(TextName, New System.EventArgs())
            Case &H22 'IG-XP "
                KeyCode = &H27
            Case -32408
                KeyCode = -32410
        End Select

        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Returns at once while sFin is False. Under On Error Resume Next, a failing statement is
    ''' skipped and the next one runs.
    ''' </summary>
    Private Sub TextName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
        Dim z, x, y, SCN As Integer

        If sFin = False Then Exit Sub

        SCN = 0
        'エラーの場合無視
        On Error Resume Next

        ' A JNO past the last row grows intCRLTMAX to JNO and fills the first numMAX jFlg
        ' characters with ○, for rows from the old maximum through JNO. SCN = 1 keeps the name
        ' branch below from recording the change a second time. Example: intCRLTMAX 3, JNO 5 and
        ' numMAX 4 mark positions 1..4 of rows 3, 4 and 5.
        If JNO > Sentaku(SNo).intCRLTMAX Then
            TesuCNT += 1
            ItteCount += 1
            SCN = 1
            gintUpdateFlg = 1
            sItteS(SNo)

            If JNO > Sentaku(SNo).intCRLTMAX Then
                z = Sentaku(SNo).intCRLTMAX
                Sentaku(SNo).intCRLTMAX = JNO
                For y = z To Sentaku(SNo).intCRLTMAX
                    For x = 1 To Sentaku(SNo).JYU.numMAX
                        Mid(Sentaku(SNo).CRLT(y).jFlg, x, 1) = "○"
                    Next x
                Next y
            End If
        End If

        ' Stores the trimmed text, after fstrCRcut, in all three name arrays and shows it in grid
        ' column 1. y = JNO records that this call stored a new name.
        If Trim(TextName.Text) <> Trim(Sentaku(SNo).JName(JNO)) Then
            If SCN = 0 Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                sItteJ(JNO)
            End If
            Sentaku(SNo).JName(JNO) = Trim(fileinout.fstrCRcut((TextName.Text), 0))
            Sentaku(SNo).JName1(JNO) = Trim(fileinout.fstrCRcut((TextName.Text), 0))
            Sentaku(SNo).JName2(JNO) = Trim(fileinout.fstrCRcut((TextName.Text), 0))
            y = JNO
            grdSJyu.Item(1, JNO).Value = Trim(TextName.Text)

        End If
        TextName.Visible = False
        ' The teacher combo opens over grid column 2 of this row only when this call stored a
        ' changed name, the row has no teacher yet and GrdFlg is 0. After the extension loop y
        ' ends one past JNO, so adding a row by itself does not open the combo.
        If Sentaku(SNo).CRLT(JNO).intT = 0 And GrdFlg = 0 And JNO = y Then
            comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Top
            comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Left

            comboT.Visible = True
            ' For rows after the first, the combo is preset to the previous row's teacher when
            ' that value is nonzero.
            If JNO > 1 Then
                If Sentaku(SNo).CRLT(JNO - 1).intT > 0 Then
                    comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO - 1).intT
                End If
            Else
                If Sentaku(SNo).CRLT(JNO).intT > 0 Then
                    comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
                End If
            End If
            comboT.Focus()
        Else
            If GrdFlg = 0 Then grdSJyu.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each size is multiplied by GSngSysFntHRatio and by 15 before saving, the inverse of the
    ''' division in sGetRegS, so a round trip returns the same width. Column 0 is always saved as 0,
    ''' and columns 1 to 38 save their current widths.
    ''' </summary>
    Private Sub sSaveRegS() '20180101
        Dim i As Integer

        SaveSetting("evbeVia", "SSIZE", "MeW", CStr(15 * (Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "MeH", CStr(15 * (Height * GSngSysFntHRatio)))

        SaveSetting("evbeVia", "SSIZE", "COLW00", CStr(15 * 000))

        SaveSetting("evbeVia", "SSIZE", "COLW01", CStr(15 * (grdSJyu.Columns.Item(1).Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "COLW02", CStr(15 * (grdSJyu.Columns.Item(2).Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "COLW03", CStr(15 * (grdSJyu.Columns.Item(3).Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "COLW04", CStr(15 * (grdSJyu.Columns.Item(4).Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "COLW05", CStr(15 * (grdSJyu.Columns.Item(5).Width * GSngSysFntHRatio)))
        SaveSetting("evbeVia", "SSIZE", "COLW06", CStr(15 * (grdSJyu.Columns.Item(6).Width * GSngSysFntHRatio)))
        For i = 7 To 38
            SaveSetting("evbeVia", "SSIZE", "COLW" & Format(i, "00"), CStr(15 * (grdSJyu.Columns.Item(i).Width * GSngSysFntHRatio)))
        Next i
    End Sub
    ''' <summary>
    ''' Reads the values written by sSaveRegS, uses the given defaults when a key is missing, and
    ''' enforces minimum sizes.
    ''' </summary>
    Private Sub sGetRegS() '20180101
        Dim i As Integer

        Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "MeW", CStr(7900))) / GSngSysFntHRatio
        ' A stored width that is too small is replaced. For example, a stored 6000 with ratio 1
        ' gives 400, and since 15 × 400 = 6000 is below 7900, the width becomes 527.
        If 15 * Width < 7900 Then
            Width = 527
        End If

        ' The default is 15 times the current height, so a missing key yields the current height
        ' divided by GSngSysFntHRatio before the minimum check applies.
        Height = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "MeH", CStr(15 * Height))) / GSngSysFntHRatio
        If 15 * Height < (4000 / GSngSysFntHRatio) Then
            Height = 380.0 / GSngSysFntHRatio
        End If

        'カレントの設定

        grdSJyu.Columns.Item(0).Width = Math.Max(grdSJyu.Columns.Item(0).MinimumWidth, 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW00", CStr(000))) / GSngSysFntHRatio)
        ' Column 0 is hidden after its width has been set to at least MinimumWidth.
        grdSJyu.Columns.Item(0).Visible = False
        grdSJyu.Columns.Item(1).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW01", CStr(980))) / GSngSysFntHRatio
        grdSJyu.Columns.Item(2).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW02", CStr(1080))) / GSngSysFntHRatio
        grdSJyu.Columns.Item(3).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW03", CStr(1080))) / GSngSysFntHRatio
        grdSJyu.Columns.Item(4).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW04", CStr(900))) / GSngSysFntHRatio
        grdSJyu.Columns.Item(5).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW05", CStr(900))) / GSngSysFntHRatio
        grdSJyu.Columns.Item(6).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW06", CStr(460))) / GSngSysFntHRatio

        For i = 7 To 38
            grdSJyu.Columns.Item(i).Width = 1 / 15 * CSng(GetSetting("evbeVia", "SSIZE", "COLW" & Format(i, "00"), CStr(250))) / GSngSysFntHRatio
            ' Columns 7 to 38 are clamped: any width outside 23..60 divided by the ratio falls
            ' back to 23 divided by the ratio. With ratio 1, the default 250 reads as about 16.7
            ' and a stored 1200 reads as 80, and both become 23.
            If grdSJyu.Columns.Item(i).Width < 23 / GSngSysFntHRatio Or grdSJyu.Columns.Item(i).Width > 60 / GSngSysFntHRatio Then
                grdSJyu.Columns.Item(i).Width = CInt(23 / GSngSysFntHRatio)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' The result is written back to KeyChar, so a typed double quote (&amp;H22) goes in as an
    ''' apostrophe (&amp;H27). Return becomes Chr(0) and is marked handled, so no character reaches
    ''' the box.
    ''' </summary>
    Private Sub TextRY1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRY1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return 'IG-XP RETURN KEY
                KeyAscii = 0
                TextName_Leave(TextName, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape 'IG-XP ESC KEY
                TextName.Text = Trim(Sentaku(SNo).JName(JNO))
                TextName_Leave(TextName, New System.EventArgs())
            Case &H22 'IG-XP "
                KeyAscii = &H27
            Case -32408
                KeyAscii = -32410
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextRY1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRY1.Leave
        ' A change is detected on the trimmed text, but the untrimmed text is what goes into
        ' strName1, after the counters and sItteS(SNo) are updated. Focus then always moves to
        ' TextRY2.
        If Trim(TextRY1.Text) <> Sentaku(SNo).strName1 Then
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
            sItteS(SNo)
            Sentaku(SNo).strName1 = TextRY1.Text
        End If
        TextRY2.Focus()
    End Sub

    Private Sub TextRY2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRY2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return 'IG-XP RETURN KEY
                KeyAscii = 0
                TextName_Leave(TextName, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape 'IG-XP ESC KEY
                TextName.Text = Trim(Sentaku(SNo).JName(JNO))
                TextName_Leave(TextName, New System.EventArgs())
            Case &H22 'IG-XP "
                KeyAscii = &H27
            Case -32408
                KeyAscii = -32410
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextRY2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRY2.Leave
        ' Works like TextRY1_Leave but for strName2, and does not move focus.
        If Trim(TextRY2.Text) <> Sentaku(SNo).strName2 Then
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
            sItteS(SNo)
            Sentaku(SNo).strName2 = TextRY2.Text
        End If
    End Sub

    ''' <summary>
    ''' Records the change and calls komaCHK.sOutS before touching any data. It then walks every
    ''' selected cell and copies grid values into Sentaku(SNo), checking teacher, lesson, class and
    ''' room text against their combo lists.
    ''' </summary>
    Private Sub grdSJyu_Pasted() Handles grdSJyu.Pasted

        Dim x, W1 As Integer
        Dim strPASTE As String
        Dim addC, addL, addR, addT, addTanni, max50 As Boolean
        addC = False : addL = False : addR = False : addT = False
        addTanni = False : max50 = False
        strPASTE = ""

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        sItteS(SNo) '０なので選択授業は戻さない
        komaCHK.sOutS(SNo, 0)

        ' Keeps TextName_Leave from acting while the grid changes; each early Exit Sub below sets
        ' sFin back first.
        sFin = False
        ' Only 50 data rows fit. A paste that grows the grid past 52 rows is cut to 51, which
        ' drops every pasted row from 51 on, and then one empty row is added back. Example: 60
        ' rows become 52, and intCRLTMAX ends as 52 - 2 = 50.
        If grdSJyu.RowCount > 52 Then
            max50 = True
            grdSJyu.RowCount = 51
            grdSJyu.RowCount = 52
        End If

        If grdSJyu.SelectedCells Is Nothing Then sFin = True : Exit Sub
        If grdSJyu.SelectedCells.Count <= 0 Then sFin = True : Exit Sub
        For Each cel As DataGridViewCell In grdSJyu.SelectedCells
            W1 = cel.ColumnIndex
            JNO = cel.RowIndex
            ' A selected row past intCRLTMAX extends it as in TextName_Leave; rows at or beyond
            ' CRLT.Length are then skipped.
            If JNO > Sentaku(SNo).intCRLTMAX Then
                Dim y1 As Integer
                Dim z1 As Integer
                z1 = Sentaku(SNo).intCRLTMAX
                Sentaku(SNo).intCRLTMAX = JNO
                For y1 = z1 To Sentaku(SNo).intCRLTMAX
                    For x = 1 To Sentaku(SNo).JYU.numMAX
                        Mid(Sentaku(SNo).CRLT(y1).jFlg, x, 1) = "○"
                    Next x
                Next y1
            End If
            If Sentaku(SNo).CRLT.Length > JNO Then
                ' Column 1 stores the name, padded or cut to 16 characters, in all three name
                ' arrays. Columns 2 to 5 accept only text found in the matching combo list and
                ' store its index as intT, intL, intC or intR; any other text clears the cell and
                ' sets a flag for the warning. Column 6 is left as is, and columns 7 and up are
                ' cleared.
                Select Case W1
                    Case 1
                        Sentaku(SNo).JName(JNO) = LSet(Trim(grdSJyu.Item(W1, JNO).Value), 16)
                        Sentaku(SNo).JName1(JNO) = LSet(Trim(grdSJyu.Item(W1, JNO).Value), 16)
                        Sentaku(SNo).JName2(JNO) = LSet(Trim(grdSJyu.Item(W1, JNO).Value), 16)
                    Case 2
                        If comboT.Items.Contains(CStr(grdSJyu.Item(W1, JNO).Value)) Then
                            comboT.SelectedIndex = comboT.Items.IndexOf(CStr(grdSJyu.Item(W1, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intT = comboT.SelectedIndex
                        Else
                            addT = True
                            grdSJyu.Item(W1, JNO).Value = ""
                        End If

                    Case 3
                        If comboL.Items.Contains(CStr(grdSJyu.Item(W1, JNO).Value)) Then
                            comboL.SelectedIndex = comboL.Items.IndexOf(CStr(grdSJyu.Item(W1, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex
                        Else
                            addL = True
                            grdSJyu.Item(W1, JNO).Value = ""
                        End If
                    Case 4
                        If comboC.Items.Contains(CStr(grdSJyu.Item(W1, JNO).Value)) Then
                            comboC.SelectedIndex = comboC.Items.IndexOf(CStr(grdSJyu.Item(W1, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intC = comboC.SelectedIndex
                        Else
                            addC = True
                            grdSJyu.Item(W1, JNO).Value = ""
                        End If

                    Case 5
                        If comboR.Items.Contains(CStr(grdSJyu.Item(W1, JNO).Value)) Then
                            comboR.SelectedIndex = comboR.Items.IndexOf(CStr(grdSJyu.Item(W1, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
                        Else
                            addR = True
                            grdSJyu.Item(W1, JNO).Value = ""
                        End If
                    Case 6
                    Case Is >= 7
                        grdSJyu.Item(W1, JNO).Value = ""
                End Select
            End If
        Next
        ' Lists each rejected category followed by a separator, then Remove drops the last
        ' separator before the closing text is added.
        If addC = True Or addL = True Or addT = True Or addR = True Or addTanni = True Then
            strPASTE = "クリップボードの中に、現在の設定にはない　"
            If addC = True Then strPASTE += ("クラス・")
            If addR = True Then strPASTE += ("教室・")
            If addL = True Then strPASTE += ("科目・")
            If addT = True Then strPASTE += ("先生・")
            If addTanni = True Then strPASTE += ("単位数・")
            strPASTE = strPASTE.Remove(strPASTE.Length - 1, 1) & "　がありました。" & Chr(13) & Chr(10) & "一部の貼り付けが反映されませんでした。"
            MsgBox(strPASTE, MsgBoxStyle.OkOnly, "ミライのＡＩ時間割 2019 Pro 体験版　")
        End If
        If max50 = True Then
            strPASTE = "貼り付け元のデータが大きすぎます。50項目を超えるデータは選択授業に登録できません。" & Chr(13) & Chr(10) & "50項目を超えるデータは反映されませんでした。"
            MsgBox(strPASTE, MsgBoxStyle.OkOnly, "ミライのＡＩ時間割 2019 Pro 体験版　")
        End If

        ' intCRLTMAX is reset from the grid's row count, replacing the extensions made in the
        ' loop, before sJSSETALL(False) and grdSJyu_ALL run. sFin is restored before the final
        ' sfrmPaintALL.
        Sentaku(SNo).intCRLTMAX = grdSJyu.RowCount - 2
        sJSSETALL(False)
        grdSJyu_ALL()
        sFin = True

        sfrmPaintALL()

    End Sub
End Class
