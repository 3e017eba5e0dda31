' Lets the user set the output date text for each weekday row, editing a working copy in pstrDay
' and copying it back to shared globals when the form closes. Load takes each row's starting text
' from the CSV dates, the print dates or the basic weekday labels, depending on gintPCDateFlg, and
' shows labels and dates side by side in two grids. Quick-set buttons work out day offsets from
' the labels and fill dates from a start date the user types, while grid edits and the Text4
' overlay keep pstrDay in step. FormClosing writes pstrDay back unless modeFLG marks a cancel.
Option Strict Off
Option Explicit On

Friend Class frmDateSet
	Inherits System.Windows.Forms.Form
	' 日付の設定
    Public Command_Renamed() As System.Windows.Forms.Button
    Public Command2() As System.Windows.Forms.Button
	''' <summary>
	''' FormClosing saves pstrDay for modes 0 and 6 and discards it for 2 and 7.
	''' </summary>
	Private modeFLG As Integer '処理モード  0...シーツ変更時日付自動入力  1...設定終了キーが押された　2...キャンセルキーが押された

    ''' <summary>
    ''' Row of GridJigen that Text4 writes back to; set by a double-click and by any cell value
    ''' change.
    ''' </summary>
    Private ActivRow As Integer 'アクティブセル

    ''' <summary>
    ''' Slot 0 holds the row count as text and slots 1 to gintDay hold each row's date text; slots 0
    ''' to 12 are copied to the globals on close.
    ''' </summary>
    Private pstrDay(14) As String
	
	'●シーツ変更時日付自動入力
	Private Sub Command1_Click(ByRef Index As Integer)
        ' Set before the Index check, so the flag is raised even for an index neither branch
        ' handles.
        gintUpdateFlg = 1 '書き込み要求フラグを立てる
		
		Select Case Index
			Case 0 'シーツ変更時日付自動入力
				modeFLG = 0
				Me.Close()
            Case 2
                modeFLG = 2
                Me.Close()
            End Select
		
	End Sub
	
	'曜日+日付のコマンドボタン
    Private Sub Command_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command_2.Click, _Command_0.Click, _Command_1.Click
        ' The clicked button's Tag picks the date format below: 0, 1 or 2.
        Dim Index As Integer = eventSender.Tag
        Dim intHOS1 As Integer
        Dim intHOS2 As Integer
        Dim intHOS(14) As Integer
        Dim dateFIRST As Date
        Dim dateSTART As String
        Dim intBUMON As Integer
		'日付の簡単設定
		'日付（起点日付）を取得
        dateFIRST = Today
        ' Each pass adds dateFIRST.ToOADate days to OA day 1, which gives the next day, so the
        ' loop stops on today if it is Monday, else on the next Monday.
        While dateFIRST.DayOfWeek <> DayOfWeek.Monday
            dateFIRST = DateAdd(DateInterval.Day, dateFIRST.ToOADate, Date.FromOADate(1))
        End While
		'基本設定の曜日から日付の選択された曜日までの日数を求める
        For intHOS1 = 1 To gintDay
			If intHOS1 = 1 Then
				intHOS(1) = 0
			Else
				For intHOS2 = 1 To intHOS1
					'基本設定の曜日の値及び追加する値を求める
                    If InStr(gstrDay(intHOS2), Strings.Left(Trim(gstrDay(intHOS1)), 1)) > 0 Then
						If intHOS(intHOS1) = 0 Then
							intHOS(intHOS1) = intHOS2 - 1
						Else
							intHOS(intHOS1) = intHOS(intHOS1) + 7
						End If
						Exit For
					End If
				Next 
			End If
			If intHOS1 > 1 Then
				' Adding whole weeks keeps the offsets strictly increasing, so a repeated weekday
				' lands in a later week.
				Do While intHOS(intHOS1)  <=  intHOS(intHOS1 - 1) 
					intHOS(intHOS1) = intHOS(intHOS1) + 7
				Loop 
			End If
        Next
        ' The Monday found above is offered as the default start.
        dateSTART = InputBox("先頭の日付をYYYY/MM/ddの形式で入力してください", "日付の入力", Format(dateFIRST, "yyyy/MM/dd"))
        ' An empty answer, as from Cancel, leaves the grid and pstrDay unchanged.
        If dateSTART = "" Then Exit Sub

        If IsDate(dateSTART) Then
            '日付を生成する
            Select Case Index
                Case 0
                    For intBUMON = 1 To gintDay '部門数ループ
                        ' The start date plus the row's offset, formatted as the day number with a
                        ' leading space; format 1 adds the abbreviated weekday, format 2 also adds
                        ' the month.
                        pstrDay(intBUMON) = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Day, intHOS(intBUMON), CDate(dateSTART)), " d")
                        GridJigen(0, intBUMON).Value = pstrDay(intBUMON)
                    Next
                Case 1
                    For intBUMON = 1 To gintDay '部門数ループ
                        pstrDay(intBUMON) = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Day, intHOS(intBUMON), CDate(dateSTART)), " d (ddd)")
                        GridJigen(0, intBUMON).Value = pstrDay(intBUMON)
                    Next
                Case 2
                    For intBUMON = 1 To gintDay '部門数ループ
                        pstrDay(intBUMON) = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Day, intHOS(intBUMON), CDate(dateSTART)), " M/d (ddd)")
                        ' Only format 2 grows the grid when it has too few rows.
                        If GridJigen.RowCount < intBUMON + 1 Then GridJigen.RowCount = intBUMON + 1
                        GridJigen(0, intBUMON).Value = pstrDay(intBUMON)
                    Next

            End Select
            
        Else
            MsgBox(dateSTART & "は正しい日付と認識できません", , "日付の入力エラー")
        End If
		

    End Sub
	
	'●設定終了キーがクリックされたときの処理
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_2.Click, _Command2_3.Click, _Command2_1.Click
        Dim Index As Integer = eventSender.Tag
        Dim intHOS As Integer
        ' Reset first so every button except cancel leads FormClosing to save.
        modeFLG = 0
		
        Select Case Index
            ' Just closes, saving pstrDay as it stands.
            Case 0
            Case 1 '設定終了キーがクリックされたときの処理
                For intHOS = 1 To gintDay
                    ' Copies the edited column into pstrDay before the save on close.
                    pstrDay(intHOS) = GridJigen(0, intHOS).Value
                Next
            Case 2 'キャンセルキーがクリックされたときの処理
                modeFLG = 2
            Case 3 '初期化キーがクリックされたときの処理
                For intHOS = 1 To gintDay
                    ' Closing with mode 0 afterwards saves these blanks to the globals.
                    GridJigen(0, intHOS).Value = ""
                    pstrDay(intHOS) = ""
                Next
                fmdcPrnSetteiT.CheckDATE.CheckState = Windows.Forms.CheckState.Unchecked
        End Select

        Me.Close()
    End Sub

    Private Sub frmDateSet_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' While the overlay is shown, form keystrokes are passed on to Text4's own handler.
        If Text4.Visible = True Then
            Text4_KeyPress(Text4, New System.Windows.Forms.KeyPressEventArgs(Chr(KeyAscii)))
        End If

        Select Case KeyAscii
            ' Keys.Return and Keys.Escape equal the character codes 13 and 27, so they can be
            ' compared with KeyAscii.
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Escape 'Enter または Esc の場合
                If Text4.Visible = True Then
                    KeyAscii = 0
                End If

        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zeroed key is marked handled so the form does not process it further.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmDateSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '起動時処理
        Dim intHOS As Integer
		
        ' The arrays give index access to the designer buttons; slot 0 of Command2 is left empty.
        ReDim Command_Renamed(2)
        Command_Renamed(0) = _Command_0
        Command_Renamed(1) = _Command_1
        Command_Renamed(2) = _Command_2

        ReDim Command2(3)
        Command2(1) = _Command2_1
        Command2(2) = _Command2_2
        Command2(3) = _Command2_3

        Me.Text = "日付の設定"
		
		'サイズと位置
        Me.Height = 6143 / 15 / GSngSysFntHRatio
		
        Me.Width = 6000 / 15 / GSngSysFntHRatio
        ' Both sides are multiplied by 15 to compare in twips; the form moves to the left edge
        ' unless its left less 400 twips reaches the MDI width.
        If 15 * mdi2019.Width > (15 * Me.Left - 400) Then
            Me.Left = 0
        End If
        If 15 * mdi2019.Height > (15 * Me.Top - 400) Then
            Me.Top = 0
        End If
		'グリッド関連
        pstrDay(0) = Trim(Str(gintDay))
        ' Without the flag the print date wins over the label; with it the CSV date comes first,
        ' then the print date, then the label.
        For intHOS = 1 To 12
            If gintPCDateFlg = 0 Then
                If Trim(gstrPrintDATE(intHOS)) <> "" Then
                    pstrDay(intHOS) = Trim(gstrPrintDATE(intHOS))
                Else
                    pstrDay(intHOS) = gstrDay(intHOS)
                End If
            Else
                If Trim(gstrCSVDATE(intHOS)) <> "" Then
                    pstrDay(intHOS) = Trim(gstrCSVDATE(intHOS))
                ElseIf (Trim(gstrPrintDATE(intHOS)) <> "") Then
                    pstrDay(intHOS) = Trim(gstrPrintDATE(intHOS))
                Else
                    pstrDay(intHOS) = gstrDay(intHOS)
                End If
            End If
        Next
        ' Row 0 of each grid is a heading, and rows 1 to gintDay hold data.
        GridYoubi.RowCount = gintDay + 1
        GridYoubi(0, 0).Value = "基本設定の曜日"
        GridYoubi(0, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        For intHOS = 1 To gintDay
            GridYoubi(0, intHOS).Value = gstrDay(intHOS)
            GridYoubi(0, intHOS).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Next
        GridJigen.RowCount = gintDay + 1
        GridJigen(0, 0).Value = "出力する日付と曜日"
        GridJigen(0, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        For intHOS = 1 To gintDay
            GridJigen(0, intHOS).Value = pstrDay(intHOS)
            GridJigen(0, intHOS).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Next
        FandS.DGVHead(GridJigen)
        FandS.DGVHead(GridYoubi)

    End Sub

    Private Sub frmDateSet_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resetting the size on every resize keeps the form at a fixed size.
        Me.Height = 6143 / 15 / GSngSysFntHRatio
        Me.Width = 6000 / 15 / GSngSysFntHRatio

    End Sub

    Private Sub frmDateSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim intHOS As Integer
        ' An open Text4 edit cancels the close and is committed instead, so the user must close
        ' again.
        If Text4.Visible = True Then
            eventArgs.Cancel = True
            Text4_Leave(Text4, New System.EventArgs())
        Else
            Select Case modeFLG
                Case 2, 7
                    '何もしないでウィンドウを閉じる
                Case 0, 6
                    ' The same flag that chose the source in Load picks which global set receives
                    ' pstrDay.
                    If (gintPCDateFlg = 0) Then
                        For intHOS = 0 To 12
                            gstrPrintDATE(intHOS) = pstrDay(intHOS)
                        Next
                    Else
                        For intHOS = 0 To 12
                            gstrCSVDATE(intHOS) = pstrDay(intHOS)
                        Next
                    End If
            End Select
        End If
    End Sub

    Private Sub GridJigen_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridJigen.CellMouseDoubleClick

        ' Only records the row; Text4 is placed over it by the key code 11 branch of
        ' Text4_KeyDown.
        ActivRow = eventArgs.RowIndex

    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        With Me.Text4
            If .Text <> "" Then
                '値があればすべて選択
                .SelectionStart = 0
                .SelectionLength = Len(Text4.Text)
            End If
        End With
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return 'Enterのときグリッドにフォーカスを移す
                Me.GridJigen.Enabled = True
                Me.GridJigen.Focus()
            ' Commits the text to the current row, reloads it and moves Text4 over that cell's
            ' display rectangle.
            Case 11

                GridJigen(0, ActivRow).Value = Text4.Text
                ' On the last row the grid takes focus back.
                If ActivRow + 1 = GridJigen.RowCount Then
                    Me.GridJigen.Enabled = True
                    Me.GridJigen.Focus()
                End If
                Text4.Text = GridJigen(0, ActivRow).Value
                Text4.Top = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Top + GridJigen.Top
                Text4.Left = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Left + GridJigen.Left
                Text4.Height = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Height
                Text4.Width = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Width

            Case System.Windows.Forms.Keys.Escape
                ' Reloads the cell's value without writing, then returns focus to the grid.
                Text4.Text = GridJigen(0, ActivRow).Value
                Me.GridJigen.Enabled = True
                Me.GridJigen.Focus()

        End Select

    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return 'Enter の場合
                KeyAscii = 0
                ' Enter commits through Text4_Leave, which also hides the overlay.
                Text4_Leave(Text4, New System.EventArgs())

            Case System.Windows.Forms.Keys.Escape
                KeyAscii = 0
                ' Escape reloads the cell's value first, so the commit that follows writes back
                ' the unchanged text.
                Text4.Text = GridJigen(0, ActivRow).Value

                Text4_Leave(Text4, New System.EventArgs())

        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        ' Writing the cell also fires CellValueChanged, which updates pstrDay as well.
        GridJigen(0, ActivRow).Value = Text4.Text
        Text4.Visible = False
        pstrDay(ActivRow) = Text4.Text
        Me.GridJigen.Enabled = True

    End Sub

    Private Sub frmDateSet_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A blank first CSV date runs the quick-set with the third button as sender, so the user
        ' is asked for a start date as soon as the form appears.
        If Trim(gstrCSVDATE(1)) = "" Then
            Command_Renamed_Click(Command_Renamed(2), New System.EventArgs())
        End If
    End Sub

    Private Sub GridJigen_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridJigen.CellValueChanged
        ' Row 0 holds the heading text. This also fires when Load and the quick-set buttons fill
        ' cells. It keeps the working copy in step; FormClosing saves it unless Cancel is pressed.
        If e.RowIndex > 0 Then
            ' Moving ActivRow here means a later Text4 commit goes to the most recently changed
            ' row.
            ActivRow = e.RowIndex
            pstrDay(ActivRow) = GridJigen.Item(e.ColumnIndex, e.RowIndex).Value.ToString
        End If
    End Sub
End Class
