' Lets the user pick a calculation period as a start month and day and an end month and day,
' working on the shared PeriodStart, PeriodStartDay, PeriodEnd and PeriodEndDay values. Load fills
' both month lists from gstrNENGETU and selects the stored period, and each month change rebuilds
' its day list. On closing after the execute button, any change is confirmed. The start and end
' are then put in order and written back, and gintKeisan is marked for the months inside the
' period.
Option Strict Off
Option Explicit On
Friend Class frmKikan

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by any month or day change; Load clears it at the end so that selections made
    ''' during setup do not count as edits.
    ''' </summary>
    Dim UpdateFlg As Short
    ''' <summary>
    ''' 0 until a button is pressed, 1 after execute, 2 after cancel; closing the window any other
    ''' way keeps 0 and saves nothing.
    ''' </summary>
    Dim endType As Short = 0
	
	Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.TextChanged, _cmbNenGetu_0.TextChanged
        ' Edited month text is treated like a new selection, so the day list is rebuilt.
        Call cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub
	
	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.SelectedIndexChanged, _cmbNenGetu_0.SelectedIndexChanged
        Dim Index, i As Short
        ' The Tag picks the pair of lists: 0 for the start month and day, 1 for the end month and
        ' day.
        Select Case CShort(eventSender.Tag)
            Case 0
                _hinichi_0.Items.Clear()
                ' The 1-based month position sets how many day entries are built.
                Index = MonthDays(eventSender.SelectedIndex + 1)
                For i = 1 To Index Step 1
                    ' Days are padded to two characters: 5 gives " 5" and 12 gives "12".
                    _hinichi_0.Items.Insert(i - 1, Strings.Right(" " & Trim(Str(i)), 2))
                Next i
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                Index = MonthDays(eventSender.SelectedIndex + 1)
                For i = 1 To Index Step 1
                    _hinichi_1.Items.Insert(i - 1, Strings.Right(" " & Trim(Str(i)), 2))
                Next i
                ' The end day defaults to the last day of the month, so the end month is covered
                ' in full.
                _hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select
        UpdateFlg = 1
	End Sub

    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
        Select Case CShort(eventSender.Tag)
            Case 0     '実行ボタン
                endType = 1
                Call Me.Close()
            Case 1      'キャンセルボタン
                endType = 2
                Call Me.Close()
            Case 2      'ヘルプボタン
                Call subHELPOpen(Me, "html/20075k8g.htm")
        End Select
    End Sub

    Private Sub frmKikan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Short
        UpdateFlg = 0
        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False
        _cmbNenGetu_0.Items.Clear()
        _cmbNenGetu_1.Items.Clear()
        For I = 1 To 12 Step 1
            _cmbNenGetu_0.Items.Add(gstrNENGETU(I))
            _cmbNenGetu_1.Items.Add(gstrNENGETU(I))
        Next I


        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True

        For I = 1 To 12 Step 1

            If PeriodStart = gstrNENGETU(I) Then
                _cmbNenGetu_0.SelectedIndex = I - 1
                ' Selecting the month above has already rebuilt this day list, so the stored day
                ' can be chosen from it.
                _hinichi_0.SelectedIndex = Val(PeriodStartDay) - 1
            End If

            If PeriodEnd = gstrNENGETU(I) Then
                _cmbNenGetu_1.SelectedIndex = I - 1
                _hinichi_1.SelectedIndex = Val(PeriodEndDay) - 1
            End If

        Next I

        UpdateFlg = 0
        Call Me.CenterToParent()
    End Sub

    Private Sub frmKikan_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Response As Short
        Dim Now_Renamed As Short
        Dim Index As Short
        ' Yes keeps the save, No turns it into a discard, and Cancel keeps the form open.
        If endType = 1 And UpdateFlg = 1 Then
            Response = MsgBox("計算期間の設定内容を変更しますか？", MsgBoxStyle.YesNoCancel, "カレンダ設定")
            Select Case Response
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        If (endType = 2) Or (endType = 0) Then
            Exit Sub
        End If

        Call SetMousePtr(gintMOUSE_HOURGLASS)


        Dim Bgetu, Bhini, SGetu, SHini As Short

        Bgetu = _cmbNenGetu_0.SelectedIndex
        SGetu = _cmbNenGetu_1.SelectedIndex
        Bhini = _hinichi_0.SelectedIndex
        SHini = _hinichi_1.SelectedIndex

        ' The earlier month becomes the start; with the same month, the earlier day does.
        If Bgetu > SGetu Then

            Bgetu = _cmbNenGetu_1.SelectedIndex
            SGetu = _cmbNenGetu_0.SelectedIndex
            Bhini = _hinichi_1.SelectedIndex
            SHini = _hinichi_0.SelectedIndex

        ElseIf (Bgetu = SGetu) And (Bhini > SHini) Then

            Bhini = _hinichi_1.SelectedIndex
            SHini = _hinichi_0.SelectedIndex

        End If

        PeriodStart = gstrNENGETU(Bgetu + 1)
        ' The day text is read from the list that Bhini came from. If the months are equal, both
        ' lists hold the same days, so either list gives the right text.
        PeriodStartDay = CMBGetItemString(If(_cmbNenGetu_0.SelectedIndex > _cmbNenGetu_1.SelectedIndex, _hinichi_1, _hinichi_0), Bhini)
        PeriodEnd = gstrNENGETU(SGetu + 1)
        PeriodEndDay = CMBGetItemString(If(_cmbNenGetu_0.SelectedIndex > _cmbNenGetu_1.SelectedIndex, _hinichi_0, _hinichi_1), SHini)

        Now_Renamed = 0
        ' Months from the start through the end, inclusive, get 1 and all others get 0; a start at
        ' position 4 and an end at 6 mark positions 4, 5 and 6.
        For Index = 1 To 12
            If PeriodStart = gstrNENGETU(Index) Then Now_Renamed = 1
            gintKeisan(Index) = Now_Renamed
            If PeriodEnd = gstrNENGETU(Index) Then Now_Renamed = 0
        Next Index

        UpdateFlg = 1
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_1.TextChanged, _hinichi_0.TextChanged
        UpdateFlg = 1
    End Sub
End Class
