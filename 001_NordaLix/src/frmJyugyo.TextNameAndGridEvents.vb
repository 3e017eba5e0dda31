' Lets the user edit the lesson list in grid grdJyu and choose a teacher from a name panel drawn
' in Picture3. Lesson names are typed into TextName and written back to JUGYO by TextName_Leave,
' which also appends a lesson when the edited row lies past the last one. Key presses, scrolling,
' focus loss and paste all close an open editor by calling its Leave handler. After deletes and
' pastes, the grid is redrawn through frmJyugyo_Paint. Window and column sizes are kept between
' runs with SaveSetting and GetSetting.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Math
Partial Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row index seen by the previous selection change, so a move to another row can be told apart
    ''' from a move within the same row.
    ''' </summary>
    Dim iq As Integer

    '   ピクチャーでのマウスクリック処理
    Private Sub Picture3_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture3.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Dim iGX As Integer
        Dim iGy As Integer
        Dim iSer As Integer

        ' Turns the click point into a 1-based teacher number using the same layout Picture3_Paint
        ' draws: column from X less the 6.6 left margin, row from Y, then column plus row times
        ' TxX. With TxSize 70, TySize 20 and TxX 7, a click at (150, 25) gives column Int(3.05) =
        ' 3, row Int(1.3) = 1 and number 10.
        iGX = Int((X - 6.6F) / TxSize + 1)
        iGy = Int((Y + 1) / TySize)
        iSer = iGX + iGy * TxX
        If iSer > 0 And iSer <= gintTeach Then
            iSerch = iSer
        Else
            MsgBox("先生の名前をクリックして下さい", vbExclamation, "授業のサーチ")
            iSerch = 0
        End If
        ' The grid comes back whether or not a teacher was hit. The two Command4 buttons are
        ' enabled only when a teacher is chosen, and the search under Command4(1) runs at once.
        Picture3.Visible = False
        grdJyu.Visible = True
        If iSerch > 0 Then
            Command4_Click(Command4(1), New System.EventArgs())
            Command4(1).Enabled = True
            Command4(2).Enabled = True
        Else
            Command4(1).Enabled = False
            Command4(2).Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Draws each teacher's name, cut to six characters, row by row in the order used by the click
    ''' handler in Picture3_MouseUp.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As Object)
        Dim obj As System.Drawing.Graphics
        Dim iX As Integer
        Dim iY As Integer
        Dim iTx As Single
        Dim iTy As Single

        FandS.ClsP(Picture3)

        obj = Graphics.FromImage(Picture3.Image)

        Dim oldFont As System.Drawing.Font = Picture3.Font
        ' The font size is set so seven characters fill a cell: a width of 700 with TxX 7 gives
        ' 700/7/7*0.75 = 10.7.
        Picture3.Font = FandS.CFontSize(Picture3.Font, Picture3.Width / 7 / TxX * 0.75)
        ' The old font is disposed only when it was replaced and is not the parent's font, so a
        ' font the parent still uses stays alive.
        If oldFont IsNot Picture3.Font AndAlso (Picture3.Parent Is Nothing OrElse oldFont IsNot Picture3.Parent.Font) Then
            oldFont.Dispose()
        End If

        For iY = 1 To TyY
            iTy = (iY - 1) * TySize
            For iX = 1 To TxX
                If ((iX + ((iY - 1) * TxX)) <= gintTeach) Then
                    iTx = (iX - 1) * TxSize + 6.66F
                    FandS.PSTRMaker(iTx, iTy, Picture3.Font, Picture3.ForeColor, obj, Trim(Strings.Left(Teach(iX + ((iY - 1) * TxX)).strName, 6)))
                Else
                    ' Once the teacher count is passed, every later cell is past it too, so each
                    ' following row also stops at its first cell.
                    Exit For
                End If
            Next iX
        Next iY
        ' The Graphics made from the image is released here. Nothing is drawn on it after this
        ' point.
        obj.Dispose()
    End Sub
    Private Sub TextName_KeyUp(sender As Object, e As KeyEventArgs) Handles TextName.KeyUp
        Dim KeyCode As Integer = e.KeyValue
        Select Case KeyCode
            ' Both Enter and Escape finish editing through TextName_Leave. Escape first puts the
            ' stored name back, so the trimmed compare there finds no change. A row past the last
            ' lesson is still appended.
            Case 13 'キー入力の無効化(ENTER)
                KeyCode = 0
                TextName_Leave(TextName, New System.EventArgs())
            Case 27
                TextName.Text = JUGYO(JNO).strName
                KeyCode = 0
                TextName_Leave(TextName, New System.EventArgs())

            Case 34
                KeyCode = 39
            Case -32408
                KeyCode = -32410
        End Select
    End Sub

        Private Sub TextName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
            '　科目の名称の修正
            Dim Kcnt As Integer
            ' Any runtime error in the steps below ends in a single message box, and the steps
            ' that came before it stay as they were.
            On Error GoTo Err_Renamed
            ' Appends a lesson. Kcnt = 1 keeps the counters below from being bumped a second time.
            ' With gintJyugyo 5 and JNO 6, sItteJ gets 6, gintJyugyo becomes 6 and JUGYO is
            ' resized to 0..7 with its contents kept.
            If JNO > gintJyugyo Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Kcnt = 1
                gintUpdateFlg = 1
                sItteJ(gintJyugyo + 1)
                gintJyugyo = gintJyugyo + 1
                ReDim Preserve JUGYO(gintJyugyo + 1)
                JUGYO(0).strName = ""
                JUGYO(0).strName1 = ""
                JUGYO(0).strName2 = ""

                grdjyu_INS()

                ' The new lesson starts with defaults: its iNM is a clone of the one in gintKihon,
                ' so the two do not share one array. It gets blank names, "○" as the first flag
                ' character, zero for intC, intR, intL and intT, and 1, 1, 10 in slot 1 of
                ' intJnum, intKnum and intHOPT.
                JUGYO(gintJyugyo) = New tblJYUGYO(True)
                JUGYO(gintJyugyo).iOPT.iNM = gintKihon.iNM.Clone
                JUGYO(gintJyugyo).strName = ""
                JUGYO(gintJyugyo).strName1 = ""
                JUGYO(gintJyugyo).strName2 = ""
                JUGYO(gintJyugyo).JYU.numMAX = 0
                Mid(JUGYO(gintJyugyo).CRLT.jFlg, 1, 1) = "○"
                JUGYO(gintJyugyo).CRLT.intC = 0
                JUGYO(gintJyugyo).CRLT.intR = 0
                JUGYO(gintJyugyo).CRLT.intL = 0
                JUGYO(gintJyugyo).CRLT.intT = 0
                JUGYO(gintJyugyo).JYU.intJnum(1) = 1
                JUGYO(gintJyugyo).JYU.intKnum(1) = 1
                JUGYO(gintJyugyo).JYU.intHOPT(1) = 10
            End If
            ' Names are compared trimmed, so a change in spaces alone is not a rename. strName and
            ' the grid cell take the trimmed text, while strName1 and strName2 keep fstrCRcut's
            ' output untrimmed.
            If Trim(TextName.Text) <> Trim(JUGYO(JNO).strName) Then
                If Kcnt = 0 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                End If
                JUGYO(JNO).strName = Trim(fstrCRcut(TextName.Text, 0))
                JUGYO(JNO).strName1 = fstrCRcut(TextName.Text, 0)
                JUGYO(JNO).strName2 = fstrCRcut(TextName.Text, 0)
                grdJyu.Item(1, JNO).Value = Trim(fstrCRcut(TextName.Text, 0))
            End If
            TextName.Visible = False
            ' A lesson with no teacher yet, edited outside a paste on row bakR, gets the teacher
            ' of the row above offered in comboT. Otherwise, outside a paste, the focus goes back
            ' to the grid.
            If JUGYO(JNO).CRLT.intT = 0 And GrdFlg = 0 And JNO = bakR Then
                If JNO > 1 Then
                    If JUGYO(JNO - 1).CRLT.intT > 0 Then
                        comboT.SelectedIndex = JUGYO(JNO - 1).CRLT.intT
                    End If
                Else
                    If JUGYO(JNO).CRLT.intT > 0 Then
                        comboT.SelectedIndex = JUGYO(JNO).CRLT.intT
                    End If
                End If
            Else
                If GrdFlg = 0 Then
                    grdJyu.Enabled = True
                    grdJyu.Focus()
                End If
            End If
            Exit Sub
Err_Renamed:
            MsgBox("TextNameSub処理でエラーが発生しました。")
        End Sub
    '   ウインドウの大きさの保存
    Private Sub sSaveRegJ()
        Dim i As Integer
        ' Sizes are stored as 15 times the pixel size times GSngSysFntHRatio, and sGetRegJ divides
        ' by both again. A width of 600 at ratio 1 is saved as 9000 and read back as 600.
        SaveSetting("nordaLixT", "JSIZE", "MeW", 15 * (Me.Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "MeH", 15 * (Me.Height * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW00", 0)
        SaveSetting("nordaLixT", "JSIZE", "COLW01", 15 * (grdJyu.Columns(1).Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW02", 15 * (grdJyu.Columns(2).Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW03", 15 * (grdJyu.Columns(3).Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW04", 15 * (grdJyu.Columns(4).Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW05", 15 * (grdJyu.Columns(5).Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "JSIZE", "COLW06", 15 * (grdJyu.Columns(6).Width * GSngSysFntHRatio))
        ' Columns 7 to 38 use keys COLW07 to COLW38, because Format pads the number to two digits.
        For i = 7 To 38
            SaveSetting("nordaLixT", "JSIZE", "COLW" & Format(i, "00"), 15 * (grdJyu.Columns(i).Width * GSngSysFntHRatio))
        Next i
    End Sub
    '   ウインドウの大きさの復活
    Private Sub sGetRegJ()
        Dim i As Integer

        ' With no saved value the width is 7900/15, about 527, so the minimum of 603 applies. A
        ' missing height keeps the current height. A height under 4000/15, about 267, is replaced
        ' by 370.
        Me.Width = (GetSetting("nordaLixT", "JSIZE", "MeW", 7900) / 15) / GSngSysFntHRatio            'OK
        If Me.Width < 603 Then
            Me.Width = 603
        End If
        Me.Height = (GetSetting("nordaLixT", "JSIZE", "MeH", 15 * Me.Height) / 15) / GSngSysFntHRatio            'OK
        If 15 * Me.Height < 4000 Then Me.Height = 370
        grdJyu.Columns(1).Width = (GetSetting("nordaLixT", "JSIZE", "COLW01", 980) / 15) / GSngSysFntHRatio
        grdJyu.Columns(2).Width = (GetSetting("nordaLixT", "JSIZE", "COLW02", 1080) / 15) / GSngSysFntHRatio         'OK
        grdJyu.Columns(3).Width = (GetSetting("nordaLixT", "JSIZE", "COLW03", 1080) / 15) / GSngSysFntHRatio
        grdJyu.Columns(4).Width = (GetSetting("nordaLixT", "JSIZE", "COLW04", 900) / 15) / GSngSysFntHRatio
        grdJyu.Columns(5).Width = (GetSetting("nordaLixT", "JSIZE", "COLW05", 900) / 15) / GSngSysFntHRatio
        grdJyu.Columns(6).Width = (GetSetting("nordaLixT", "JSIZE", "COLW06", 560) / 15) / GSngSysFntHRatio
        For i = 7 To 38
            ' Columns 7 to 38 default to 250/15, about 17, and are never wider than 22 scaled
            ' units, whatever was saved.
            grdJyu.Columns(i).Width = ((GetSetting("nordaLixT", "JSIZE", "COLW" & Format(i, "00"), 250) / 15) / GSngSysFntHRatio)
            If grdJyu.Columns(i).Width > 22 / GSngSysFntHRatio Then grdJyu.Columns(i).Width = 22 / GSngSysFntHRatio
        Next i
    End Sub
    Private Sub grdJyu_KeyUp(sender As Object, e As KeyEventArgs) Handles grdJyu.KeyUp
        Dim KeyCode As Integer = e.KeyValue
        Dim C As Integer
        Dim r As Integer

        ' Keys act only on a single selected cell in columns up to 6. Enter, F2 and Space all open
        ' that cell's editor through grdJyu_DblClick.
        If grdJyu.SelectedCells.Count = 0 Then Exit Sub
        If grdJyu.SelectedCells.Count = 1 Then
            C = grdJyu.SelectedCells(0).ColumnIndex
            r = grdJyu.SelectedCells(0).RowIndex
            '-[2011/09/24]-Start
            If C > 6 Then Exit Sub
            '-[2011/09/24]-End
            Select Case KeyCode
                Case 13 'キー入力の無効化(ENTER)
                    grdJyu_DblClick(C, r)
                Case 113 'キー入力の無効化(F2)
                    grdJyu_DblClick(C, r)
                Case 32
                    grdJyu_DblClick(C, r)
                Case Else
                    Exit Sub
            End Select

            Exit Sub
        End If

    End Sub
    Private Sub grdJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyDown
        ' Enter keeps the current row selected so that KeyUp acts on it.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
    Private Sub grdJyu_SelectionChanged(sender As Object, e As EventArgs) Handles grdJyu.SelectionChanged
        '   見出しは処理をしない
        If grdJyu.SelectedCells.Count > 0 Then
            ' Rows past gintJyugyo hold no lesson and are ignored, as well as the heading row.
            If grdJyu.SelectedCells(0).RowIndex < 1 Then Exit Sub
            If grdJyu.SelectedCells(0).RowIndex > gintJyugyo Then Exit Sub '-[2012/02/23]
            JNO = grdJyu.SelectedCells(0).RowIndex
            ' Moving to another row resets the chosen column JCNO to 7, the first of columns 7 to
            ' 38. Within the same row it follows only a non-empty cell in those columns. From row
            ' 4, column 7 to a filled cell in row 4, column 12 gives JCNO 12.
            If iq <> JNO Then JCNO = 7
            iq = JNO
            If grdJyu.SelectedCells(0).Value <> "" Then
                If JCNO <> grdJyu.SelectedCells(0).ColumnIndex Then
                    If grdJyu.SelectedCells(0).ColumnIndex >= 7 Then JCNO = grdJyu.SelectedCells(0).ColumnIndex
                End If
            End If
            frmJyugyo_Paint(Me, False)
        End If
    End Sub
    Private Sub frmJyugyo_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' Each open editor is closed through its Leave handler, so its value is stored before
        ' focus leaves the form.
        If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
    End Sub
    Private Sub grdJyu_Scroll(sender As Object, e As ScrollEventArgs) Handles grdJyu.Scroll
        ' Open editors are committed and hidden before scrolling, as on focus loss.
        If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
    End Sub
    '   削除が終わったときの処理
    Private Sub grdJyu_Deleted() Handles grdJyu.Deleted
        Dim i As Integer
        ' Row 0 is the heading, so only lesson rows have column 0 blanked before the repaint.
        For i = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, i).Value = ""
        Next i
        frmJyugyo_Paint(Me, True)
    End Sub
    '   貼り付けが終わったときの処理
    ''' <summary>
    ''' Takes each pasted cell of a lesson row into that lesson through the editor a double-click
    ''' on it opens: name, teacher, subject, class, room and count. A name the list does not hold
    ''' changes nothing. The grid is then refilled from the lessons, as after a delete.
    ''' </summary>
    Private Sub grdJyu_Pasted() Handles grdJyu.Pasted
        Dim i As Integer
        Dim s As String
        ' GrdFlg = 1 keeps each editor from opening the next one or taking the focus.
        GrdFlg = 1
        ' The selection is copied to an array first, so the loop covers the cells selected when
        ' the paste ended even if the editors change the selection. Rows past the last lesson are
        ' skipped, so a paste never appends lessons.
        For Each cel As DataGridViewCell In grdJyu.SelectedCells.Cast(Of DataGridViewCell)().ToArray()
            If cel.RowIndex < 1 Or cel.RowIndex > gintJyugyo Then Continue For
            JNO = cel.RowIndex
            s = Trim(CStr(cel.Value))
            Select Case cel.ColumnIndex
                Case 1
                    TextName.Text = s
                    TextName_Leave(TextName, New System.EventArgs())
                Case 2
                    ' Each list is set up by its CHG routine with flag -1 before the pasted text
                    ' is looked up. FindStringExact gives -1 for text not in the list, and then
                    ' the Leave handler is not called.
                    TCHGFlg0 = -1 : TeachCHG(comboT, TCHGFlg0)
                    comboT.SelectedIndex = comboT.FindStringExact(s)
                    If comboT.SelectedIndex >= 0 Then comboT_Leave(comboT, New System.EventArgs())
                Case 3
                    LCHGFlg0 = -1 : LessonCHG(comboL, LCHGFlg0)
                    comboL.SelectedIndex = comboL.FindStringExact(s)
                    If comboL.SelectedIndex >= 0 Then ComboL_Leave(comboL, New System.EventArgs())
                Case 4
                    CCHGFlg0 = -1 : ClassCHG(comboC, CCHGFlg0)
                    comboC.SelectedIndex = comboC.FindStringExact(s)
                    If comboC.SelectedIndex >= 0 Then comboC_Leave(comboC, New System.EventArgs())
                Case 5
                    RCHGFlg0 = -1 : RoomCHG(comboR, RCHGFlg0)
                    comboR.SelectedIndex = comboR.FindStringExact(s)
                    If comboR.SelectedIndex >= 0 Then comboR_Leave(comboR, New System.EventArgs())
                Case 6
                    ' Item n of ComboN is the count n; full-width digits are read as well.
                    i = Val(StrConv(s, VbStrConv.Narrow))
                    If i > 0 And i < ComboN.Items.Count Then
                        ComboN.SelectedIndex = i
                        ComboN_Leave(ComboN, New System.EventArgs())
                    End If
            End Select
        Next
        GrdFlg = 0
        ' The paste is over, so the repaint that Pasting holds back may run.
        grdJyu.Pasting = False
        For i = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, i).Value = ""
        Next i
        frmJyugyo_Paint(Me, True)
    End Sub
End Class
