' Fills a teacher-detail form from the shared Teach record whose number is in lblTeach, then
' redraws the three timetable pictures, and handles the mouse on Picture1. Resize saves the window
' size, recomputes the font size and runs the whole fill again. The sFin flag is false while the
' fill runs, so Resize and the option handler ignore events until it ends. Moving the pointer over
' Picture1 maps it to a day/hour cell, puts a description of the lesson there in a tooltip, and
' repaints when the hovered item changes. Double-clicking a row of the remaining-slot grid copies
' that row into the shared tena fields and opens frmTEIAN, unless the teacher is masked.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmTeachS
    Inherits System.Windows.Forms.Form

    '
    '

    Sub frmTeachS_Paint(ByVal eventSender As System.Object)
        eventSender = Me
        ' Cleared first so that handlers which check sFin ignore the control changes made below,
        ' and set again only at the end.
        sFin = False
        Dim i, j, k, s, x As Integer
        ' Errors in the fill are skipped rather than raised; Err.Clear and On Error GoTo 0 near
        ' the end restore normal handling.
        On Error Resume Next
        Me.SuspendLayout()
        '先生選択
        tNO = Val(lblTeach.Text)
        ' Val gives 0 for empty or non-numeric text. The form closes for teacher 0 when gintUsers
        ' is 1, or for a number past gintTeach; otherwise teacher 0 is shown as unset.
        If (tNO = 0 And gintUsers = 1) Or tNO > gintTeach Then Me.Close() : Exit Sub
        If gintTColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            Command7.Enabled = True
            ' A stored color of 0 gets the same fixed background that is used when teacher
            ' coloring is off, not the value 0 itself.
            If Teach(tNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Command7.Enabled = False
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        End If
        '
        _txtName_0.Text = Trim(Teach(tNO).strName)
        _txtName_1.Text = Trim(Teach(tNO).strName1)
        _txtName_2.Text = Trim(Teach(tNO).strName2)
        ' iLock holds two digits: the tens digit is the lock flag and the ones digit picks the
        ' view. For example, iLock 11 gives Lockflg 1 and JyuFLG 1, and iLock 10 gives Lockflg 1
        ' and JyuFLG 0.
        Lockflg = Int(Teach(tNO).iLock / 10)
        JyuFLG = Teach(tNO).iLock Mod 10
        If tNO = 0 Then
            Me.Text = "先生の詳細（ 未設定 )"
        Else
            ' The title shows whatever value is in i after fTJcheck, followed by "h".
            Call fTJcheck(tNO, j, s, i, k)
            Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & " " & Trim(Str(i)) & "h)"
        End If
        '
        _Text1_0.Text = Trim(Teach(tNO).strZoku4)
        _Text1_2.Text = Trim(Teach(tNO).strZoku2)
        _Text1_3.Text = Trim(Teach(tNO).strZoku6)
        ' The box shows the size of optNJKN, while CheckNJKN below is checked only for values of 1
        ' or more. So optNJKN -3 shows 3 with the box unchecked and Text1JKN disabled.
        Text1JKN.Text = Trim(CStr(Math.Abs(Teach(tNO).optNJKN)))
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
        End If
        '
        '//1日コマ数MAX
        CheckJIKAN.Enabled = False
        ' A positive optMAX is the teacher's own daily limit and its box is editable. Otherwise
        ' the global gintOPTMAX, made positive, is shown greyed out.
        If Teach(tNO).optMAX > 0 Then
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY.Text = Trim(Str(Teach(tNO).optMAX))
            TextDAY.Enabled = True
        Else
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
            TextDAY.Text = Trim(Str(Math.Abs(gintOPTMAX)))
            TextDAY.Enabled = False
        End If
        CheckJIKAN.Enabled = True
        '
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            Frame3.Visible = True
            grdNokori.Visible = True
            Combo1.Visible = False
            Combo2.Visible = False
            Call grdNOKORISET()
            ' Command6 needs ItteCount above 0. Command8 is off when ItteCountMAX is 0 or the
            ' count has reached it. For example, count 2 of max 5 enables both buttons, and count
            ' 5 of max 5 disables Command8.
            If ItteModosi.ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteModosi.ItteCountMAX = 0 Or ItteModosi.ItteCount = ItteModosi.ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If
        Else
            Frame2.Visible = True
            Frame3.Visible = False
            grdNokori.Visible = False
            Combo1.Visible = True
            Combo2.Visible = True
            Command2.Text = "手直しへ"
        End If
        ' Lockflg 1 hides the upper input area, including grdNokori, even in the adjustment view.
        ' The else branch leaves Combo1, Combo2 and grdNokori as the JyuFLG block above set them.
        If Lockflg = 1 Then
            comMODE.Text = "全て表示"
            _txtName_0.Visible = False
            _txtName_1.Visible = False
            _txtName_2.Visible = False
            TextDAY.Visible = False
            CheckJIKAN.Visible = False
            CheckNJKN.Visible = False
            CheckONAJ.Visible = False
            Combo1.Visible = False
            Combo2.Visible = False
            _Text1_0.Visible = False
            _Text1_2.Visible = False
            _Text1_3.Visible = False
            _Check1_0.Visible = False
            _Check1_1.Visible = False
            _Check1_2.Visible = False
            grdNokori.Visible = False

            _Label1_0.Visible = False
            _Label1_1.Visible = False
            _Label1_2.Visible = False
            _Label1_3.Visible = False
            _Label1_4.Visible = False
            _Label1_5.Visible = False
            _Label1_6.Visible = False
            _Label1_7.Visible = False
            _Label2_2.Visible = False
            Text1JKN.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            _txtName_0.Visible = True
            _txtName_1.Visible = True
            _txtName_2.Visible = True
            TextDAY.Visible = True
            CheckJIKAN.Visible = True
            CheckNJKN.Visible = True
            CheckONAJ.Visible = True

            _Text1_0.Visible = True

            _Text1_2.Visible = True
            _Text1_3.Visible = True

            _Check1_0.Visible = True
            _Check1_1.Visible = True
            _Check1_2.Visible = True

            _Label1_0.Visible = True
            _Label1_1.Visible = True
            _Label1_2.Visible = True
            _Label1_3.Visible = True
            _Label1_4.Visible = True
            _Label1_5.Visible = True
            _Label1_6.Visible = True
            _Label1_7.Visible = True
            _Label2_2.Visible = True
            Text1JKN.Visible = True
        End If
        ' Index 0 is "no homeroom" and index s is class s, so intRoom can be used directly as
        ' SelectedIndex. intRoom is reset from the name match on strZoku3, where the last matching
        ' class wins and no match keeps the old value. For example, with 3 classes and class 2
        ' matching, index 2 is selected.
        If gintClass > 0 Then
            Combo1.Items.Clear()
            Combo1.Enabled = False
            Combo1.Items.Insert(0, "担任なし")
            For s = 1 To gintClass
                Combo1.Items.Insert(s, Trim(Class_Renamed(s).strName))
                If Trim(Teach(tNO).strZoku3) = Trim(Class_Renamed(s).strName) Then Teach(tNO).intRoom = s
            Next s
            ' Clamps a stale room number left from a larger class list, so SelectedIndex stays
            ' within the items.
            If Teach(tNO).intRoom > gintClass Then Teach(tNO).intRoom = 0
            Combo1.SelectedIndex = Teach(tNO).intRoom
            Combo1.Enabled = True
        Else
            ' With no classes, a single placeholder item is shown and the combo is locked.
            Combo1.Items.Clear()
            Combo1.Items.Add("＊")
            Combo1.Enabled = False
        End If
        _Check1_0.Enabled = False
        _Check1_1.Enabled = False
        _Check1_2.Enabled = False
        CheckNJKN.Enabled = False
        CheckONAJ.Enabled = False
        ' Exact comparison with no Trim, unlike the name fields above.
        If Teach(tNO).strZoku5 = "非常勤" Then
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optRENZOK = 1 Then
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).opt1JKN = 1 Then
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optNJKN >= 1 Then
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
            Text1JKN.Enabled = True
        Else
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
            Text1JKN.Enabled = False
        End If
        If Teach(tNO).optONAJ >= 1 Then
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        _Check1_0.Enabled = True
        _Check1_1.Enabled = True
        _Check1_2.Enabled = True
        CheckNJKN.Enabled = True
        CheckONAJ.Enabled = True
        ' sComb2Set fills Combo2 from the teacher's strZoku1.
        Call sComb2Set(Combo2, Teach(tNO).strZoku1)
        Err.Clear()
        ' The font size is the smaller of a width-based and a height-based value, so the text fits
        ' both ways. For example, Width 420 with gintDay 5 gives 6300/20/4.2/5 = 15. Height 300
        ' with gintHour 6 gives 4460/20/2.5/6 ≈ 14.87, so fonSZ is about 14.87 and fonSZW about
        ' 15.87.
        fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        fonSZW = fonSZ + 1
        ' The pictures are drawn last, after tNO, JyuFLG and the font sizes are set.
        Call Picture1_Paint(Picture1)
        Call PictY_Paint(PicY)
        Call PictJ_Paint(PicJ)
        Err.Clear()
        On Error GoTo 0
        Me.ResumeLayout(False)
        sFin = True

    End Sub

    Private Sub frmTeachS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Nothing is done before the first fill has finished, or while the window is minimized or
        ' disabled.
        If Not sFin Then Exit Sub
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Or Me.Enabled = False Then Exit Sub
        ' Only a normal-state window saves its size with SaveSetting. A maximized window still
        ' recomputes fonts and refills, but it keeps the saved size.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            ViewSXPic = 15 * Me.Width
            VB.SaveSetting("nordaLixT", "SIZE", "ViewSXPic", ViewSXPic)
            ViewSYPic = 15 * Me.Height
            VB.SaveSetting("nordaLixT", "SIZE", "ViewSYPic", ViewSYPic)
        End If
        fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        fonSZW = fonSZ + 1
        ' The whole form is filled again, not just the pictures.
        Call frmTeachS_Paint(Me)
    End Sub

    Private suggestionOpening As Boolean
    Private myBusy As Boolean
    Private Sub grdNokori_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdNokori.CellMouseDoubleClick
        Dim i As Integer
        On Error Resume Next
        ' A first entry with intNum 0 is taken to mean the teacher has no remaining slots.
        If tNOKORI(0).intNum = 0 Then
            i = MsgBox(Trim(Teach(tNO).strName) & "先生には残り駒がありません", MsgBoxStyle.OkOnly, "残り駒なし")
        Else
            ' suggestionOpening blocks a second double-click while one is being handled. A
            ' RowIndex of -1 (the header) is ignored.
            If suggestionOpening Then Exit Sub
            If e.RowIndex < 0 Then Exit Sub
            suggestionOpening = True
            TeachTeNaMode = 5
            i = e.RowIndex
            ' The clicked row is copied into the shared tena fields, with TenaSJ one above Ktype.
            ' Day and hour are reset to 0.
            TenaSJ = tNOKORI(i).Ktype + 1
            tenaNUM = tNOKORI(i).intNum
            tenaJnum = tNOKORI(i).intJnum
            tenaKnum = tNOKORI(i).intKnum
            tenaLen = tNOKORI(i).intLEN
            TenaDD = 0
            TenaHH = 0
            ' A masked teacher cannot get a suggestion. suggestionOpening is reset before leaving, or later
            ' double-clicks would be ignored.
            If fTeachMASKCheck(tenaNUM, TenaSJ * 20, 0) Then
                i = MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
                suggestionOpening = False
                Exit Sub
            End If
            ' The window is restored before frmTEIAN is shown. The flag is cleared as soon as Show
            ' returns.
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            frmTEIAN.Show()
            Err.Clear()
            suggestionOpening = False
        End If
    End Sub
    Private Sub grdNokori_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Refills the remaining-slot grid.
        Call grdNOKORISET()
    End Sub
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not sFin Then Exit Sub
        ' Only the option that becomes checked copies its Tag into TenaFLG. The unchecked event is
        ' ignored, and so is every event before sFin is set.
        If CBool(eventSender.Checked) Then
            Dim i As Integer
            i = eventSender.Tag
            TenaFLG = i
        End If
    End Sub


    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        ' Dividing the MouseButtons value by &H100000 turns Left into 1, Right into 2 and Middle
        ' into 4.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = CSng(eventArgs.X)
        Dim Y As Single = CSng(eventArgs.Y)
        DwnFlg = 1
    End Sub
    ''' <summary>
    ''' The last class, lesson and room passed to sRendo, so that it runs only when one of them
    ''' changes.
    ''' </summary>
    Private na, nb, mz As Integer
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = CSng(eventArgs.X)
        Dim Y As Single = CSng(eventArgs.Y)
        Dim XX, YY, i, a, b, c, d As Integer
        Dim s, t As Integer
        Dim w As String
        '
        '//ツールチップ
        If myBusy Then Exit Sub
        If pXX <> 0 Then
            If pYY <> 0 Then
                If X >= 0 Then
                    If Y >= 0 Then
                        If pXX <> 0 Then
                            If pYY <> 0 Then
                                myBusy = True
                                ' Cells are pXX by pYY pixels and numbered from 1. For example,
                                ' with pXX 40, X 95 gives Int(2.375)+1 = 3. A pointer past the
                                ' last column or row is clamped to it.
                                XX = Int(X / pXX) + 1
                                YY = Int(Y / pYY) + 1
                                If XX < 0 Then XX = 0
                                If XX > gintDay Then XX = gintDay
                                If YY < 0 Then YY = 0
                                If YY > gintHour Then YY = gintHour
                                If XX > gintDay Or YY > gintHour Then myBusy = False : Exit Sub
                                If XX <= 0 Then myBusy = False : Exit Sub
                                If YY <= 0 Then myBusy = False : Exit Sub
                                Dim ii, ff As Integer
                                ' The previous selection is kept to decide later whether a repaint
                                ' is needed.
                                ii = intSSJJ
                                ff = sjFlg
                                t = tNO
                                '
                                If t > gintTeach Then
                                    ToolTip1.SetToolTip(Picture1, "")
                                    intSSJJ = 0
                                    sjFlg = 0
                                Else
                                    ' intNum(0) counts the entries in the cell. If it is above 1,
                                    ' a suffix naming the others is added; for example, 3 entries
                                    ' add 2.
                                    If InTeach(t).DDHH(XX, YY).intNum(0) > 1 Then
                                        w = "、ほか" & Str(InTeach(t).DDHH(XX, YY).intNum(0) - 1)
                                    Else
                                        w = ""
                                    End If
                                    ' intHOPT(1) picks the case. 0 is an empty cell, whose tooltip
                                    ' warns only when iNM is 90. Other values below 29 are regular
                                    ' JUGYO lessons with sjFlg 1, and 29 or more are Sentaku
                                    ' electives with sjFlg 2.
                                    If InTeach2(t).DDHH(XX, YY).intHOPT(1) = 0 Then
                                        If Teach(t).iOPT.iNM(XX, YY) = 90 Then
                                            ToolTip1.SetToolTip(Picture1, "先制禁制:ここには授業が配置できません")
                                        Else
                                            ToolTip1.SetToolTip(Picture1, "")
                                        End If
                                    ElseIf InTeach2(t).DDHH(XX, YY).intHOPT(1) < 29 Then
                                        a = InTeach(t).DDHH(XX, YY).intNum(1)
                                        intSSJJ = a
                                        sjFlg = 1
                                        c = JUGYO(a).CRLT.intC
                                        b = JUGYO(a).CRLT.intR
                                        d = JUGYO(a).CRLT.intL
                                        t = JUGYO(a).CRLT.intT
                                        s = 0
                                        ToolTip1.SetToolTip(Picture1, "ｸﾗｽ:" & Trim(Class_Renamed(c).strName) & "、科目:" & Trim(Lesson(d).strName) & "、教室:" & Trim(Room(b).strName) & w)

                                    Else
                                        s = InTeach(t).DDHH(XX, YY).intNum(1)
                                        intSSJJ = s
                                        sjFlg = 2
                                        c = Sentaku(s).CRLT(1).intC
                                        b = Sentaku(s).CRLT(1).intR
                                        d = Sentaku(s).CRLT(1).intL
                                        a = 0
                                        ' The first CRLT entry is the default. The loop takes the
                                        ' first entry whose jFlg holds "○" at position intKnum(1)
                                        ' and whose teacher is this one.
                                        For i = 1 To Sentaku(s).intCRLTMAX
                                            If Mid(Sentaku(s).CRLT(i).jFlg, InTeach(t).DDHH(XX, YY).intKnum(1), 1) = "○" And t = Sentaku(s).CRLT(i).intT Then
                                                c = Sentaku(s).CRLT(i).intC
                                                b = Sentaku(s).CRLT(i).intR
                                                d = Sentaku(s).CRLT(i).intL
                                                t = Sentaku(s).CRLT(i).intT
                                                Exit For
                                            End If
                                        Next
                                        ToolTip1.SetToolTip(Picture1, "ｸﾗｽ:" & Trim(Class_Renamed(c).strName) & "、科目:" & Trim(Sentaku(s).strName) & "(" & Trim(Lesson(d).strName) & ")、教室:" & Trim(Room(b).strName) & w)
                                    End If
                                    ' c, d and b are local and start at 0 on every call. So an
                                    ' empty cell passes zeros to sRendo when the cached values
                                    ' differ.
                                    If na <> c Or mz <> d Or nb <> b Then
                                        Call sRendo(c, d, b)
                                        na = c : mz = d : nb = b
                                    End If
                                End If
                                ' The picture is repainted only in the adjustment view, and only
                                ' when the hovered lesson or its kind has changed.
                                If ii <> intSSJJ Or ff <> sjFlg Then
                                    If JyuFLG = 1 Then
                                        Call Picture1_Paint(Picture1)
                                    End If
                                End If
                                System.Windows.Forms.Application.DoEvents() 'Yield
                                myBusy = False
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

#Region "Vpedt"

#End Region '************************ Vpedt *************************

End Class
