' Lets the user choose a start and end month and day, and on confirmation marks every day record
' between them as a closure (休業) with its lessons cleared. The month combos are filled from
' gstrNENGETU, and choosing a month refills its day combo with that month's day count. The period
' from the previous run is restored from gstrInST, gstrInSTD, gstrInED and gstrInEDD. OK only
' checks the input and closes with endType 1. The real work runs in FormClosing: it puts the two
' dates in order, writes them back to those globals, finds their positions in ActualRecords,
' clears each day in the span and raises gintUpdateFlg.
Option Strict Off
Option Explicit On
Friend Class frmKikan3
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Set to 1 whenever a month or day selection changes. FormClosing asks for confirmation only
    ''' when it is 1.
    ''' </summary>
    Dim UpdateFlg As Short
	''' <summary>
	''' Records how the form is closing: 0 when closed other than by the buttons, 1 for OK, 2 for
	''' Cancel or a No answer. Only 1 leads FormClosing to write the closure.
	''' </summary>
	Dim endType As Short = 0
	
	Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.TextChanged, _cmbNenGetu_1.TextChanged
		Dim Index As Short = eventSender.Tag
		' A typed month name goes through the same day-list refill as a pick from the list.
		cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
	End Sub
	
	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.SelectedIndexChanged, _cmbNenGetu_1.SelectedIndexChanged
		Dim Index As Short = eventSender.Tag
		Dim j As Short
		Dim I_j As Short
		
		Select Case Index
			Case 0
				_hinichi_0.Items.Clear()
				' The month's list position plus one is taken as the month number, so the fourth
				' entry asks MonthDays for 4 and the day list gets that many entries.
				I_j = basFileN.MonthDays(eventSender.SelectedIndex + 1)
				
				For j = 1 To I_j
					' Day labels are right-aligned to two characters, so 5 becomes " 5" and 12
					' stays "12".
					_hinichi_0.Items.Insert(j - 1, Strings.Right(" " & Trim(Str(j)), 2))
				Next 
				_hinichi_0.SelectedIndex = 0 '１行目を表示
			Case 1
				_hinichi_1.Items.Clear()
				I_j = basFileN.MonthDays(eventSender.SelectedIndex + 1)
				
				For j = 1 To I_j
					_hinichi_1.Items.Insert(j - 1, Strings.Right(" " & Trim(Str(j)), 2))
				Next 
				' The end date defaults to the month's last day, so a 30-day month selects index
				' 29.
				_hinichi_1.SelectedIndex = basFileN.MonthDays(eventSender.SelectedIndex + 1) - 1
		End Select
		
		UpdateFlg = 1
		
	End Sub
	
	Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
		Dim Index As Short = eventSender.Tag
		Select Case Index
			Case 0
				'        基本処理
				If _cmbNenGetu_0.SelectedIndex < 0 Or _cmbNenGetu_1.SelectedIndex < 0 Or _hinichi_0.SelectedIndex < 0 Or _hinichi_1.SelectedIndex < 0 Then
                    ' All four combos need a selection before OK can close the form.
                    MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.Exclamation, "未入力項目があります")
                    Exit Sub
				Else
					endType = 1
					Me.Close()
				End If
			Case 1
				'        キャンセルされた時の処理
				endType = 2
				Me.Close()
			Case 2
				' The third button opens the help page and leaves the dialog open.
				Call fileout.subHELPOpen(Me, "html/20075jjk2.htm")
		End Select
	End Sub
	
	Private Sub frmKikan3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim k As Short
		UpdateFlg = 0
		_cmbNenGetu_0.Enabled = False ''' 非表示
		_cmbNenGetu_1.Enabled = False ''' 非表示
        ' 期間コンボリストセット
        _cmbNenGetu_0.Items.Clear()
		
		_cmbNenGetu_1.Items.Clear()
		
		For k = 1 To 12
			
			'休業期間は年間まで
			_cmbNenGetu_0.Items.Add((gstrNENGETU(k)))
            _cmbNenGetu_1.Items.Add((gstrNENGETU(k)))

        Next k

        _cmbNenGetu_0.Enabled = True ''' 表示
        _cmbNenGetu_1.Enabled = True ''' 表示

        '期間最初から初期表示
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        ' The day selections are set after the month selections, because setting a month
        ' repopulates its day combo.
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0


        For k = 1 To 12
            ' Restores the period stored by the previous run. A matching month name selects that
            ' month, and the saved day text, for example " 5", selects index 4.
            If gstrInST = gstrNENGETU(k) Then
                _cmbNenGetu_0.SelectedIndex = k - 1
                _hinichi_0.SelectedIndex = Val(gstrInSTD) - 1
            End If
            If gstrInED = gstrNENGETU(k) Then
                _cmbNenGetu_1.SelectedIndex = k - 1
                _hinichi_1.SelectedIndex = Val(gstrInEDD) - 1
            End If
        Next k

        ' The selections made while loading fire the change handlers, so the flag is reset here to
        ' count only the user's own changes.
        UpdateFlg = 0
        Me.CenterToParent()

    End Sub
	
	Private Sub frmKikan3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
        ' If nothing changed since loading, OK skips this question and the shown period is still
        ' applied.
        If endType = 1 And UpdateFlg = 1 Then
            Select Case MsgBox("指定期間に休業を一括して設定しますか？", MsgBoxStyle.YesNoCancel, "休業一括入力")
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    ' Cancel keeps the dialog open, with endType still 1.
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If
		If endType = 2 Or endType = 0 Then Exit Sub
		
		Call SetMousePtr(gintMOUSE_HOURGLASS)
		
		Dim itemStartNen As Short
		Dim itemStartTuki As Short
		Dim itemStartHi As Short
		Dim itemEndNen As Short
		Dim itemEndTuki As Short
		Dim itemEndHi As Short
		
		Dim NencountMAX As Short
		Dim ecountMAX As Short
		Dim Endayini As Short
		Dim Entouini As Short
		
		Dim Startday As Short
		
		Dim idxNen As Short
		Dim idxETsuki As Short
		Dim idxEYo As Short
		Dim idxLNo As Short
		Dim idxNo As Short
		Dim idxStartNo As Short
		Dim idxEndNo As Short

        itemStartNen = _cmbNenGetu_0.SelectedIndex
        itemEndNen = _cmbNenGetu_1.SelectedIndex
        itemStartHi = _hinichi_0.SelectedIndex
        itemEndHi = _hinichi_1.SelectedIndex

        '        期間の設定がおかしくないか見る
        If itemStartNen > itemEndNen Then
            ' 2月ー5月  - 5月ー2月
            itemStartNen = _cmbNenGetu_1.SelectedIndex
            itemEndNen = _cmbNenGetu_0.SelectedIndex
            itemStartHi = _hinichi_1.SelectedIndex
            itemEndHi = _hinichi_0.SelectedIndex
        ElseIf itemStartNen = itemEndNen Then
            '2月２日ー2月１日の設定
            If itemStartHi > itemEndHi Then
                itemStartHi = _hinichi_1.SelectedIndex
                itemEndHi = _hinichi_0.SelectedIndex
            End If
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''
        ''' 期間の指定のグローバル変数に代入
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        gstrInST = gstrNENGETU(itemStartNen + 1)
        ' The day text is read from the day combo that belongs to the chosen month. For example, a
        ' start of March 10 and an end of February 5 give a start of February at day index 4,
        ' taken from the end-day combo.
        gstrInSTD = FandS.CMBGetItemString(If(itemStartNen = _cmbNenGetu_0.SelectedIndex, _hinichi_0, _hinichi_1), itemStartHi)
        gstrInED = gstrNENGETU(itemEndNen + 1)
        gstrInEDD = FandS.CMBGetItemString(If(itemEndNen = _cmbNenGetu_1.SelectedIndex, _hinichi_1, _hinichi_0), itemEndHi)

        '''''''''''''''''''''''''''''''''''''''''''''''''''
        ''' 休業を追加する部分の処理
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        '        期間が２年にまたがっているかのチェック（今年に戻っている場合）
        Entouini = 0
        For idxNen = 1 To 12
            If gstrInST = gstrNENGETU(idxNen) Then Entouini = 1
            If gstrInED = gstrNENGETU(idxNen) Then Entouini = 0 '再度各年内に
        Next idxNen
        '
        ' 休業開始年月日の年月日構造体インデックスを求める処理
        Startday = 0
        Endayini = 0
        For idxETsuki = 1 To 366
            '設定期間年月日
            If ActualRecords(idxETsuki).atDate = CDate(gstrInST & "/" & gstrInSTD) Then
                Startday = idxETsuki
            End If
            '設定期間年月日
            If ActualRecords(idxETsuki).atDate = CDate(gstrInED & "/" & gstrInEDD) Then
                Endayini = idxETsuki
                Exit For
            End If
        Next idxETsuki
        NencountMAX = Startday
        ecountMAX = Endayini
        '休業をセット
        For workNenIndex = NencountMAX To ecountMAX
            ' Each day from the start index to the end index inclusive gets intJigen(0) set to 9
            ' and all its period flags cleared.
            Nenkan(workNenIndex).intJigen(0) = 9

            '（§０）時間設定をＯＦＦする。
            For idxEYo = 1 To gintHMAX
                ActualRecords(workNenIndex).ClassSlotNumbers(idxEYo) = 0
                Nenkan(workNenIndex).intJigen(idxEYo) = 0
            Next idxEYo

            ' 残業クリア
            itemStartTuki = 1
            itemEndTuki = gintHMAX
            idxStartNo = 1
            'インデックスをCNMAXに設定する。
            If ActualRecords(workNenIndex).CLMAX = 0 Then
                idxEndNo = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            ElseIf ActualRecords(workNenIndex).CLMAX < ClassCountMax Then
                idxEndNo = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            Else
                idxEndNo = ClassCountMax
            End If

            For idxETsuki = itemStartTuki To itemEndTuki
                For idxNo = idxStartNo To idxEndNo
                    idxLNo = idxNo
                    ActualRecords(workNenIndex).ClassSlots(idxLNo).LessonNumbers(idxETsuki) = 0
                    ActualRecords(workNenIndex).ClassSlots(idxLNo).TeacherNumbers(idxETsuki) = 0
                Next idxNo
            Next idxETsuki
            ActualRecords(workNenIndex).CLMAX = 0
        Next workNenIndex

        UpdateFlg = 1
		' Tells the rest of the program that the schedule data changed.
		gintUpdateFlg = 1
		
		
		Call SetMousePtr(gintMOUSE_DEFAULT)
		
	End Sub
	
	Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_0.TextChanged, _hinichi_1.TextChanged
		' Any change to a day combo counts as an edit for the closing confirmation.
		UpdateFlg = 1
	End Sub
End Class
