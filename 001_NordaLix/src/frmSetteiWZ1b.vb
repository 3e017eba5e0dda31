' Runs a setup dialog that loads class, lesson, teacher and room names from a chosen file for each
' ticked category, then decides what comes next as the form closes. Each checkbox handler stores
' its state in a pint*SEL field and enables its own path box and browse button. The Next button
' validates every ticked category before it closes the form, and the Back button closes it at
' once. FormClosing reads modeFLG to choose between applying the load through sMakeKantan, which
' may lead into the lesson wizard, and restoring the mode saved at Load.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSetteiWZ1b
	Inherits System.Windows.Forms.Form
	
	Public ComCSVFile() As System.Windows.Forms.Button
	Public ComMae() As System.Windows.Forms.Button
	Public ComTUGI() As System.Windows.Forms.Button
	Public TextCSVFile() As System.Windows.Forms.TextBox
	''' <summary>
	''' Holds the closing action: 1 from Load until a button is used, 0 after Next, 2 after Back, or
	''' a MsgBox result (Cancel 2, Yes 6, No 7) once FormClosing has asked the user.
	''' </summary>
	Dim modeFLG As Integer
	'0 - Normal mode
	'2 - プログラム終了　簡単設定以外
	'6　次は授業の簡単設定　７基本設定に戻る
	
	Dim AtodeFLG As Integer
	''' <summary>
	''' The four fields hold the raw CheckState (0 unchecked, 1 checked, 2 indeterminate), and
	''' sMakeKantan loads a category only when its field is exactly 1.
	''' </summary>
	Dim pintClassSEL As Integer
	Dim pintRoomSEL As Integer
	Dim pintLessonSEL As Integer
	Dim pintTeachSEL As Integer

    ''' <summary>
    ''' Box indexes map to categories as 0 class, 1 lesson, 2 teacher and 3 room, so the room load
    ''' reads box 3. Each count is zeroed before its load, and each call gets a code string that
    ''' puts a different letter in a different column.
    ''' </summary>
    Private Sub sMakeKantan()

        If pintClassSEL = 1 Then
            gintClass = 0
            fileinout.funGetIdeFile2(TextCSVFile(0).Text, " C   ") '1
        End If
        If pintRoomSEL = 1 Then
            gintRoom = 0
            fileinout.funGetIdeFile2(TextCSVFile(3).Text, "  R   ") '3
        End If
        If pintLessonSEL = 1 Then
            gintLesson = 0
            fileinout.funGetIdeFile2(TextCSVFile(1).Text, "   L  ") '2
        End If
        If pintTeachSEL = 1 Then
            gintTeach = 0
            fileinout.funGetIdeFile2(TextCSVFile(2).Text, "    T ") '4
        End If
    End Sub

    Private Sub ChkLesson_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkLesson.CheckStateChanged
        ' Disables the pair first and re-enables it only when checked, so both unchecked and
        ' indeterminate leave the box and button off.
        pintLessonSEL = ChkLesson.CheckState
        TextCSVFile(1).Enabled = False
        ComCSVFile(1).Enabled = False
        If ChkLesson.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextCSVFile(1).Enabled = True
            ComCSVFile(1).Enabled = True
            ComCSVFile(1).Focus()
        End If

    End Sub

    Private Sub ChkClass_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkClass.CheckStateChanged
        ' Same pattern as the lesson handler, for box and button 0.
        pintClassSEL = ChkClass.CheckState
        TextCSVFile(0).Enabled = False
        ComCSVFile(0).Enabled = False

        If ChkClass.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextCSVFile(0).Enabled = True
            ComCSVFile(0).Enabled = True
            ComCSVFile(0).Focus()
        End If

    End Sub

    Private Sub ChkRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRoom.CheckStateChanged
        ' Same pattern, for box and button 3.
        pintRoomSEL = ChkRoom.CheckState
        TextCSVFile(3).Enabled = False
        ComCSVFile(3).Enabled = False
        If ChkRoom.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextCSVFile(3).Enabled = True
            ComCSVFile(3).Enabled = True
            ComCSVFile(3).Focus()
        End If

    End Sub

    Private Sub ChkTeach_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTeach.CheckStateChanged
        ' Same pattern, for box and button 2.
        pintTeachSEL = ChkTeach.CheckState
        TextCSVFile(2).Enabled = False
        ComCSVFile(2).Enabled = False
        If ChkTeach.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextCSVFile(2).Enabled = True
            ComCSVFile(2).Enabled = True
            ComCSVFile(2).Focus()
        End If

    End Sub
	
	Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_0.Click, _ComCSVFile_1.Click, _ComCSVFile_2.Click, _ComCSVFile_3.Click
		' The Tag of each browse button holds its box index, 0 to 3.
		Dim Index As Integer = CInt(eventSender.Tag)
		Dim wStr As String
		Dim wOOut As String

        ' The current text is passed in and written back from wOOut, so the box keeps whatever the
        ' picker call leaves in that variable.
        wOOut = TextCSVFile(Index).Text
		wStr = MainAndSub.fstrGetPathName(3, wOOut)
		TextCSVFile(Index).Text = wOOut
		
		' A non-empty pick also fills every empty box, so one file can serve all four categories;
		' picking a path with box 1 when the others are blank puts it in all four.
		If wStr <> "" Then
			TextCSVFile(Index).Text = wStr
			If TextCSVFile(0).Text = "" Then TextCSVFile(0).Text = wStr
			If TextCSVFile(1).Text = "" Then TextCSVFile(1).Text = wStr
            If TextCSVFile(2).Text = "" Then TextCSVFile(2).Text = wStr
            If TextCSVFile(3).Text = "" Then TextCSVFile(3).Text = wStr
        End If
		
	End Sub

    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click
        ' Mode 2 makes FormClosing restore the saved mode without loading anything.
        modeFLG = 2
        Me.Close()

    End Sub
    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_2.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        'チェックだけして
        If ChkClass.CheckState = System.Windows.Forms.CheckState.Checked Then
            If TextCSVFile(0).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(0).Focus()
                Return
            End If
            ' Calls the Leave handler directly to run its file check, then reads any text left
            ' selected in the box as the sign that the check failed.
            TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
            If TextCSVFile(0).SelectionLength > 0 Then
                ComCSVFile(0).Focus()
                Return
            End If
        End If

        If ChkLesson.CheckState = System.Windows.Forms.CheckState.Checked Then
            If TextCSVFile(1).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(1).Focus()
                Return
            End If
            TextCSVFile_Leave(TextCSVFile(1), New System.EventArgs())
            If TextCSVFile(1).SelectionLength > 0 Then
                ComCSVFile(1).Focus()
                Return
            End If
        End If

        If ChkTeach.CheckState = System.Windows.Forms.CheckState.Checked Then
            If TextCSVFile(2).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(2).Focus()
                Return
            End If
            TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
            If TextCSVFile(2).SelectionLength > 0 Then
                ComCSVFile(2).Focus()
                Return
            End If
        End If

        If ChkRoom.CheckState = System.Windows.Forms.CheckState.Checked Then
            If TextCSVFile(3).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(3).Focus()
                Return
            End If
            TextCSVFile_Leave(TextCSVFile(3), New System.EventArgs())
            If TextCSVFile(3).SelectionLength > 0 Then
                ComCSVFile(3).Focus()
                Return
            End If
        End If


        ' Mode 0 makes FormClosing apply the load without asking the user first.
        modeFLG = 0
        Me.Close()

    End Sub

    Private Sub frmSetteiWZ1b_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'フォームをＹ軸方向にちょっとだけ縮める
        Me.Height = CInt(280 / GSngSysFntHRatio)
        ' Size scales inversely with GSngSysFntHRatio; at a ratio of 1.25 the form becomes 224 by
        ' 331 (413.33 / 1.25 = 330.67, rounded by CInt).
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)
        gintDAME = 1
        'フォーム中心
        AtodeFLG = 0

        ' Saves the current mode so the Back and discard paths in FormClosing can put it back.
        gintModeBAK = gintModeFLG


        Me.CenterToParent()

        ComCSVFile = New System.Windows.Forms.Button() {Me._ComCSVFile_0, Me._ComCSVFile_1, Me._ComCSVFile_2, Me._ComCSVFile_3}
        ComMae = New System.Windows.Forms.Button() {Me._ComMae_0}
        ' Indexes 0 and 1 are empty slots, so the Next button's Tag of 2 is the only index that
        ' points at a button.
        ComTUGI = New System.Windows.Forms.Button() {Nothing, Nothing, Me._ComTUGI_2}
        TextCSVFile = New System.Windows.Forms.TextBox() {Me._TextCSVFile_0, Me._TextCSVFile_1, Me._TextCSVFile_2, Me._TextCSVFile_3}

        ' The main window stays disabled while this form is open; every close path except Cancel
        ' turns it back on.
        mdi2019.Enabled = False
        frmAutoReport.Hide()

        'True=処理対象あり
        modeFLG = 1

        '＊＊＊　注意　＊＊＊授業が登録された後で、簡単設定を使うと授業インフォメーションをミスって、データが変になる。
        '処理を飛ばして来た時
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then MsgBox("授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、" & vbCr & "エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", MsgBoxStyle.Exclamation, "警告：すでに授業が登録されています")

        'Project Settei
        FClass.Enabled = True
        FClass.Visible = True
        FClass.Top = 0
        FClass.Left = 0

        ' All four path boxes start disabled; the Shown handler then syncs them with the
        ' checkboxes.
        ComCSVFile(0).Enabled = False
        TextCSVFile(0).Enabled = False
        ComCSVFile(1).Enabled = False
        TextCSVFile(1).Enabled = False
        ComCSVFile(2).Enabled = False
        TextCSVFile(2).Enabled = False
        ComCSVFile(3).Enabled = False
        TextCSVFile(3).Enabled = False


        'ガイド（ドッキングフォーム）にメッセージをだす
        If MESfrmSetteiWZ1a = 0 Then
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & "ミライのＡＩ時間割ファイルから読み込みます。" & vbCr & vbCr & "ミライのＡＩ時間割で作成して保存してある時間割ファイルが必要です。"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmSetteiWZ1a = 1
        End If
    End Sub

    Private Sub frmSetteiWZ1b_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        'フォームをＹ軸方向にちょっとだけ縮める
        Me.Height = CInt(280 / GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)
    End Sub
	
    Private Sub frmSetteiWZ1b_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim itemp As Integer
		Dim intJRes As Integer
		
		' Hidden first so the dialogs below appear without this form behind them; Cancel shows it
		' again.
		Me.Visible = False

        'True=処理対象あり
        If modeFLG = 1 Then
            modeFLG = MsgBox("簡単設定の内容を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "簡単設定の終了")
            ' MsgBox returns Yes 6, No 7 or Cancel 2; Cancel matches DialogResult.Cancel, Yes goes
            ' to the apply branch and No to the discard branch.
            If modeFLG = System.Windows.Forms.DialogResult.Cancel Then
                eventArgs.Cancel = True
                Me.Visible = True
                modeFLG = 1
                Exit Sub
            End If
        End If

        Select Case Me.modeFLG
            Case 0, 6
                ' Clears with gintItteFLG set to 0, then puts back the caller's value so the flag
                ' survives the clear.
                itemp = ItteModosi.gintItteFLG
                ItteModosi.gintItteFLG = 0 '一応０に戻しておいて
                Call ItteModosi.sItteCLEAR()
                ItteModosi.gintItteFLG = itemp '元に戻して
                sMakeKantan()
                ' Lesson totals are captured after the load so the later prompt can offer to
                ' delete existing lessons.
                itemp = gintJyugyo + gintSJyugyo
                Call AIgogo.sJSLHRsetALL()

                Application.DoEvents()
                gintModeFLG = 2

                Call MainAndSub.subMenuSET()
                gintUpdateFlg = 1


            Case 2, 7

                gintModeFLG = gintModeBAK

                Call MainAndSub.subMenuSET()

                mdi2019.Enabled = True
                gintDAME = 0

                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)

                ' Leaves before the follow-up prompts, so a Back or a No never reaches the lesson
                ' wizard.
                Exit Sub
        End Select


        ' If any category ended up with no entries, the user is told to set up lessons later
        ' instead of being offered it now.
        If gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then AtodeFLG = 1
        If modeFLG = 0 Or modeFLG = 6 Then
            If AtodeFLG = 0 Then
                ' A Yes answer (6) sets modeFLG to 6, which opens the lesson wizard below; a No
                ' (7) falls through to the lesson deletion prompt.
                modeFLG = MsgBox("引き続き、授業の簡単設定をおこないますか？", MsgBoxStyle.YesNo, "問い合わせ")
            Else
                MsgBox("設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", MsgBoxStyle.OkOnly, "簡単設定")
                modeFLG = 0
            End If
            If modeFLG = 6 Then
                gintDAME = 0
                mdi2019.Enabled = True
                JKantan.KYomuFlg = 0
                If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                    ' Picks the wizard by whether lessons are already registered.
                    frmSetteiWZ2a.ShowDialog(mdi2019)
                Else
                    frmSetteiWZ2.ShowDialog(mdi2019)
                End If
            Else
                ' Runs only when lessons existed after the load; Yes zeroes both totals before the
                ' rebuild calls, and No runs the check call before the same rebuild.
                If itemp > 0 Then
                    intJRes = MsgBox("現在登録されている授業を削除しますか", MsgBoxStyle.YesNo, "確認")
                    Select Case intJRes
                        Case MsgBoxResult.Yes
                            gintJyugyo = 0
                            gintSJyugyo = 0

                            Call AIgogo.sJSLHRsetALL()
                            Call MainAndSub.sJSSETALL(0)
                        Case MsgBoxResult.No
                            Call JKantan.sJSCheck()
                            Call MainAndSub.sJSSETALL(0)
                    End Select
                End If
                gintDAME = 0
                mdi2019.Enabled = True
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
            End If

        Else
            gintDAME = 0
            mdi2019.Enabled = True
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If

        Application.DoEvents()

    End Sub

    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_0.Leave, _TextCSVFile_1.Leave, _TextCSVFile_2.Leave, _TextCSVFile_3.Leave

        ' The Tag gives the box index, and the Select checks that box's own category.
        Dim Index As Integer = CInt(eventSender.Tag)

        Select Case Index
            Case 0
                ' The file check runs only when the category is ticked and focus is on the Next
                ' button, so moving to a browse button or elsewhere skips it.
                If ChkClass.CheckState = System.Windows.Forms.CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        ' Whatever Text_Sel leaves selected in the box is what the Next handler
                        ' reads as a failed check.
                        MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If

            Case 1
                If ChkLesson.CheckState = System.Windows.Forms.CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If

            Case 2
                If ChkTeach.CheckState = System.Windows.Forms.CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If

            Case 3
                If ChkRoom.CheckState = System.Windows.Forms.CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If

        End Select

        ' Lets the UI repaint after any message box before focus moves on.
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Calling the four handlers here applies each checkbox's starting state to its box, its button
    ''' and its pint*SEL field, since Load disabled them all and nothing else sets those fields
    ''' unless a checkbox changes.
    ''' </summary>
    Private Sub frmSetteiWZ1b_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ChkClass_CheckStateChanged(ChkClass, New EventArgs())
        ChkRoom_CheckStateChanged(ChkRoom, New EventArgs())
        ChkLesson_CheckStateChanged(ChkLesson, New EventArgs())
        ChkTeach_CheckStateChanged(ChkTeach, New EventArgs())


    End Sub
End Class
