' Dialog for picking a start and end month and day; after a confirmed OK it resets every day in
' that span of the year table to its default calendar state. Load fills both month combos from
' basFileN.gstrNENGETU and reselects the stored period, and each month change rebuilds its paired
' day combo. The OK, Cancel and Help buttons record the outcome in endType and close the form.
' FormClosing does the actual work: it confirms only when endType is 1 and UpdateFlg shows a
' change, orders the two dates, saves them back to basFileN and rewrites the day entries between
' them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmKikan4
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 by any month or day change after loading finishes; Load clears it after its own
    ''' selections, and FormClosing asks for confirmation only when it is 1.
    ''' </summary>
    Private UpdateFlg As Short
    ''' <summary>
    ''' How the dialog ended: 0 when closed without a button, 1 after a valid OK, 2 after Cancel or
    ''' a declined confirmation; FormClosing rewrites the calendar only for 1.
    ''' </summary>
    Dim endType As Short = CType(0, Short)

    '**********************************************************************
    '機能          : TEXT変更イベント(cmbNenGetu_TextChanged)
    '
    '返り値        : なし
    '
    '機能説明      : NenGetu コンボは不要な分岐処理が多発するため
    '              : 一旦は無効化する.text 変更ではindex 再設定ができないためイベント調整を行う
    '
    '
    '備考          :

    '起動条件      :
    '**********************************************************************
    Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.TextChanged, _cmbNenGetu_1.TextChanged
        Dim Index As Short = eventSender.Tag
        ' Text edits don't move SelectedIndex, so the day list is rebuilt by calling the selection
        ' handler directly.
        cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub

    '**********************************************************************
    '機能          : SelectedIndexChangedイベント(cmbNenGetu_SelectedIndexChanged)
    '
    '返り値        : なし
    '機能説明      : コンボボックス（年度）　フォーカスイベント
    '
    '備考          :

    '起動条件      :
    '**********************************************************************
    Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.SelectedIndexChanged, _cmbNenGetu_1.SelectedIndexChanged
        ' Tag is 0 for the start combo and 1 for the end combo, choosing which day list to
        ' rebuild.
        Dim Index As Short = eventSender.Tag
        Dim G1 As Short
        Dim i As Short
        Select Case Index
            Case 0
                _hinichi_0.Items.Clear()
                ' MonthDays takes the 1-based month position, so SelectedIndex 0 looks up
                ' MonthDays(1).
                G1 = basFileN.MonthDays((eventSender.SelectedIndex) + 1)
                For i = 1 To G1
                    ' Day labels are right-aligned to two characters, e.g. 5 becomes " 5" and 12
                    ' stays "12"; FormClosing later stores these labels as the chosen day.
                    _hinichi_0.Items.Insert(i - 1, Microsoft.VisualBasic.Right(" " & VB.Trim(Str(i)), 2))
                Next i
                ' The start day defaults to the first day of the month.
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                G1 = basFileN.MonthDays((eventSender.SelectedIndex) + 1)
                For i = 1 To G1
                    _hinichi_1.Items.Insert(i - 1, Microsoft.VisualBasic.Right(" " & VB.Trim(Str(i)), 2))
                Next i
                ' The end day defaults to the last day, e.g. a 30-day month selects index 29.
                _hinichi_1.SelectedIndex = basFileN.MonthDays((eventSender.SelectedIndex) + 1) - 1
        End Select

        UpdateFlg = 1
    End Sub

	'***********************************************************************************
	'機能   :フォームのコマンドボタン　クリックイベント
	'
	'返り値 :なし
	'
	'機能説明 :
	'入力項目はすべて即座にバッファに格納
	'ＯＫボタン				:強制終了ＯＫ
	'キャンセルボタン	:強制終了ＣＡＮＣＥＬ
	'ヘルプボタン			:ヘルプ表示処理
	'
	'備考   :
	'***********************************************************************************
	Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
		Dim Index As Short = eventSender.Tag
		
		Select Case Index
			Case 0

                ' OK is refused while any of the four combos has no selection, and the dialog
                ' stays open.
                If _cmbNenGetu_0.SelectedIndex < 0 Or _cmbNenGetu_1.SelectedIndex < 0 _
                     Or _hinichi_0.SelectedIndex < 0 Or _hinichi_1.SelectedIndex < 0 Then
                    MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.Exclamation, "未入力項目があります")
                    Exit Sub

                Else
                    ' The reset itself runs in FormClosing, which Me.Close raises with endType =
                    ' 1.
                    endType = 1

                    Me.Close()

                End If
			Case 1 'キャンセルボタン

				endType = 2
				Me.Close()

			Case 2 'ヘルプボタン
                fileout.subHELPOpen(Me, "html/20075jjk.htm")
		End Select
	End Sub

    '***********************************************************************************
    '機能   : フォームロードイベント(frmKikan4_load)
    '
    '返り値 : なし
    '
    '機能説明 :
    '必要なオブジェクトをすべて初期化する
    '
    '備考   :
    '***********************************************************************************
    Private Sub frmKikan4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        '年度選択コンボ初期設定
        UpdateFlg = 0

        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False

        For i = 1 To 12
            _cmbNenGetu_0.Items.Add(basFileN.gstrNENGETU(i))
            _cmbNenGetu_1.Items.Add(basFileN.gstrNENGETU(i))
        Next i

        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True
        ' Setting index 0 raises SelectedIndexChanged, which fills the day combos; the day
        ' SelectedIndex assignments below depend on those lists existing.
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0

        For i = 1 To 12
            ' Restores the stored period. The month is set before the day because setting the
            ' month rebuilds the day list; Val(" 5") gives 5, i.e. index 4.
            If (basFileN.gstrInST = basFileN.gstrNENGETU(i)) Then
                _cmbNenGetu_0.SelectedIndex = i - 1
                _hinichi_0.SelectedIndex = Val(basFileN.gstrInSTD) - 1
            End If
            If basFileN.gstrInED = basFileN.gstrNENGETU(i) Then
                _cmbNenGetu_1.SelectedIndex = i - 1
                _hinichi_1.SelectedIndex = Val(basFileN.gstrInEDD) - 1
            End If

        Next

        ' The selections above also fire the change handlers, so the flag is cleared again to mean
        ' no user edit yet.
        UpdateFlg = 0
        Me.CenterToParent()
    End Sub


    '***********************************************************************************
    '機能   : フォームクロースイベント(frmKikan4_FormClosing)
    '
    '返り値 : なし
    '
    '機能説明 :
    ' 
    '
    '備考   :
    '***********************************************************************************
    Private Sub frmKikan4_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim Res As Short
        Dim i, j, n As Short
        Dim InSt, InStD, InED, InEDD As Short
        Dim UpDateID As Short
        Dim StCmb As System.Windows.Forms.ComboBox = _hinichi_0
        Dim EdCmb As System.Windows.Forms.ComboBox = _hinichi_1

        ' Yes continues, No turns the close into a no-change exit, and Cancel keeps the dialog
        ' open. OK without a user change skips this prompt and goes straight to the reset.
        If endType = 1 And UpdateFlg = 1 Then
            Res = MsgBox("指定期間の休業を一括解除しカレンダーの初期状態にしてよいですか？", MsgBoxStyle.YesNoCancel, "休業一括解除")
            Select Case Res
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Closing through Cancel, a declined prompt or the window frame (endType 0) leaves all
        ' data untouched.
        If endType = 2 Or endType = 0 Then Exit Sub


        Call SetMousePtr(gintMOUSE_HOURGLASS)

        InSt = _cmbNenGetu_0.SelectedIndex
        InStD = _hinichi_0.SelectedIndex
        InED = _cmbNenGetu_1.SelectedIndex
        InEDD = _hinichi_1.SelectedIndex
        '開始、終了の前後入れ替え
        If InSt > InED Then
            InSt = _cmbNenGetu_1.SelectedIndex
            InED = _cmbNenGetu_0.SelectedIndex
            InStD = _hinichi_1.SelectedIndex
            InEDD = _hinichi_0.SelectedIndex
            StCmb = _hinichi_1
            EdCmb = _hinichi_0
        ElseIf InSt = InED And InStD > InEDD Then
            InStD = _hinichi_1.SelectedIndex
            InEDD = _hinichi_0.SelectedIndex
        End If
        '期間の開始、終了の指定を記憶しておく
        basFileN.gstrInST = basFileN.gstrNENGETU(InSt + 1)
        basFileN.gstrInSTD = FandS.CMBGetItemString(StCmb, InStD)
        basFileN.gstrInED = basFileN.gstrNENGETU(InED + 1)
        basFileN.gstrInEDD = FandS.CMBGetItemString(EdCmb, InEDD)
        '開始、終了の指定に合わせてカレンダーの表示期間を設定しておく
        UpDateID = 0
        For i = 1 To 12
            If basFileN.gstrInST = basFileN.gstrNENGETU(i) Then UpDateID = 1
            If basFileN.gstrInED = basFileN.gstrNENGETU(i) Then UpDateID = 0
        Next
        n = 0 : i = 0
        ' Scans the first 366 ActualRecords for the start and end dates and stops at the end date;
        ' n stays 0 if the end date is not found. The positions found are used directly as Nenkan
        ' indexes.
        For j = 1 To 366
            If basFileN.ActualRecords(j).atDate = CDate(basFileN.gstrInST & "/" & basFileN.gstrInSTD) Then
                i = j
            End If
            If basFileN.ActualRecords(j).atDate = CDate(basFileN.gstrInED & "/" & basFileN.gstrInEDD) Then
                n = j
                Exit For
            End If
        Next


        ' The loop variable is the shared basFileN.workNenIndex, so it holds n + 1 afterwards.
        For basFileN.workNenIndex = i To n
            ' Each day is rebuilt by layered rules, later ones winning: slot 0 cleared; slots 1 to
            ' gintHMAX set to 1 when intDayindex > 0; then WeekdayIndex 5 or 6, or a listed
            ' holiday memo, forces slot 0 to 9 and the other slots to 0.
            basFileN.Nenkan(basFileN.workNenIndex).intJigen(0) = 0
            If basFileN.Nenkan(basFileN.workNenIndex).intDayindex > 0 Then
                For k As Short = 1 To filedefine.gintHMAX
                    basFileN.Nenkan(basFileN.workNenIndex).intJigen(k) = 1
                Next
            End If
            If basFileN.Nenkan(basFileN.workNenIndex).WeekdayIndex = 5 Or basFileN.Nenkan(basFileN.workNenIndex).WeekdayIndex = 6 Then
                basFileN.Nenkan(basFileN.workNenIndex).intJigen(0) = 9
                For k As Short = 1 To filedefine.gintHMAX
                    basFileN.Nenkan(basFileN.workNenIndex).intJigen(k) = 0
                Next
            End If
            ' The memo is trimmed before matching, and several spellings of the substitute holiday
            ' are accepted.
            Select Case Trim(basFileN.Nenkan(basFileN.workNenIndex).strMemo)
                Case "昭和の日", "憲法記念日", "みどりの日", "こどもの日", "海の日", "山の日", "敬老の日", "国民の休日", "秋分の日", "体育の日", "文化の日", "勤労感謝の日", "天皇誕生日", "元旦", "成人の日", "建国記念日", "春分の日", "振り替え休日", "振替え休日", "振替休日"
                    basFileN.Nenkan(basFileN.workNenIndex).intJigen(0) = 9
                    For k As Short = 1 To filedefine.gintHMAX
                        basFileN.Nenkan(basFileN.workNenIndex).intJigen(k) = 0
                    Next
            End Select

        Next

        UpdateFlg = 1
        ' gintUpdateFlg signals to the rest of the program that the year table changed.
        gintUpdateFlg = 1

        Call SetMousePtr(gintMOUSE_DEFAULT)

    End Sub

    Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_0.TextChanged, _hinichi_1.TextChanged
        ' Any day label change marks the selection as changed, including those caused by the month
        ' handler setting SelectedIndex.
        UpdateFlg = 1
    End Sub
End Class
