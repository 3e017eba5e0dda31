' A dialog that applies one set of calendar settings (day type, per-period states, memo and event
' text) to a range of days. Load fills the month and day combos from gstrNENGETU, restores the
' last range and the current day record workNenKan(workNenIndex), and draws the period strip from
' the shared workIJigen array through subCalSDISP. Clicks on the strip, labels and pictures edit
' workIJigen and raise UpdateFlg, while the OK and Cancel buttons only set endType. All writes
' happen in FormClosing, which orders the range, finds its indexes in ActualRecords and copies the
' settings into every workNenKan entry between them, also storing the range in
' gstrInST/gstrInSTD/gstrInED/gstrInEDD.
Imports zenriria.filedefine
Imports zenriria.basFileN
Imports zenriria.FandS
Imports zenriria.fileout
Imports zenriria.定義
Imports zenriria.basCommon
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmCalChilSet

    Dim endType As Short = 0 '0-x終了/1-OK/2-Cancel
    ''' <summary>
    ''' Becomes 1 once anything on the form changes; FormClosing asks the user only when this is 1
    ''' and no button set endType.
    ''' </summary>
    Dim UpdateFlg As Short

    ''' <summary>
    ''' Forwards typed text to the index handler so the day list is rebuilt either way.
    ''' </summary>
    Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.TextChanged, _cmbNenGetu_0.TextChanged
        cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Tag 0 is the start pair and 1 the end pair; the day combo is refilled with 1 to
    ''' MonthDays(month) entries, then the start day resets to the first day and the end day to the
    ''' last, so picking months alone selects whole months.
    ''' </summary>
    Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.SelectedIndexChanged, _cmbNenGetu_0.SelectedIndexChanged
        Dim Index As Short = eventSender.Tag
        Dim intloop, iLastHi As Short

        Select Case Index
            Case 0
                _hinichi_0.Items.Clear()
                iLastHi = MonthDays(eventSender.SelectedIndex + 1)
                For intloop = 1 To iLastHi
                    ' Pads to two characters, so 5 becomes " 5" and 12 stays "12"; Load later
                    ' turns these back into numbers with Val.
                    _hinichi_0.Items.Insert(intloop - 1, VB.Right(" " & Trim(Str(intloop)), 2))
                Next
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                iLastHi = MonthDays(eventSender.SelectedIndex + 1)
                For intloop = 1 To iLastHi
                    _hinichi_1.Items.Insert(intloop - 1, VB.Right(" " & Trim(Str(intloop)), 2))
                Next
                _hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select
        UpdateFlg = 1
    End Sub

    ''' <summary>
    ''' Tag 0 is OK, 1 Cancel, 2 help; setting endType before Close makes FormClosing skip its
    ''' question.
    ''' </summary>
    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_1.Click, _ComOkCancel_0.Click, _ComOkCancel_2.Click
        Select Case CShort(eventSender.Tag)
            Case 0 'OK
                endType = 1
                Me.Close()
            Case 1 'CANCEL
                endType = 2
                Me.Close()
            Case 2 'ﾍﾙﾌﾟ
                subHELPOpen(Me, "html/20071cxc.htm")
        End Select
    End Sub

    Private Sub frmCalChilSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The SelectedIndex and Text assignments below fire the change handlers, which set
        ' UpdateFlg to 1; it is cleared again at the end, so only the user's changes count.
        UpdateFlg = 0
        endType = 0

        ' Sizes are written in twips, divided by 15 to get pixels and by the system font ratio.
        Me.Height = 3620 / 15 / 定義.GSngSysFntHRatio
        ' Each period gets 600 twips plus a 180 margin; with gintHMAX 8 this is 4980, so the width
        ' follows it, while 6 periods give 3780 and fall back to the 4660 minimum.
        Dim lng画面イメージサイズX As Short = 180 + 600 * filedefine.gintHMAX
        If lng画面イメージサイズX < 4600 Then
            Me.Width = 4660 / 15 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * lng画面イメージサイズX / 定義.GSngSysFntHRatio
        End If
        ' (180 + 600n - 80) / 15 leaves about 40 pixels per period, the column width used by the
        ' drawing and hit-testing code.
        Me.picDaySet.Width = (lng画面イメージサイズX - 80) / 15

        Dim i As Short

        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False
        _cmbNenGetu_0.Items.Clear()
        _cmbNenGetu_1.Items.Clear()
        For i = 1 To 12
            _cmbNenGetu_0.Items.Add(gstrNENGETU(i))
            _cmbNenGetu_1.Items.Add(gstrNENGETU(i))
        Next
        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True

        ' Setting a month index fires the change handler, which fills the matching day list, so
        ' the day indexes can only be set after the months.
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0

        ' Restores the previously applied range; a stored day such as " 5" gives Val 5 and index
        ' 4, set after its month so the refill does not overwrite it.
        For i = 1 To 12
            If gstrInST = gstrNENGETU(i) Then
                _cmbNenGetu_0.SelectedIndex = i - 1
                _hinichi_0.SelectedIndex = Val(gstrInSTD) - 1
            End If
            If gstrInED = gstrNENGETU(i) Then
                _cmbNenGetu_1.SelectedIndex = i - 1
                _hinichi_1.SelectedIndex = Val(gstrInEDD) - 1
            End If
        Next
        ' The current day record overrides that range, putting both ends on its month and day so
        ' the default range is that single day.
        If workNenKan(workNenIndex).intNenGetu >= 1 Then
            _cmbNenGetu_0.SelectedIndex = workNenKan(workNenIndex).intNenGetu - 1
            _cmbNenGetu_1.SelectedIndex = workNenKan(workNenIndex).intNenGetu - 1
        End If
        If workNenKan(workNenIndex).intNiti >= 1 Then
            _hinichi_0.SelectedIndex = workNenKan(workNenIndex).intNiti - 1
            _hinichi_1.SelectedIndex = workNenKan(workNenIndex).intNiti - 1
        End If

        Me.CenterToParent()

        subCalSDISP()

        ' The memo and event fields are character arrays; New String joins them and Trim removes
        ' the padding.
        Me._txtGyoji_0.Text = VB.Trim(New String(workNenKan(workNenIndex).strMemo))
        Me._txtGyoji_1.Text = VB.Trim(New String(workNenKan(workNenIndex).strGyoji))

        ' Values other than 9, 6, 5 and 3 select the first option, which writes 0 back on apply.
        Select Case workNenKan(workNenIndex).ntype
            Case 9
                _Option1_9.Checked = True
            Case 6
                _Option1_6.Checked = True
            Case 5
                _Option1_5.Checked = True
            Case 3
                _Option1_3.Checked = True
            Case Else
                _Option1_0.Checked = True
        End Select

        UpdateFlg = 0

    End Sub

    Private Sub frmCalChilSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing from the window frame after edits: Yes applies, No discards, Cancel keeps the
        ' dialog open; unchanged forms close as Cancel.
        If endType = 0 And UpdateFlg = 1 Then
            Dim ans As Short = MsgBox("指定期間のカレンダに設定しますか？", _
                                      MsgBoxStyle.YesNoCancel, _
                                      "カレンダ設定入力")
            Select Case ans
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        If endType = 2 Or endType = 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Dim i As Short
            Dim lngNum As Short
            Dim cMonS As Short
            Dim cMonE As Short

            Dim cDayS As Short
            Dim cDayE As Short

            Dim ntype As Short

            Dim intloop2 As Short
            Dim upNenDo As Short

            SetMousePtr(gintMOUSE_HOURGLASS)

            ' Positions are zero-based: month index i is gstrNENGETU(i + 1), and day index d is
            ' day d + 1.
            cMonS = _cmbNenGetu_0.SelectedIndex : cMonE = _cmbNenGetu_1.SelectedIndex
            cDayS = _hinichi_0.SelectedIndex : cDayE = _hinichi_1.SelectedIndex

            ' Puts the range in list order; a later start month swaps both month and day, and a
            ' same-month reversal such as day 10 to day 3 swaps only the days, giving 3 to 10.
            If cMonS > cMonE Then
                cMonS = _cmbNenGetu_1.SelectedIndex : cMonE = _cmbNenGetu_0.SelectedIndex
                cDayS = _hinichi_1.SelectedIndex : cDayE = _hinichi_0.SelectedIndex
            ElseIf cMonS = cMonE And cDayS > cDayE Then
                cDayS = _hinichi_1.SelectedIndex : cDayE = _hinichi_0.SelectedIndex
            End If

            'コンボボックスの情報からデータベースに保管する日付 2005/02/14
            gstrInST = gstrNENGETU(cMonS + 1)
            ' Reads the day text from whichever combo owns the start month after any swap; when
            ' both months are equal the two day lists hold the same items.
            gstrInSTD = FandS.CMBGetItemString((IIf(cMonS = _cmbNenGetu_1.SelectedIndex, _hinichi_1, _hinichi_0)), cDayS)

            gstrInED = gstrNENGETU(cMonE + 1)
            gstrInEDD = FandS.CMBGetItemString((IIf(cMonE = _cmbNenGetu_0.SelectedIndex, _hinichi_0, _hinichi_1)), cDayE)
            '選択された開始月と終了月の間を判定する
            '但し曜日設定のみの場合、すべて判断する 2009/03/31
            Dim intInPeriod As Short = 0
            For i = 1 To 12

                If gstrInST = gstrNENGETU(i) Then
                    intInPeriod = 1
                End If

                If gstrInED = gstrNENGETU(i) Then
                    intInPeriod = 0
                End If

            Next

            '期間を指定する

            Dim upMS, upME As Short

            upMS = 0
            upME = 0
            ' Dates are rebuilt as month text, "/", day text and matched against ActualRecords 1
            ' to 366; upMS and upME stay 0 when nothing matches, and the scan stops at the end
            ' date.
            For upNenDo = 1 To 366
                If DateTime.Compare(ActualRecords(upNenDo).atDate, CDate(gstrInST & "/" & gstrInSTD)) = 0 Then
                    upMS = upNenDo
                End If
                If DateTime.Compare(ActualRecords(upNenDo).atDate, CDate(gstrInED & "/" & gstrInEDD)) = 0 Then
                    upME = upNenDo
                    Exit For
                End If
            Next upNenDo

            ' The loop runs on the shared workNenIndex itself, leaving it at upME + 1 afterwards;
            ' with Check1 ticked only days whose WeekdayIndex is below 5 are changed.
            For workNenIndex = upMS To upME

                '2009/01/23 状態を変更する場合だけ処理を行う
                If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Or _
                    (Check1.CheckState = System.Windows.Forms.CheckState.Checked And workNenKan(workNenIndex).WeekdayIndex < 5) Then

                    '月曜から日曜まで
                    If _Option1_0.Checked = True Then
                        '通常
                        workNenKan(workNenIndex).ntype = 0
                    ElseIf _Option1_9.Checked = True Then
                        '45分
                        workNenKan(workNenIndex).ntype = 9
                    ElseIf _Option1_6.Checked = True Then
                        '30分
                        workNenKan(workNenIndex).ntype = 6
                    ElseIf _Option1_5.Checked = True Then
                        '25分
                        workNenKan(workNenIndex).ntype = 5
                    ElseIf _Option1_3.Checked = True Then
                        '15分
                        workNenKan(workNenIndex).ntype = 3
                    End If

                    ' Copies each period state into intJigen(1..gintHMAX) while noting whether any
                    ' period holds 1 (lngNum) or 3 (ntype).
                    For intloop2 = 1 To filedefine.gintHMAX
                        workNenKan(workNenIndex).intJigen(intloop2) = workIJigen(intloop2)
                        If workIJigen(intloop2) = 1 Then lngNum = 1
                        If workIJigen(intloop2) = 3 Then ntype = 3
                    Next

                    ' intJigen(0) gets a summary code: a 3 together with a 1 gives 2, a 3 alone
                    ' gives 3, 1s alone give 8 on WeekdayIndex 5 and 1 otherwise, and neither
                    ' gives 9; for example states {1, 0, 3} give 2.
                    If ntype = 3 Then
                        If lngNum = 1 Then
                            workNenKan(workNenIndex).intJigen(0) = 2
                        Else
                            workNenKan(workNenIndex).intJigen(0) = 3
                        End If
                    Else
                        If lngNum = 1 Then
                            If workNenKan(workNenIndex).WeekdayIndex = 5 Then
                                workNenKan(workNenIndex).intJigen(0) = 8
                            Else
                                workNenKan(workNenIndex).intJigen(0) = 1
                            End If
                        Else
                            workNenKan(workNenIndex).intJigen(0) = 9
                        End If
                    End If
                    '2008/05/31
                    '全てか選択した曜日にメモを設定する
                    If (Trim(_txtGyoji_0.Text) <> "" OrElse Not _
                        (StrArlHoliday.Contains(Trim(New String(workNenKan(workNenIndex).strMemo))))) OrElse _
                        (_hinichi_0.SelectedIndex = _hinichi_1.SelectedIndex AndAlso _
                         _cmbNenGetu_0.SelectedIndex = _cmbNenGetu_1.SelectedIndex) Then
                        ' The memo is written when the box has text, when the day's memo is not
                        ' listed in StrArlHoliday, or when the range is a single day, so an empty
                        ' box keeps holiday names across multi-day ranges.
                        workNenKan(workNenIndex).strMemo = Trim(_txtGyoji_0.Text)
                    End If

                    '全てか選択した曜日に行事を設定する
                    If (Trim(_txtGyoji_1.Text) <> "" OrElse Not _
                        (StrArlHoliday.Contains(Trim(New String(workNenKan(workNenIndex).strMemo))))) OrElse _
                        (_hinichi_0.SelectedIndex = _hinichi_1.SelectedIndex AndAlso _
                         _cmbNenGetu_0.SelectedIndex = _cmbNenGetu_1.SelectedIndex) Then
                        ' Same rule for the event text, but it tests strMemo, which the step above
                        ' may already have replaced.
                        workNenKan(workNenIndex).strGyoji = Trim(_txtGyoji_1.Text)
                    End If

                    '2009/01/23 修正----------------------------------------------******
                End If
            Next


            UpdateFlg = 1
            SetMousePtr(gintMOUSE_DEFAULT)


        End If
    End Sub

    ''' <summary>
    ''' Tag is the state value (0, 1 or 3); clicking a legend label sets every period to it and
    ''' redraws the strip.
    ''' </summary>
    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Label1_1.Click, _Label1_0.Click, _Label1_3.Click
        Dim Index As Short = eventSender.Tag
        Dim ib As Short

        UpdateFlg = 1

        For ib = 1 To filedefine.gintHMAX
            workIJigen(ib) = Index
        Next
        subCalSDISP()
    End Sub

    ''' <summary>
    ''' Same as the label handler, driven by the coloured legend boxes.
    ''' </summary>
    Private Sub picBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _picBOX_0.Click, _picBOX_1.Click, _picBOX_3.Click
        Dim Index As Short = eventSender.Tag
        Dim ib As Short


        UpdateFlg = 1

        For ib = 1 To filedefine.gintHMAX
            workIJigen(ib) = Index
        Next
        subCalSDISP()
    End Sub

    Private Sub picDaySet_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picDaySet.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Dim iIndex As Short

        Dim note As Graphics = Graphics.FromImage(picDaySet.Image)

        ' Columns are 40 pixels wide, so X = 85 gives Int(2.125) + 1 = period 3.
        iIndex = Int(X / 40) + 1

        ' Clicks in the top 16 pixels hit the period captions, and clicks past the last period are
        ' ignored; the Graphics is disposed before leaving.
        If Y <= 16 Or iIndex > filedefine.gintHMAX Then note.Dispose() : Exit Sub

        UpdateFlg = 1

        ' Cycles 0 to 3 to 1 to 0, repainting only that cell with the colour subCalSDISP uses for
        ' the new state.
        Select Case workIJigen(iIndex)
            Case 0
                workIJigen(iIndex) = 3
                Call PRFLMaker(note, iIndex * 40 - 38, 16, _
                          iIndex * 40 - 2, 50, _
                          QBColor(14))
            Case 1
                workIJigen(iIndex) = 0
                Call PRFLMaker(note, iIndex * 40 - 38, 16, _
                          iIndex * 40 - 2, 50, _
                          QBColor(12))
            Case 3
                workIJigen(iIndex) = 1
                Call PRFLMaker(note, iIndex * 40 - 38, 16, _
                          iIndex * 40 - 2, 50, _
                          QBColor(11))
        End Select

        note.Dispose()
        Me.picDaySet.Refresh()
        GC.Collect()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_9.CheckedChanged, _Option1_6.CheckedChanged, _Option1_5.CheckedChanged, _Option1_3.CheckedChanged
        UpdateFlg = 1
    End Sub

    Private Sub txtGyoji_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtGyoji_0.TextChanged, _txtGyoji_1.TextChanged
        Dim Index As Short = eventSender.Tag

        UpdateFlg = 1
    End Sub
    ''' <summary>
    ''' Replaces the strip image with a new bitmap the size of the box, disposing the old one, then
    ''' draws each period cell from y 16 to 50 in its 40-pixel column, coloured by its workIJigen
    ''' state, with any value other than 0 or 1 drawn like 3.
    ''' </summary>
    Private Sub subCalSDISP()
        Dim intCls As Short

        Dim oldImage As Image = Me.picDaySet.Image
        Me.picDaySet.Image = New Bitmap(Me.picDaySet.Width, Me.picDaySet.Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Dim g As Graphics = Graphics.FromImage(picDaySet.Image)

        For intCls = 1 To filedefine.gintHMAX
            Select Case workIJigen(intCls)
                Case 0
                    Call PRFLMaker(g, intCls * 40 - 38, _
                                    16, _
                                    intCls * 40 - 2, _
                                    50, QBColor(12))
                Case 1
                    Call PRFLMaker(g, intCls * 40 - 38, _
                                    16, _
                                    intCls * 40 - 2, _
                                    50, QBColor(11))
                Case Else
                    Call PRFLMaker(g, intCls * 40 - 38, _
                                    16, _
                                    intCls * 40 - 2, _
                                    50, QBColor(14))
            End Select
            ' Format with "#" prints the bare period number, so period 3 is captioned "3時限" at the
            ' top of its column.
            Call PSTRMaker(intCls * 40 - 38, 2, Format(intCls, "#") & "時限", _
                           picDaySet.Font, Color.Black, g)
        Next
        g.Dispose()

        Me.picDaySet.Refresh()
        GC.Collect()

    End Sub

End Class
