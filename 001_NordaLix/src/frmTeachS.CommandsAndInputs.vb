' Event handlers for a form that edits one teacher's settings, the entry Teach(tNO), where tNO is
' the current teacher number. Each accepted edit adds one to TesuCNT and ItteCount and calls
' sItteT(tNO) before it overwrites the field, and then repaints through sfrmPaintALL or
' Picture1_Paint. The sFin flag is set False while navigation repaints the form, so the change
' handlers that check it ignore the control updates this causes. The display mode is held in
' Lockflg (upper part hidden) and JyuFLG (adjust view), and both are written back as
' Teach(tNO).iLock = Lockflg * 10 + JyuFLG.
Option Strict Off
Option Explicit On
Partial Friend Class frmTeachS
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The minus and plus buttons share this handler, and the button's Tag picks the direction. The
	''' font size is kept between 3 and 15, and then columns 1 to 6 are scaled by the ratio of the
	''' new size to the old one; column 0 is not scaled.
	''' </summary>
	Private Sub Command9_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        ' Tag 0 shrinks the font and Tag 1 enlarges it. With Option Strict Off, the Tag is
        ' converted to an Integer implicitly.
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        ' Keeps the old size as the divisor for the column scaling below.
        i = ViewNFont
        Select Case Index
            Case 0  '-
                If ViewNFont > 3 Then
                    ViewNFont = ViewNFont - 1
                Else
                    ViewNFont = 3
                End If
            Case 1  '+
                If ViewNFont < 15 Then
                    ViewNFont = ViewNFont + 1
                Else
                    ViewNFont = 15
                End If
        End Select
        ' Stored under the registry settings for nordaLixT so the size survives a restart.
        SaveSetting("nordaLixT", "SIZE", "ViewNFont", CStr(ViewNFont))
        ' Scaling example: going from size 10 to 11 turns a 100-pixel column into 100 * 11 / 10 =
        ' 110. At either limit the size does not change, so the ratio is 1 and the widths stay as
        ' they are.
        grdNokori.Font = FandS.CFontSize(grdNokori.Font, ViewNFont)
        With grdNokori
            .Columns(1).Width = .Columns(1).Width * ViewNFont / i
            .Columns(2).Width = .Columns(2).Width * ViewNFont / i
            .Columns(3).Width = .Columns(3).Width * ViewNFont / i
            .Columns(4).Width = .Columns(4).Width * ViewNFont / i
            .Columns(5).Width = .Columns(5).Width * ViewNFont / i
            .Columns(6).Width = .Columns(6).Width * ViewNFont / i
        End With
        ' Row height follows the new font size. The settings are then saved and the grid is
        ' refilled.
        FandS.DGVRowH(grdNokori, ViewNFont)
        sSaveRegS()
        grdNOKORISET()
    End Sub

	''' <summary>
	''' Saves the settings whenever the form closes, whether by Command1, by navigation or by the
	''' window frame.
	''' </summary>
	Private Sub frmTeachS_FormClosing(eventSender As Object, _
	                                  eventArgs As FormClosingEventArgs) _
	        Handles Me.FormClosing
        sSaveRegS()
	End Sub

	Private Sub grdNokori_Leave(eventSender As Object, _
	                            eventArgs As System.EventArgs)
        sSaveRegS()
	End Sub

	Private Sub PicJ_MouseDown(eventSender As Object, _
	                           eventArgs As System.Windows.Forms.MouseEventArgs) _
	        Handles PicJ.MouseDown
        ' Dividing MouseButtons by &H100000 gives 1 for the left button and 2 for the right.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        ' Only a press inside the picture's height arms iMBDown. PicJ_MouseUp acts only if this
        ' flag is set, so a drag that starts outside does nothing.
        If y >= 0 And y <= PicJ.Height Then iMBDown = 1
    End Sub

    Private Sub PicJ_MouseUp(eventSender As Object, _
                             eventArgs As System.Windows.Forms.MouseEventArgs) _
            Handles PicJ.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim iX, iY As Integer
        ' A right-button release returns before iMBDown is cleared, so the flag from the press
        ' stays set.
        If Button = 2 Then Exit Sub
        If Button = 1 Then
            iX = 0
            If y >= 0 And y <= PicJ.Height And iMBDown = 1 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteT(tNO)
                ' Maps the y position to a 1-based period band. With Height 120 and gintHour 6
                ' each band is 20, so y=45 gives Int(44/20)+1 = 3, and y=0 gives Int(-0.05)+1 = 0,
                ' which the next line raises to 1.
                iY = Int((y - 1) / (PicJ.Height / gintHour)) + 1
                If iY < 1 Then iY = 1
                sKinseiCHGH(tNO, iY)
            End If
        End If
        ' Cleared on every left or other non-right release, so each toggle needs a new press.
        iMBDown = 0
        sfrmPaintALL()
        Me.BringToFront()
    End Sub

    Private Sub PicY_MouseDown(eventSender As Object, _
                               eventArgs As System.Windows.Forms.MouseEventArgs) _
            Handles PicY.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        ' Same arming rule as PicJ, but it tests the x position against the width, because this
        ' picture lays out days across.
        If x >= 0 And x <= PicY.Width Then iMBDown = 1
    End Sub

    Private Sub PicY_MouseUp(eventSender As Object, _
                             eventArgs As System.Windows.Forms.MouseEventArgs) _
            Handles PicY.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim iX, iY As Integer
        If Button = 2 Then Exit Sub
        If Button = 1 Then
            iX = 0
            If x >= 0 And x <= PicY.Width And iMBDown = 1 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteT(tNO)
                ' Same mapping on the x axis with gintDay bands. For example, Width 250 with 5
                ' days gives bands of 50, so x=130 lands in day 3.
                iY = Int((x - 1) / (PicY.Width / gintDay)) + 1
                If iY < 1 Then iY = 1
                sKinseiCHGY(tNO, iY)
            End If
        End If
        iMBDown = 0
        sfrmPaintALL()
        Me.BringToFront()
    End Sub

    Private Sub Text1JKN_KeyPress(eventSender As Object, _
                                  eventArgs As System.Windows.Forms.KeyPressEventArgs) _
            Handles Text1JKN.KeyPress
        ' Enter runs the same validation as leaving the box. Esc puts back the stored value and
        ' moves focus away. Either key is then swallowed by setting KeyChar to Chr(0) and Handled.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Text1JKN_Leave(Text1JKN, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' Str puts a leading space before a positive number. The value is shown as an absolute
            ' value, so a negative stored value appears without its sign.
            Text1JKN.Text = Str(Math.Abs(Teach(tNO).optNJKN))
            KeyAscii = 0
            CheckNJKN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handles Leave and is also called on Enter; the sFin guard keeps it quiet during
    ''' repaint. The accepted range is 1 to
    ''' gintHour - 1, stricter than TextDAY: with 6 periods, 1 to 5. Like TextDAY, a changed value
    ''' bumps TesuCNT and calls sItteT.
    ''' </summary>
    Private Sub Text1JKN_Leave(eventSender As Object, _
                               eventArgs As System.EventArgs) _
            Handles Text1JKN.Leave
        ' Once the value is accepted, the form repaints even when nothing changed, whereas
        ' TextDAY_Leave exits early on an unchanged value.
        If sFin = False Then Exit Sub
        ' Converts full-width digits to half-width so that IsNumeric accepts them.
        Text1JKN.Text = StrConv(Text1JKN.Text, VbStrConv.Narrow)
        If IsNumeric(Text1JKN.Text) Then
            If Val(Text1JKN.Text) > 0 And Val(Text1JKN.Text) < gintHour Then
                If Teach(tNO).optNJKN <> Val(Text1JKN.Text) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteT(tNO)
                    Teach(tNO).optNJKN = Val(Text1JKN.Text)
                End If
            Else
                MsgBox("時限数は１日の時限数より少ない範囲で指定してください", , "入力エラー")
                ' On an out-of-range value the text is selected for correction and the stored
                ' value is left unchanged.
                Text_Sel(Text1JKN) : Exit Sub
            End If
        Else
            MsgBox("半角数字で入力してください", , "入力エラー")
            Text_Sel(Text1JKN) : Exit Sub
        End If
        If Visible = True Then
            sfrmPaintALLnMe(Me)
        End If
    End Sub

    Private Sub TextDAY_KeyPress(eventSender As Object, _
                                 eventArgs As System.Windows.Forms.KeyPressEventArgs) _
            Handles TextDAY.KeyPress
        ' Same key handling as Text1JKN_KeyPress, except Esc restores optMAX and moves focus to
        ' CheckJIKAN.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextDAY_Leave(TextDAY, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            TextDAY.Text = Str(Math.Abs(Teach(tNO).optMAX))
            KeyAscii = 0
            CheckJIKAN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the limit box. The accepted range is 1 to gintHour inclusive, so with 6 periods a
    ''' value of 6 is accepted.
    ''' </summary>
    Private Sub TextDAY_Leave(eventSender As Object, _
                              eventArgs As System.EventArgs) _
            Handles TextDAY.Leave
        ' This guard checks Enabled rather than sFin, so a disabled box never validates, even when
        ' Enter calls this handler.
        If TextDAY.Enabled = False Then Exit Sub
        TextDAY.Text = StrConv(TextDAY.Text, VbStrConv.Narrow)
        If IsNumeric(TextDAY.Text) Then
            If Val(TextDAY.Text) > 0 And Val(TextDAY.Text) <= gintHour Then
                If Teach(tNO).optMAX <> Val(TextDAY.Text) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteT(tNO)
                    Teach(tNO).optMAX = Val(TextDAY.Text)
                Else
                    ' An unchanged value leaves without a repaint.
                    Exit Sub
                End If
            Else
                MsgBox("時限数は１～一日の時限数までの範囲で指定してください", , "入力エラー")
                Text_Sel(TextDAY) : Exit Sub
            End If
        Else
            MsgBox("数字で入力してください", , "入力エラー")
            Text_Sel(TextDAY) : Exit Sub
        End If
        If Visible = True Then
            sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Changes the teacher's homeroom class to the selected index. Both the old class and the new
    ''' class are recorded through sItteC and get sTanninSet, and then the user is asked whether the
    ''' homeroom-linked lessons should follow the change.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(eventSender As Object, _
                                            eventArgs As System.EventArgs) _
            Handles Combo1.SelectedIndexChanged
        Dim I As Int16
        Dim j As Integer
        If Not sFin Then
            Exit Sub
        End If
        ' tNO 0 means no teacher is loaded, so the change is ignored.
        If tNO <> 0 Then
            If Teach(tNO).intRoom <> Combo1.SelectedIndex Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteT(tNO)
                ' The new class is recorded before the old one and is recorded again after intRoom
                ' is updated.
                sItteC(Combo1.SelectedIndex)
                If Teach(tNO).intRoom > 0 And Teach(tNO).intRoom <= gintClass Then
                    sItteC(Teach(tNO).intRoom)
                    I = Teach(tNO).intRoom
                End If
                Teach(tNO).intRoom = Combo1.SelectedIndex
                ' The class name is copied into strZoku3 so the teacher record carries the class
                ' name as text alongside the index.
                Teach(tNO).strZoku3 = Trim(Class_Renamed(Teach(tNO).intRoom).strName)
                sItteC(Teach(tNO).intRoom)
                sTanninSet(I)
                j = Teach(tNO).intRoom
                sTanninSet(j)
                If MsgBox("LHRや道徳などの担任の授業設定を変更しますか？" _
                         & Chr(13) & _
                         "ＬＨＲ、学活、道徳、総合、総合的学習、課題研究" _
                         & "が変更対象です。" & Chr(13) & _
                         "元担任クラスの授業の先生欄が「未設定」になる場合がある" _
                         & "ので、担任の変更がすべて終わったら「未設定チェック」を行" _
                         & "ってください", MsgBoxStyle.YesNo, "登録済み授業の自動変更") = MsgBoxResult.Yes Then
                    sSJTanninCHG(tNO, I, Teach(tNO).intRoom)
                    sJSSETALL(False)
                End If
                sfrmPaintALL()
            End If
        End If
    End Sub

    Private Sub Combo2_KeyPress(eventSender As Object, _
                                eventArgs As System.Windows.Forms.KeyPressEventArgs) _
            Handles Combo2.KeyPress
        ' Enter in this combo moves focus to _Text1_2 and is swallowed. All other keys pass
        ' through.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text1_2.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Combo2_SelectedIndexChanged(eventSender As Object, _
                                            eventArgs As System.EventArgs) _
            Handles Combo2.SelectedIndexChanged
        If sFin = False Then Exit Sub
        If tNO = 0 Then Exit Sub
        ' Compares by text, so reselecting the same entry records nothing.
        If Teach(tNO).strZoku1 <> Combo2.Text Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteT(tNO)
            Teach(tNO).strZoku1 = Combo2.Text
        End If
    End Sub

    Private Sub Command1_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command1.Click
        ' Close errors are ignored. The FormClosing handler still saves the settings.
        On Error Resume Next
        Close()
    End Sub

    ''' <summary>
    ''' Toggles JyuFLG. The button caption names the view that the next click will switch to.
    ''' </summary>
    Private Sub Command2_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command2.Click
        If JyuFLG = 0 Then
            Command2.Text = "設定へ"
            JyuFLG = 1
            Teach(tNO).iLock = Lockflg * 10 + JyuFLG
            Frame2.Visible = False
            Frame3.Visible = True
            ' When the upper part is hidden (Lockflg 1), the grid and combos are left as they are,
            ' because comMODE_Click hid them and will restore them by JyuFLG.
            If Lockflg = 0 Then
                Combo1.Visible = False
                Combo2.Visible = False
                grdNokori.Visible = True
                grdNOKORISET()
            End If
            Picture1_Paint(Picture1)
        Else
            Command2.Text = "手直しへ"
            JyuFLG = 0
            Teach(tNO).iLock = Lockflg * 10 + JyuFLG
            Frame2.Visible = True
            If Lockflg = 1 Then
            Else
                Frame2.Visible = True
                Combo1.Visible = True
                Combo2.Visible = True
            End If
            grdNokori.Visible = False
            Frame3.Visible = False
            Picture1_Paint(Picture1)
        End If
    End Sub

    ''' <summary>
    ''' The Tag picks the action: 0 copies this teacher's iNM table, 1 pastes it, 2 sets every slot
    ''' to 90, and 3 resets the table to gintKihon. Every action except copy records the edit first
    ''' and then repaints, including frmTeachA when gTeachAFLG is 1.
    ''' </summary>
    Private Sub Command3_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs)
        ' 複写ボタン
        Dim I, j, i0 As Integer
        Dim element As Object = eventSender
        Dim Index As Integer = element.Tag
        Select Case Index
            Case 0  '複写
                ' The copy is kept in popupDEF1 so that it can be pasted into another teacher
                ' later. pT1416FLG = 1 marks that a copy exists.
                popupDEF1.pT1416FLG = 1
                ' Clone gives an independent array, so later edits to this teacher do not change
                ' the stored copy.
                popupDEF1.pT1416.iNM = Teach(tNO).iOPT.iNM.Clone
            Case 1  '貼付け
                If popupDEF1.pT1416FLG <> 1 Then
                    MsgBox("複写元の先生で［複写］ボタンをクリックしてから貼付を行ってください", MsgBoxStyle.Information, "複写が行われていません")
                Else
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteT(tNO)
                    ' Cloning again lets the same copy be pasted into several teachers without
                    ' them sharing one array.
                    Teach(tNO).iOPT.iNM = popupDEF1.pT1416.iNM.Clone
                    Picture1_Paint(Picture1)
                    j = tNO
                    If gTeachAFLG = 1 Then frmTeachA.frmTeachA_Paint(frmTeachA)
                End If
            Case 2
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteT(tNO)
                For I = 1 To gintDay
                    For i0 = 1 To gintHour
                        ' Every slot gets 90. Slots with a lesson in InTeach (intNum(0) > 0) are
                        ' also passed to TsjOut with 2.
                        If InTeach(tNO).DDHH(I, i0).intNum(0) > 0 Then
                            Teach(tNO).iOPT.iNM(I, i0) = 90
                            '授業が入っているときは「授業変更不可」
                            TsjOut(tNO, I, i0, 2)
                        Else
                            Teach(tNO).iOPT.iNM(I, i0) = 90
                        End If
                    Next i0
                Next I
                Picture1_Paint(Picture1)
                j = tNO
                If gTeachAFLG = 1 Then frmTeachA.frmTeachA_Paint(frmTeachA)
            Case 3  '標準に表示（初期化）
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteT(tNO)
                For I = 1 To gintDay
                    For i0 = 1 To gintHour
                        Teach(tNO).iOPT.iNM(I, i0) = gintKihon.iNM(I, i0)
                    Next i0
                Next I
                Picture1_Paint(Picture1)
                j = tNO
                If gTeachAFLG = 1 Then frmTeachA.frmTeachA_Paint(frmTeachA)
        End Select
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Moves to the next teacher. Past the last one, it offers to add a new teacher or wraps to 1.
    ''' If another open frmTeachS already shows the target teacher, that window is brought forward
    ''' and this one closes.
    ''' </summary>
    Private Sub Command4_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command4.Click
        On Error Resume Next
        Dim K As Integer
        Dim Frm As Object
        ' The current display mode is carried over, so the next teacher opens in the same view.
        K = Teach(tNO).iLock

        tNO = tNO + 1
        intSSJJ = 0 : sjFlg = 0
        If tNO > gintTeach Then
            Select Case MsgBox("新しい先生を追加しますか", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "次の先生")
                Case MsgBoxResult.Yes
                    ' Adds a teacher through frmTeachA. The new teacher starts with the full view,
                    ' with the upper part shown and settings mode on, so every upper control is
                    ' made visible.
                    frmTeachA.Command2_Click(Nothing, New System.EventArgs())
                    JyuFLG = 0 : Lockflg = 0 : Teach(tNO).iLock = Lockflg * 10 + JyuFLG
                    comMODE.Text = "上部を隠す"
                    _txtName_0.Visible = True
                    _txtName_1.Visible = True
                    _txtName_2.Visible = True
                    TextDAY.Visible = True
                    CheckJIKAN.Visible = True
                    CheckNJKN.Visible = True
                    CheckONAJ.Visible = True
                    _Check1_0.Visible = True
                    _Check1_1.Visible = True
                    Combo1.Visible = True
                    Combo2.Visible = True
                    Combo2.Enabled = True
                    _Text1_0.Visible = True
                    _Text1_2.Visible = True
                    Frame2.Visible = True
                    grdNokori.Visible = False
                    Frame3.Visible = False
                    _Label1_0.Visible = True
                    _Label1_1.Visible = True
                    _Label1_2.Visible = True
                    _Label1_3.Visible = True
                    _Label1_4.Visible = True
                    _Label1_5.Visible = True
                    _Label2_2.Visible = True
                    _txtName_0.Focus()
                Case Else
                    tNO = 1
            End Select
        End If

        Teach(tNO).iLock = K


        For Each Frm In mdi2019.MdiChildren
            ' Frm is late-bound (Object), so Name and LblTeach are resolved at run time. This
            ' works only because Option Strict is Off.
            If Frm.Name = "frmTeachS" AndAlso Frm IsNot Me Then
                ' A window whose label is beyond gintTeach also matches and is reused.
                If Val(Frm.LblTeach.Text) = tNO Or Val(Frm.LblTeach.Text) > gintTeach Then
                    Frm.Show()
                    Frm.WindowState = FormWindowState.Normal
                    Frm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next Frm

        lblTeach.Text = Str(tNO)
        ' With sFin False during the repaint, the SelectedIndexChanged and Text1JKN_Leave handlers
        ' ignore the control updates the repaint makes.
        Err.Clear() : sFin = False
        frmTeachS_Paint(Me)
        sFin = True
    End Sub

    ''' <summary>
    ''' Moves to the previous teacher and wraps from 1 to gintTeach. Otherwise it works like
    ''' Command4, without the add-teacher prompt.
    ''' </summary>
    Private Sub Command5_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command5.Click
        Dim K As Integer
        Dim Frm As Object
        K = Teach(tNO).iLock
        tNO = tNO - 1


        intSSJJ = 0 : sjFlg = 0
        If tNO <= 0 Then
            tNO = gintTeach
        End If

        ' From here on, errors are ignored. This covers the iLock write and the late-bound window
        ' search.
        On Error Resume Next
        Teach(tNO).iLock = K

        For Each Frm In mdi2019.MdiChildren
            If Frm.Name = "frmTeachS" AndAlso Frm IsNot Me Then
                If Val(Frm.LblTeach.Text) = tNO Then
                    Frm.Show()
                    Frm.WindowState = FormWindowState.Normal
                    Frm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next Frm
        lblTeach.Text = Str(tNO) : sFin = False
        frmTeachS_Paint(Me)
        sFin = True
    End Sub


    Private Sub Command6_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command6.Click
        ' The Static flag keeps a second click from starting sItteModosi while a run is in
        ' progress. gintDAME > 0 blocks the button completely.
        Static isRunning As Boolean
        If isRunning = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
        sItteModosi()
        isRunning = False
    End Sub

    Private Sub Command7_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command7.Click
        Dim lngColor As Integer
        ' lngColor starts at 0. The teacher is only marked changed when the value left after
        ' comColorSetl differs from the stored color.
        Call comColorSetl(lngColor)
        If lngColor <> Teach(tNO).lngColor Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteT(tNO)
            Teach(tNO).lngColor = lngColor
            ' The whole application is repainted only while Command6 is disabled. Otherwise only
            ' this form's controls below are updated.
            If Command6.Enabled = False Then
                sfrmPaintALL()
                Me.BringToFront()
            End If
        End If
        _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
        _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
        _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
        ' A stored color of 0 is shown in Picture3 with the fixed OLE value below instead of
        ' itself.
        If Teach(tNO).lngColor = 0 Then
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633#)
        Else
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
        End If
        Dim i0 As Integer = tNO
        If gTeachAFLG = 1 Then frmTeachA.frmTeachA_Paint(frmTeachA)
        Me.BringToFront()
    End Sub

    Private Sub Command8_Click(eventSender As System.Object, _
                               eventArgs As System.EventArgs) _
            Handles Command8.Click
        ' Same guard as Command6, around sItteModosiUndo.
        Static isRunning As Boolean
        If isRunning = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
        sItteModosiUndo()
        isRunning = False
    End Sub

    ''' <summary>
    ''' Toggles Lockflg. Hiding clears every upper control, and showing restores them. Frame2 with
    ''' the combos, or the grid with Frame3, reappears depending on JyuFLG.
    ''' </summary>
    Private Sub comMODE_Click(eventSender As System.Object, _
                              eventArgs As System.EventArgs) _
            Handles comMODE.Click
        If Lockflg = 0 Then
            Lockflg = 1 : Teach(tNO).iLock = Lockflg * 10 + JyuFLG
            comMODE.Text = "全て表示"
            _txtName_0.Visible = False
            _txtName_1.Visible = False
            _txtName_2.Visible = False
            TextDAY.Visible = False
            CheckJIKAN.Visible = False
            CheckNJKN.Visible = False
            CheckONAJ.Visible = False
            _Check1_0.Visible = False
            _Check1_1.Visible = False
            Combo1.Visible = False
            Combo2.Visible = False
            _Text1_0.Visible = False
            _Text1_2.Visible = False
            Frame2.Visible = False
            Frame3.Visible = False
            grdNokori.Visible = False
            _Label1_0.Visible = False
            _Label1_1.Visible = False
            _Label1_2.Visible = False
            _Label1_3.Visible = False
            _Label1_4.Visible = False
            _Label1_5.Visible = False
            _Label2_2.Visible = False
        Else
            Lockflg = 0 : Teach(tNO).iLock = Lockflg * 10 + JyuFLG
            comMODE.Text = "上部を隠す"
            _txtName_0.Visible = True
            _txtName_1.Visible = True
            _txtName_2.Visible = True
            TextDAY.Visible = True
            CheckJIKAN.Visible = True
            CheckNJKN.Visible = True
            CheckONAJ.Visible = True
            _Check1_0.Visible = True
            _Check1_1.Visible = True
            Combo1.Visible = True
            Combo2.Visible = True : Combo2.Enabled = True
            _Text1_0.Visible = True
            _Text1_2.Visible = True
            If JyuFLG = 0 Then
                Frame2.Visible = True
                Combo1.Visible = True
                Combo2.Visible = True
            Else
                grdNokori.Visible = True
                Combo1.Visible = False
                Combo2.Visible = False
                Frame3.Visible = True
                grdNOKORISET()
            End If
            _Label1_0.Visible = True
            _Label1_1.Visible = True
            _Label1_2.Visible = True
            _Label1_3.Visible = True
            _Label1_4.Visible = True
            _Label1_5.Visible = True
            _Label2_2.Visible = True
        End If
        frmTeachS_Paint(Me)
    End Sub

    ''' <summary>
    ''' Takes the teacher number from the label. Val gives 0 for non-numeric text, so the form then
    ''' closes, as it does for a number beyond gintTeach.
    ''' </summary>
    Public Sub frmTeachS_DoubleClick(eventSender As System.Object, _
                                     eventArgs As System.EventArgs) _
            Handles MyBase.DoubleClick
        tNO = Val(lblTeach.Text)
        If tNO = 0 Or tNO > gintTeach Then Close()
    End Sub
End Class
