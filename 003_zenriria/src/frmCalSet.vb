''' <summary>
''' Shows one month of a yearly day table as a drawn calendar grid inside the MDI parent and lets
''' the user open a per-day editing dialog. All edits go to workNenKan (and, in the mode where
''' gintCalender is 1, WorkNnTBL), which the Shown handler fills from Nenkan. Choosing a month, from
''' the combo box or the previous/next buttons, calls subpicCalenderSET to lay that month's day
''' indexes into CalendarGrid, then subpicCalenderDISP to paint them. A click on a day cell sets the
''' shared work variables, opens one of two child dialogs and repaints. On close, FrmCalendType and
''' UpdateFlg decide whether the working arrays are written back to Nenkan and ActualRecords.
''' </summary>
Friend Class frmCalSet
	Inherits System.Windows.Forms.Form
	
	'フォーム変数
	Private Const BsizeX As Short = 1000 'フォームのサイズX
	''' <summary>
	''' The start-up height is 700 * 8 / 15 = 373.33 divided by GSngSysFntHRatio, so a ratio of 1
	''' gives 373.
	''' </summary>
	Private Const BsizeY As Short = 700 'フォームのサイズY
	'栞をしたか
	Private UpdateFlg As Short
	'フォームタイプ(1:保存/2:キャンセル/3:中止)
	Public FrmCalendType As Short = 0
	''' <summary>
	''' Chosen in the Shown handler by calendar mode and passed to subHELPOpen.
	''' </summary>
	Private HelpContextID As String

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The MDI parent is assigned and shown here so the form opens inside it.
        Me.MdiParent = My.Forms.fmdiNenkan
        My.Forms.fmdiNenkan.Show()
    End Sub
	
	'年月変更
    Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbNenGetu.SelectedIndexChanged
        ' SelectedIndex + 1 is matched against intNenGetu, so combo position 0 selects the entries
        ' whose intNenGetu is 1. Code that sets SelectedIndex, in the Shown handler and
        ' ComCal_Click, also lands here and redraws.
        cmbNenGetu.Enabled = False
        subpicCalenderSET(cmbNenGetu.SelectedIndex + 1)
        subpicCalenderDISP()
        cmbNenGetu.Enabled = True
        If cmbNenGetu.Visible Then cmbNenGetu.Focus()
    End Sub

    '月変更ボタン
    Private Sub ComCal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCal_1.Click, _ComCal_0.Click
        ' Tag is 0 for the previous-month button and 1 for the next-month button. The bounds
        ' checks below keep the index within the 12 combo items.
        Dim Index As Short = eventSender.Tag

        Select Case Index
            Case 0 '前月
                If cmbNenGetu.SelectedIndex > 0 Then
                    cmbNenGetu.SelectedIndex = cmbNenGetu.SelectedIndex - 1
                End If
            Case 1 '翌月
                If cmbNenGetu.SelectedIndex < 11 Then
                    cmbNenGetu.SelectedIndex = cmbNenGetu.SelectedIndex + 1
                End If
        End Select
    End Sub

    '保存ボタン クリックイベント
    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click, _ComOkCancel_3.Click
        ' Tags 0 and 1 close the form and leave the commit decision to FormClosed. Tag 2 opens
        ' help, and tag 3 shows frmKikan modally without closing.
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0
                FrmCalendType = 1
                Me.Close()
            Case 1
                FrmCalendType = 2
                Me.Close()
            Case 2
                subHELPOpen(Me, HelpContextID)
            Case 3
                frmKikan.ShowDialog()
        End Select
    End Sub

    '初期設定
    Private Sub frmCalSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        Dim i As Short
        Me.UpdateFlg = 0
        Me.FrmCalendType = 0
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        If gintCalender = 0 Then
            Me.Text = "カレンダ設定"
            HelpContextID = "html/20071cxc.htm"
        Else
            Me.Text = "授業実績の入力"
            HelpContextID = "html/20075mpc.htm"
        End If

        Me.Top = 0 : Me.Left = 0
        Me.Width = CInt(473.6 / GSngSysFntHRatio)
        Me.Height = CInt(BsizeY * 8 / 15 / GSngSysFntHRatio)

        ReDim workNenKan(366)
        ReDim WorkNnTBL(366)
        For i = 0 To 366
            workNenKan(i).Initialize()
            WorkNnTBL(i).Initialize()

            ' workNenKan is taken from Nenkan through Clone, and Nenkan is assigned from it again
            ' only in FormClosed. WorkNnTBL stays initialized until a day is clicked in mode 1.
            workNenKan(i) = Nenkan(i).Clone(Nenkan(i))
        Next i

        cmbNenGetu.Enabled = False
        cmbNenGetu.Items.Clear()
        For i = 1 To 12
            cmbNenGetu.Items.Add(gstrNENGETU(i))
        Next i
        cmbNenGetu.Enabled = True
        ' Restores the month saved at close. The selection change builds and paints the grid.
        cmbNenGetu.SelectedIndex = gintcmbNenGetu
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    '計算期間の設定
    Private Sub subpicCalenderSET(ByRef NnGg As Short)
        Dim i As Short
        Dim lflg As Short
        Dim lretryCount As Short

        ' Out-of-range values, such as 0 from a SelectedIndex of -1, leave the previous grid in
        ' place.
        If NnGg < 1 Or NnGg > 12 Then Exit Sub

        ' ReDim without Preserve zeroes all 42 cells, so leftovers from the last month disappear.
        ReDim CalendarGrid(6, 5)

        'キーを取得
        i = 1
        ' The search starts at index 1, so entry 0 is never placed. The month must occur among
        ' entries 1 to 366.
        While workNenKan(i).intNenGetu <> NnGg
            i = i + 1
        End While
        lflg = 0
        lretryCount = 0
        Do While lflg = 0
            CalendarGrid(workNenKan(i).WeekdayIndex, lretryCount) = i
            ' Reaching column 6 starts the next week row, and a sixth completed row ends the fill.
            If workNenKan(i).WeekdayIndex = 6 Then
                lretryCount = lretryCount + 1
                If lretryCount = 6 Then
                    lflg = 1
                End If
            End If
            i = i + 1
            ' This is tested before reading workNenKan(i), because 366 is the last index.
            If i > 366 Then
                lflg = 1
            ElseIf workNenKan(i).intNenGetu <> NnGg Then
                lflg = 1
            End If
        Loop
    End Sub

    '表示処理
    Public Sub subpicCalenderDISP()
        Dim intYOBI As Short
        Dim j As Short
        Dim iCal As Short
        Dim dHei As Single
        Dim dWsps As Single
        Dim dWid As Single
        Dim dHsp As Single

        Dim cg As System.Drawing.Graphics
        Dim oldImage As System.Drawing.Image


        dWid = picCalender.Width / 7
        dWsps = picCalender.Width / 28
        dHei = picCalender.Height / 7
        dHsp = picCalender.Height / 28

        ' The PictureBox is detached from the old bitmap before it is disposed, then given a fresh
        ' blank bitmap.
        oldImage = picCalender.Image
        picCalender.Image = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()
        picCalender.Image = New Bitmap(picCalender.Width, picCalender.Height)
        cg = System.Drawing.Graphics.FromImage(picCalender.Image)
        picCalender.Font = CFontSize(picCalender.Font, 20)

        For iCal = 0 To 6
            ' Maps column 0 to WeekdayName value 2 (Monday). Column 6 gives 8, which wraps to 1
            ' (Sunday), so Saturday is drawn blue and Sunday red.
            intYOBI = iCal + 2
            If intYOBI > 7 Then
                intYOBI = 1
            End If
            If intYOBI = 7 Then
                picCalender.ForeColor = System.Drawing.Color.Blue
            ElseIf intYOBI = 1 Then
                picCalender.ForeColor = System.Drawing.Color.Red
            Else
                picCalender.ForeColor = System.Drawing.Color.Black
            End If
            Call PFNLMaker(cg, dWid * iCal + dWsps, 0, dWid * (iCal + 1) - dWsps, dHei - dHsp, RGB(255, 255, 255), RGB(0, 0, 0), 1)
            Call PSTRMaker(dWid * iCal + dWsps, dHsp * 0.3, WeekdayName(intYOBI).Substring(0, 1), picCalender.Font, picCalender.ForeColor, cg)
        Next iCal
        picCalender.ForeColor = System.Drawing.Color.Black
        For j = 0 To 5
            For iCal = 0 To 6
                If CalendarGrid(iCal, j) > 0 Then
                    ' In mode 0 the fill colour follows intJigen(0): 2 and 3 give QBColor 14, 9
                    ' gives QBColor 12, and anything else gives 15. Mode 1 uses the same grouping,
                    ' with brighter colours when CLMAX > 0 and dimmer ones otherwise.
                    If gintCalender = 0 Then
                        Select Case workNenKan(CalendarGrid(iCal, j)).intJigen(0)
                            Case 2
                                ' Rows are offset by dHei for the header. The top is (j+1)*dHei -
                                ' dHsp/2, the bottom is (j+2)*dHei - dHsp, and the right edge
                                ' stops 8 pixels before the next column.
                                Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, QBColor(14))
                            Case 3
                                Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, QBColor(14))
                            Case 9
                                Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, QBColor(12))
                            Case Else
                                Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, QBColor(15))
                        End Select
                    Else
                        If ActualRecords(CalendarGrid(iCal, j)).CLMAX > 0 Then
                            Select Case workNenKan(CalendarGrid(iCal, j)).intJigen(0)
                                Case 2, 3
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, RGB(255, 255, 0))
                                Case 9
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, RGB(255, 0, 0))
                                Case Else
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, QBColor(15))
                            End Select
                        Else
                            Select Case workNenKan(CalendarGrid(iCal, j)).intJigen(0)
                                Case 2, 3
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, RGB(224, 224, 0))
                                Case 9
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, RGB(224, 0, 0))
                                Case Else
                                    Call PRFLMaker(cg, iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, (iCal + 1) * dWid - 8, (j + 1) * dHei + dHei - dHsp * 1.5 + dHsp / 2, RGB(224, 224, 224))
                            End Select
                        End If
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    picCalender.Font = CFontSize(picCalender.Font, 9)
                    Call PSTRMaker(iCal * dWid, j * dHei + dHei - dHsp + dHsp / 2, workNenKan(CalendarGrid(iCal, j)).intNiti & "日", picCalender.Font, picCalender.ForeColor, cg)
                    ' For ntype values other than 0 and 10, ntype * 5 is printed in minutes, so 9
                    ' gives "45分". dWsps is reused here to hold the font size to restore, which is
                    ' safe because the header geometry no longer needs it.
                    If workNenKan(CalendarGrid(iCal, j)).ntype <> 0 And workNenKan(CalendarGrid(iCal, j)).ntype <> 10 Then
                        dWsps = picCalender.Font.SizeInPoints
                        picCalender.Font = CFontSize(picCalender.Font, picCalender.Font.SizeInPoints * 0.9)
                        Call PSTRMaker(iCal * dWid + picCalender.Font.SizeInPoints * 3 / GSngSysFntHRatio, j * dHei + dHei - dHsp + dHsp / 2, Format(workNenKan(CalendarGrid(iCal, j)).ntype * 5, "##分"), picCalender.Font, picCalender.ForeColor, cg)
                        picCalender.Font = CFontSize(picCalender.Font, dWsps)
                    End If
                    ' The memo and event text are trimmed, passed through FitTextToLines(…, 5, 1)
                    ' and written on the two lines under the day number.
                    Call PSTRMaker(iCal * dWid, j * dHei + dHei + dHsp / 3 * 2, FitTextToLines(Trim(workNenKan(CalendarGrid(iCal, j)).strMemo), 5, 1), picCalender.Font, picCalender.ForeColor, cg)
                    Call PSTRMaker(iCal * dWid, j * dHei + dHei + dHsp * 1.5 + dHsp / 2, FitTextToLines(Trim(workNenKan(CalendarGrid(iCal, j)).strGyoji), 5, 1), picCalender.Font, picCalender.ForeColor, cg)
                End If
            Next iCal
        Next j
        ' The Graphics is released before Refresh shows the finished bitmap.
        cg.Dispose()
        picCalender.Refresh()
        System.GC.Collect()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'フォームがクローズするとき
    Private Sub frmCalSet_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim i As Short

        ' Saved so the next Shown reopens on the same month.
        gintcmbNenGetu = cmbNenGetu.SelectedIndex

        ' Covers closing by other means than the buttons: a clicked day still counts as a save.
        If FrmCalendType = 0 And UpdateFlg = 1 Then
            FrmCalendType = 1
        End If

        If FrmCalendType = 2 Or FrmCalendType = 0 Then Exit Sub
        Call SetMousePtr(gintMOUSE_HOURGLASS)

        ' Every entry 0 to 366 goes back to Nenkan. ActualRecords is replaced only in mode 1, and
        ' only where WorkNnTBL has a non-empty JikanFile.
        For i = 0 To 366
            Nenkan(i) = workNenKan(i).Clone(workNenKan(i))
            If gintCalender = 1 And (WorkNnTBL(i).JikanFile <> "") Then
                ActualRecords(i) = WorkNnTBL(i).Clone(WorkNnTBL(i))
            End If
        Next i
        ' Signals elsewhere that the yearly data changed.
        gintUpdateFlg = 1
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    Private Sub picCalender_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picCalender.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Static Busy drops clicks that arrive through DoEvents while a click is still being
        ' handled.
        Static Busy As Short

        Dim i As Short
        Dim iCal As Short
        Dim intYOBI As String
        Dim j As Short


        If Busy = 1 Then
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        Busy = 1
        ' Column = Int((X + 1% of width) / column width), clamped to 6. Example: a width of 700
        ' and X = 95 give (95 + 7) / 100 = 1.02, which is column 1.
        iCal = Int((X + picCalender.Width * 0.01) / (picCalender.Width / 7))
        If iCal > 6 Then iCal = 6
        ' Subtracting 0.78 of a row skips the header. With a height of 700, Y = 150 gives 0.72,
        ' which is week row 0, and Y = 180 gives 1.02, which is row 1. Y below 78 goes negative
        ' and is rejected below.
        j = Int((Y - picCalender.Height / 7 * 0.78) / (picCalender.Height / 7))

        If j < 0 Or j >= 6 Then
            Busy = 0
            Exit Sub
        End If
        If CalendarGrid(iCal, j) <= 0 Then
            Busy = 0
            Exit Sub
        End If
        ' The form counts as modified as soon as a valid cell is chosen.
        UpdateFlg = 1
        Select Case iCal
            Case 0
                intYOBI = "（月）"
            Case 1
                intYOBI = "（火）"
            Case 2
                intYOBI = "（水）"
            Case 3
                intYOBI = "（木）"
            Case 4
                intYOBI = "（金）"
            Case 5
                intYOBI = "（土）"
            Case 6
                intYOBI = "（日）"
            Case Else
                intYOBI = "（曜日エラー）"
        End Select
        ' Caption made of the month text, "/day " and the weekday label for the column, e.g. "/5
        ' （水）".
        workDaysetcap = gstrNENGETU(workNenKan(CalendarGrid(iCal, j)).intNenGetu) & Format(workNenKan(CalendarGrid(iCal, j)).intNiti, "\/#0 ") & intYOBI
        ' The day index and its nine intJigen values are placed in shared variables before the
        ' dialog opens.
        workNenIndex = CalendarGrid(iCal, j)
        ReDim workIJigen(8)
        For i = 0 To 8
            workIJigen(i) = workNenKan(workNenIndex).intJigen(i)
        Next i
        If gintCalender = 0 Then
            frmCalChilSet.ShowDialog()
        Else
            ' Mode 1 loads this day's record into WorkNnTBL for frmCalChilSet2. FormClosed commits
            ' it if JikanFile is non-empty.
            WorkNnTBL(workNenIndex) = ActualRecords(workNenIndex).Clone(ActualRecords(workNenIndex))
            ' When the day has no starting number yet, the loop walks back to the nearest earlier
            ' day (down to index 1) with ClassSlotNumbers(0) > 0. It then numbers each period
            ' whose gintobiNum flag is set, wrapping past obiMAX to 1. Example: obiMAX 3, a start
            ' of 2 and two flagged periods give 3, then 1. Slot 0 keeps the last number.
            If strOBIflg <> "" And ActualRecords(workNenIndex).ClassSlotNumbers(0) = 0 Then
                Dim wobino As Short
                wobino = 0
                i = workNenIndex
                Do Until i <= 0
                    wobino = ActualRecords(i).ClassSlotNumbers(0)
                    If wobino > 0 Then
                        Exit Do
                    End If
                    i -= 1
                Loop
                For i = 1 To gintHMAX
                    ' A day with intDayindex 0 gets zero in every period slot, and slot 0 keeps
                    ' the value found by the backward walk.
                    If workNenKan(workNenIndex).intDayindex > 0 Then
                        If gintobiNum(((workNenKan(workNenIndex).intDayindex - 1) * 8) + i) > 0 Then
                            wobino += 1
                            If wobino > obiMAX Then
                                wobino = 1
                            End If
                            WorkNnTBL(workNenIndex).ClassSlotNumbers(i) = wobino
                        End If
                    Else
                        WorkNnTBL(workNenIndex).ClassSlotNumbers(i) = 0
                    End If
                Next i
                WorkNnTBL(workNenIndex).ClassSlotNumbers(0) = wobino

            End If
            frmCalChilSet2.ShowDialog()
        End If

        ' Repaints after either dialog so the changed colours and text appear.
        Call subpicCalenderDISP()
        Busy = 0
        Me.BringToFront()
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
