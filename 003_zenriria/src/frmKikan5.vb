' Lets the user pick a start and end month and day, then, after the user confirms, clears the
' recorded lesson and event data for every day in that range. Choosing a month rebuilds that
' side's day list, and each change marks the range as edited. Load restores the previously chosen
' range from the shared gstrInST, gstrInSTD, gstrInED and gstrInEDD values. The OK, Cancel and
' Help buttons set endType, and the closing handler uses endType and UpdateFlg to decide whether
' to ask, clear ActualRecords and write the chosen range back to the shared values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmKikan5
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 by any month or day change and reset to 0 at the end of Load, so it means the user
    ''' edited the range after the form opened.
    ''' </summary>
    Dim UpdateFlg As Short
    ''' <summary>
    ''' 0 means the form closed without OK or Cancel, 1 means OK, 2 means Cancel or a declined
    ''' prompt; FormClosing only clears data when it is 1.
    ''' </summary>
    Dim endType As Short = 0
    Private Sub cmbNenGetu_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.TextChanged, _cmbNenGetu_0.TextChanged
        Dim Index As Short = eventSender.Tag
        ' Typed month text goes through the same day-list rebuild as a list selection.
        cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub

    Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.SelectedIndexChanged, _cmbNenGetu_0.SelectedIndexChanged
        Dim I As Short
        Select Case CShort(eventSender.Tag)
            Case 0
                _hinichi_0.Items.Clear()
                ' Month index i yields MonthDays(i + 1) entries, each right-aligned to two
                ' characters, so a 30-day month lists " 1" through "30".
                For I = 1 To MonthDays(eventSender.SelectedIndex + 1)
                    _hinichi_0.Items.Insert(I - 1, VB.Right(" " & Trim(Str(I)), 2))
                Next I
                ' A new start month defaults to its first day.
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                For I = 1 To MonthDays(eventSender.SelectedIndex + 1)
                    _hinichi_1.Items.Insert(I - 1, VB.Right(" " & Trim(Str(I)), 2))
                Next I
                ' A new end month defaults to its last day, so a 30-day month selects index 29,
                ' which is "30".
                _hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select
        UpdateFlg = 1
    End Sub
    Private Sub ComOkCancel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_2.Click, _ComOkCancel_1.Click, _ComOkCancel_0.Click
        Select Case CShort(eventSender.Tag)
            Case 0
                ' All four lists need a selection before OK can close the form.
                If _cmbNenGetu_0.SelectedIndex < 0 Or _cmbNenGetu_1.SelectedIndex < 0 _
                    Or _hinichi_0.SelectedIndex < 0 Or _hinichi_1.SelectedIndex < 0 Then

                    MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "未入力項目があります")
                Else
                    endType = 1
                    Me.Close()
                End If
            Case 1
                endType = 2
                Me.Close()
            Case 2
                subHELPOpen(Me, "html/20075jjk2.htm") 'ヘルプファイル名
        End Select
    End Sub
    Private Sub frmKikan5_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Short
        UpdateFlg = 0

        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False
        _cmbNenGetu_0.Items.Clear()
        _cmbNenGetu_1.Items.Clear()
        For I = 1 To 12
            _cmbNenGetu_0.Items.Add(gstrNENGETU(I))
            _cmbNenGetu_1.Items.Add(gstrNENGETU(I))
        Next
        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True
        ' Setting SelectedIndex raises SelectedIndexChanged, which fills both day lists before
        ' their indexes are set.
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0
        For I = 1 To 12
            If gstrInST = gstrNENGETU(I) Then
                _cmbNenGetu_0.SelectedIndex = I - 1
                ' The stored day text is converted to a number and used as a zero-based index, so
                ' "5" selects index 4.
                _hinichi_0.SelectedIndex = Val(gstrInSTD) - 1
            End If
            If gstrInED = gstrNENGETU(I) Then
                _cmbNenGetu_1.SelectedIndex = I - 1
                _hinichi_1.SelectedIndex = Val(gstrInEDD) - 1
            End If
        Next I
        ' The event handlers raised during Load set the flag, so it is cleared here so that only
        ' user edits count.
        UpdateFlg = 0
        '移動可能なフォームのための中央位置表示メソッド
        Me.CenterToParent()
    End Sub
    Private Sub frmKikan5_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim I, J, S As Short
        Dim sMONTH, eMONTH, sDAY, eDAY As Short
        Dim stN, edN, edN1 As Short
        Dim i2, j2, workC1, workC2, workM1, workJigen, CCMAX As Short
        Dim RetArr(3) As Short
        Dim RetArr2(16) As Short

        ' The prompt appears only after an edited OK. Yes keeps clearing, No skips it, and Cancel
        ' keeps the form open. An unedited OK clears the range without asking.
        If endType = 1 And UpdateFlg = 1 Then
            Select Case CShort(MsgBox("指定期間の授業と行事の実績データを一括して削除しますか？", MsgBoxStyle.YesNoCancel, "授業実績一括削除"))
                Case vbYes
                    endType = 1
                Case vbNo
                    endType = 2
                Case vbCancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If
        If endType = 2 Or endType = 0 Then
            Exit Sub
        End If
        SetMousePtr(gintMOUSE_HOURGLASS)  'マウスポインターを砂時計に
        sMONTH = _cmbNenGetu_0.SelectedIndex
        eMONTH = _cmbNenGetu_1.SelectedIndex
        sDAY = _hinichi_0.SelectedIndex
        eDAY = _hinichi_1.SelectedIndex

        ' If the end month comes first, both the months and the days are swapped. In the same
        ' month, only the days are swapped, so the start is always the earlier date.
        If sMONTH > eMONTH Then
            sMONTH = _cmbNenGetu_1.SelectedIndex
            eMONTH = _cmbNenGetu_0.SelectedIndex

            sDAY = _hinichi_1.SelectedIndex
            eDAY = _hinichi_0.SelectedIndex
        ElseIf sMONTH = eMONTH And sDAY > eDAY Then
            sDAY = _hinichi_1.SelectedIndex
            eDAY = _hinichi_0.SelectedIndex
        End If
        gstrInST = gstrNENGETU(sMONTH + 1)
        ' When the months were swapped, the start day index came from _hinichi_1, so its text is
        ' read from that list.
        gstrInSTD = CMBGetItemString(If(_cmbNenGetu_0.SelectedIndex > _cmbNenGetu_1.SelectedIndex, _hinichi_1, _hinichi_0), sDAY)
        gstrInED = gstrNENGETU(eMONTH + 1)
        gstrInEDD = CMBGetItemString(If(_cmbNenGetu_0.SelectedIndex > _cmbNenGetu_1.SelectedIndex, _hinichi_0, _hinichi_1), eDAY)

        J = 0
        For S = 1 To 12
            If gstrInST = gstrNENGETU(S) Then
                J = 1
            End If

            If gstrInED = gstrNENGETU(S) Then
                J = 0
            End If
        Next S

        stN = 0
        edN = 0
        For I = 1 To 366
            ' Each record's date is compared with month text plus "/" plus day text parsed by
            ' CDate. The search stops at the end date, and stN or edN stays 0 when no record
            ' matches.
            If ActualRecords(I).atDate = CDate(gstrInST & "/" & gstrInSTD) Then
                stN = I
            End If
            If ActualRecords(I).atDate = CDate(gstrInED & "/" & gstrInEDD) Then
                edN = I
                Exit For
            End If
        Next I

        edN1 = 0

        For workNenIndex = stN To edN
            ActualRecords(workNenIndex).JikanFile = ""
            ActualRecords(workNenIndex).ClassSlotNumbers(0) = 0
            For S = 1 To gintHMAX
                ActualRecords(workNenIndex).ClassSlotNumbers(S) = 0
            Next S

            workC1 = 1
            workC2 = gintHMAX
            workM1 = 1
            ' Every branch sets CCMAX to ClassCountMax, and CLMAX is raised to it if lower, so all
            ' class slots up to ClassCountMax are cleared.
            If ActualRecords(workNenIndex).CLMAX = 0 Then
                CCMAX = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            ElseIf ActualRecords(workNenIndex).CLMAX < ClassCountMax Then
                CCMAX = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            Else
                CCMAX = ClassCountMax
            End If
            ' For each period from 1 to gintHMAX and each class slot, the lesson and teacher
            ' numbers are zeroed, along with the slot's class number.
            For i2 = workC1 To workC2
                For j2 = workM1 To CCMAX
                    workJigen = j2
                    ActualRecords(workNenIndex).ClassSlots(workJigen).LessonNumbers(i2) = 0
                    ActualRecords(workNenIndex).ClassSlots(workJigen).TeacherNumbers(i2) = 0
                    ActualRecords(workNenIndex).ClassSlots(workJigen).ClassNumber = 0
                Next j2
            Next i2
            ' The day is left with no class count once its slots are empty.
            ActualRecords(workNenIndex).CLMAX = 0
        Next workNenIndex

        UpdateFlg = 1
        ' Marks the shared data as changed for the rest of the program.
        gintUpdateFlg = 1
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_1.TextChanged, _hinichi_0.TextChanged
        ' A change to either day marks the range as edited, which brings up the prompt on OK.
        UpdateFlg = 1

    End Sub
End Class
