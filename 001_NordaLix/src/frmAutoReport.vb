' Shows a status panel for the timetable data by reading shared globals and writing the results
' into three label arrays: file details, per-category setup counts with red warnings, and two
' status lines. Load builds the arrays, and Shown sets sFin, turns on Timer1 and runs the first
' resize and refresh. After that, each timer tick calls sCountKOMA and then frmAutoReport_Paint,
' which ends by calling sGuideMake for the next-step hint. Closing the form stops the timer and
' clears frmAutoReportFLG and the menu check mark, undoing what Shown set.
Option Strict Off
Option Explicit On
Friend Class frmAutoReport
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Stays False until Shown runs, so Resize events raised earlier skip the width code.
	''' </summary>
	Dim sFin As Boolean = False
	
	''' <summary>
	''' Sets the second status line to a next-step hint. The ElseIf chain picks only the first stage
	''' that matches, checking basic setup, then names, then lessons, then placement progress.
	''' Example: with 600 pieces and 250 remaining, no branch matches (600 &lt; 500 and 600 &gt; 750
	''' are both false), so only "状況２" remains.
	''' </summary>
	Private Sub sGuideMake()
		
		Dim strTEMP As String
		Dim mst As Integer
		Dim pstrMSGQ(16) As String
		Dim pintGuideF As Integer
		
		'''状況２に表示
		Label3(2).Text = "状況２"
		If gintDay = 0 Or gintHour = 0 Then
			Label3(2).Text = "状況２:時間割ファイルを開くか新規に作成します"
		ElseIf gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then 
			strTEMP = "状況２:"
			pintGuideF = 0
			' Slot 0 is never filled; the names go into slots 1 to pintGuideF.
			Array.Clear(pstrMSGQ, 0, pstrMSGQ.Length)
			If gintClass = 0 Then
				pintGuideF = pintGuideF + 1
				pstrMSGQ(pintGuideF) = "クラス"
			End If
			If gintRoom = 0 Then
				pintGuideF = pintGuideF + 1
				pstrMSGQ(pintGuideF) = "教室"
			End If
			If gintLesson = 0 Then
				pintGuideF = pintGuideF + 1
				pstrMSGQ(pintGuideF) = "科目"
			End If
			If gintTeach = 0 Then
				pintGuideF = pintGuideF + 1
				pstrMSGQ(pintGuideF) = "先生"
			End If
			' When all four categories are missing, one combined message is shown and the join
			' below is skipped.
			If pintGuideF = 4 Then
				Label3(2).Text = "状況２:クラス、教室、科目、先生などが未設定です。名称の簡単設定を行うか、個別に登録を行います"
				GoTo nextA
			End If
			' Example: with room and teacher missing, pintGuideF is 2 and the text becomes
			' "状況２:教室、先生など…". The "など" suffix is added only when more than one item is listed.
			For mst = 1 To pintGuideF
				strTEMP = strTEMP & pstrMSGQ(mst)
				If mst < pintGuideF Then strTEMP = strTEMP & "、"
			Next 
			If pintGuideF > 1 Then strTEMP = strTEMP & "など"
			Label3(2).Text = strTEMP & "が未設定です。 登録を行います"
		ElseIf gintJyugyo = 0 Then  
			Label3(2).Text = "状況２:授業が未設定です。授業の簡単設定、授業および選択・合同・展開授業の登録を行います"
		ElseIf gintKOMA = gintNOKORI And gintKOMA <> 0 Then   
			Label3(2).Text = "状況２:曜日や時限を指定する授業を、確定授業として配置します。また、授業の登録内容をクラス別授業確認などで確認します"
		ElseIf gintKOMA < (gintNOKORI * 2) And gintKOMA <> 0 Then 
			Label3(2).Text = "状況２:授業の登録内容をクラス別授業確認などで確認します。確認後、作成を行います"
		ElseIf gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
			Label3(2).Text = "状況２:授業や選択・合同・展開・TT授業の登録内容を確認します。確認後、作成を行います"
		ElseIf gintKOMA > (gintNOKORI * 3) And gintNOKORI <> 0 And gintKOMA <> 0 Then
			Label3(2).Text = "状況２:オプションを確認しＡＩ手直しを使用して残り駒の駒入れを行います"
		ElseIf gintNOKORI = 0 And gintKOMA <> 0 Then
			Label3(2).Text = "状況２:駒入れ終了。ＡＩ手直しを使って、授業の配置を変更できます"
		End If
		
nextA: 
	End Sub
	
	Private Sub frmAutoReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Puts the designer labels into indexed arrays, which every other method in this form
		' accesses by index.
		Label1 = New System.Windows.Forms.Label(){_Label1_0, _Label1_1, _Label1_2}
		Label2 = New System.Windows.Forms.Label(){_Label2_0, _Label2_1, _Label2_2, _Label2_3, _Label2_4, _Label2_5, _Label2_6}
		Label3 = New System.Windows.Forms.Label(){_Label3_0, _Label3_1, _Label3_2}
		
	End Sub
	
	''' <summary>
	''' Resize and Paint are called directly here because any earlier Resize returned early while
	''' sFin was False.
	''' </summary>
	Private Sub frmAutoReport_Shown(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Shown
		Me.Top = 0
		Me.Left = 0
		
		mdi2019.menuView.Checked = True
		frmAutoReportFLG = True
		
		Timer1.Enabled = True
		sFin = True
		
		frmAutoReport_Resize(Me, New System.EventArgs())
		frmAutoReport_Paint(Me)
		
	End Sub
	
	''' <summary>
	''' Rebuilds every label from the globals. pintERR/pstrERR hold the first missing-setup message.
	''' Class overwrites the basic-setup error unconditionally, but room, lesson and teacher only
	''' fill it when nothing is set yet. Example: day count 0 with classes set and rooms missing
	''' keeps the basic-setup message.
	''' </summary>
	Public Sub frmAutoReport_Paint(ByVal eventSender As Object)
		
        Dim pintERR As Integer = 0
        Dim pstrERR As String = ""

		If gstrDataFileName = "" And gstrDataPathName = "" Then
			Label1(0).Text = "ファイル名：新規"
		Else 
			Label1(0).Text = "ファイル名：" & gstrDataPathName & gstrDataFileName
		End If
		If gstrJName = "" Then
			Label1(1).Text = "　時間割名：未設定"
		Else 
			Label1(1).Text = "　時間割名：" & Trim(gstrJName)
		End If
		' A value that is not a date, or equals the OLE Automation zero date, counts as never
		' saved.
		If Not IsDate(gSavedDate) Or gSavedDate = System.DateTime.FromOADate(0) Then
			Label1(2).Text = "　保存日付：未保存"
		Else 
			Label1(2).Text = "　保存日付：" & Format(gSavedDate, "yyyy/MM/dd　") & Format(gSavedTime, "HH:mm:ss")
		End If
		
		If gintDay = 0 Or gintHour = 0 Then
			Label2(0).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			Label2(0).Text = "　基本設定：未設定 [ファイル]-[新規]で設定"
            pintERR = 10
            pstrERR = "時間割ファイルを開いて読み込むか新規に設定して下さい"
		Else 
			Label2(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(0).Text = "　基本設定：　" & Format(gintDay, "##日　×") & Format(gintHour, "##時限")
		End If
		
		If gintClass = 0 Then
			Label2(1).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			Label2(1).Text = "クラス設定：未設定 登録して下さい"
			pintERR = 1
            pstrERR = "クラス未登録。メニュー[設定と表示]-[クラス]か[設定と表示]-[名称の簡単設定]で登録"
		Else 
			Label2(1).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(1).Text = "クラス設定：　" & Format(gintClass, "## クラス")
		End If
		
		If gintRoom = 0 Then
			Label2(2).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			Label2(2).Text = "　教室設定：未設定 登録して下さい"
			If pintERR = 0 Then
				pintERR = 2
                pstrERR = "教室未登録。メニュー[設定と表示]-[教室]か[設定と表示]-[名称の簡単設定]で登録"
			End If
		Else
			Label2(2).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(2).Text = "　教室設定：　" & Format(gintRoom, "## 教室")
		End If
		
		If gintLesson = 0 Then
			Label2(3).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			Label2(3).Text = "　科目設定：未設定 登録して下さい"
			If pintERR = 0 Then
				pintERR = 3
                pstrERR = "科目未登録。メニュー[設定と表示]-[科目]か[設定と表示]-[名称の簡単設定]で登録"
			End If
		Else
			Label2(3).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(3).Text = "　科目設定：　" & Format(gintLesson, "## 科目")
		End If
		
		If gintTeach = 0 Then
			Label2(4).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			Label2(4).Text = "　先生設定：未設定 登録して下さい"
			If pintERR = 0 Then
				pintERR = 4
                pstrERR = "先生未登録。メニュー[設定と表示]-[先生]か[設定と表示]-[名称の簡単設定]で登録"
			End If
		Else
			Label2(4).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(4).Text = "　先生設定：　" & Format(gintTeach, "## 人")
		End If
		If gintJyugyo = 0 And gintSJyugyo = 0 Then
			Label2(5).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 0, 0))
			If mdi2019.menuJyugyo.Enabled = True Then
				Label2(5).Text = "　授業:　未設定 登録して下さい"
			Else
				Label2(5).Text = "　授業:　未設定 ｸﾗｽ等の登録が必須"
			End If
		Else
			Label2(5).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Label2(5).Text = "　授業: " & Format(gintJyugyo, "基本 ## +　") & Format(gintSJyugyo, "選択 ##")
		End If
		' Nonzero iNM(0,1) switches to the wording that adds the proposal mask. Within each chain,
		' every ElseIf relies on the earlier ones having excluded combinations. Example: teacher
		' and class masks on with lesson mask off reaches the "先生マスクとクラスマスク" branch.
		If gintMASK.iNM(0, 1) = 0 Then
			If gintTeachMASK = 0 And gintClassMASK = 0 And gintLessonMASK = 0 Then
				Label2(6).Text = "マスク設定：　設定なし"
			ElseIf gintClassMASK = 0 And gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　先生マスクが有効"
			ElseIf gintTeachMASK = 0 And gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　クラスマスクが有効"
			ElseIf gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　先生マスクとクラスマスクが有効"
			ElseIf gintTeachMASK = 0 And gintClassMASK = 0 Then
				Label2(6).Text = "マスク設定：　科目マスクが有効"
			ElseIf gintClassMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　先生マスクと科目マスクが有効"
			ElseIf gintTeachMASK = 0 Then
				Label2(6).Text = "マスク設定：　科目マスクとクラスマスクが有効"
			Else
				Label2(6).Text = "マスク設定：　先生マスクと科目マスクとクラスマスクが有効"
			End If
		Else
			If gintTeachMASK = 0 And gintTeachMASK = 0 And gintClassMASK = 0 And gintLessonMASK = 0 Then
				Label2(6).Text = "マスク設定：　提案マスクが有効"
			ElseIf gintClassMASK = 0 And gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　提案マスクと先生マスクが有効"
			ElseIf gintTeachMASK = 0 And gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　提案マスクとクラスマスクが有効"
			ElseIf gintLessonMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　提案マスクと先生マスクとクラスマスクが有効"
			ElseIf gintTeachMASK = 0 And gintClassMASK = 0 Then
				Label2(6).Text = "マスク設定：　提案マスクと科目マスクが有効"
			ElseIf gintClassMASK = 0 Then                 
				Label2(6).Text = "マスク設定：　提案マスクと先生マスクと科目マスクが有効"
			ElseIf gintTeachMASK = 0 Then
				Label2(6).Text = "マスク設定：　提案マスクと科目マスクとクラスマスクが有効"
			Else
				Label2(6).Text = "マスク設定：　提案マスクと先生マスクと科目マスクとクラスマスクが有効"
			End If
		End If
		If gintJyugyo = 0 And gintSJyugyo = 0 Then
			Label3(0).Text = "　授業が未設定です登録して下さい"
		Else
			Label3(0).Text = "授業駒数: " & Format(gintKOMA, "##,##0　(残り駒 ") & Format(gintNOKORI, "##,##0)")
		End If
		
		' sJSSETNOKORI is called only when the two remaining counts differ, and before the same
		' comparison is made below.
		If gintNOKORISJ <> gintNOKORI Then
			sJSSETNOKORI()
		End If
		
		If gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
			Label3(1).Text = "状況１: 授業または選択授業の不完全なものが残り駒として認識されています。[未設定ﾁｪｯｸ]で確認してください"
		Else
			' Each pass through this branch flips gintMatteFLG between 0 and 2. While it is 2, the
			' test above fails even if the counts differ.
			If gintMatteFLG = 2 Then gintMatteFLG = 0 Else gintMatteFLG = 2
			If mdi2019.menuFile.Text = "自動バックアップ中" Then
				Label3(1).Text = "状況１：自動バックアップ中です"
			Else
				' The missing-setup message takes precedence over the changed/unchanged note.
				If pintERR = 0 Then
					If gintUpdateFlg = 0 Then
						Label3(1).Text = "状況１"
					Else
						Label3(1).Text = "状況１：変更がありました"
					End If
				Else
					Label3(1).Text = "状況１：" & pstrERR
				End If
			End If
		End If
		sGuideMake()
		
	End Sub
	
	''' <summary>
	''' Stretches the labels with their container. 1/15*(15*W-336) equals W−22.4 before CInt rounds
	''' it, so a 300-wide form gives 278. The frame-based labels use W−12.
	''' </summary>
	Private Sub frmAutoReport_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		If Not sFin Then Exit Sub
		Label1(0).Width = CInt(1 / 15 * (15 * Me.Width - 336))
		Label1(1).Width = CInt(1 / 15 * (15 * Me.Width - 336))
		Label1(2).Width = CInt(1 / 15 * (15 * Me.Width - 336))
		Label2(0).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label2(1).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label2(2).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label2(3).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label2(4).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label2(5).Width = CInt(1 / 15 * (15 * Frame2.Width - 180))
		Label3(0).Width = CInt(1 / 15 * (15 * Frame3.Width - 180))
		Label3(1).Width = CInt(1 / 15 * (15 * Frame3.Width - 180))
		Label3(2).Width = CInt(1 / 15 * (15 * Frame3.Width - 180))
	End Sub
	
	Private Sub frmAutoReport_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
		Timer1.Enabled = False
		mdi2019.menuView.Checked = False
		frmAutoReportFLG = False
	End Sub
	
	''' <summary>
	''' The static bolENT stops a tick from re-entering while a previous one is still running. The
	''' two counters advance on every tick that gets past the guard, even when the refresh is then
	''' skipped.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Static bolENT As Boolean = False
		If bolENT Then Exit Sub
		bolENT = True
		
		gintTeianCNT = gintTeianCNT + 1
		gintTeianCNT2 = gintTeianCNT2 + 1
		
		' No refresh takes place while gintDAME is at least 1 or the form is hidden. bolENT must
		' be cleared before leaving, or later ticks would all exit early.
		If gintDAME >= 1 Or Me.Visible = False Then
			bolENT = False
			Exit Sub
		End If
		sCountKOMA()
		frmAutoReport_Paint(Me)
		If gintGuideMSGB = 1 Then subGuideMES()
		
		' Flag 1 re-enables the main window once and then resets. Flag 2 is not reset, so frmTEIAN
		' is brought forward on every tick while the main window stays disabled.
		If gintEnableFLG = 1 And mdi2019.Enabled = False Then
			mdi2019.Enabled = True
			gintEnableFLG = 0
		End If
		
		If gintEnableFLG = 2 And mdi2019.Enabled = False Then
            frmTEIAN.BringToFront()
            frmTEIAN.WindowState = FormWindowState.Normal
            frmTEIAN.Visible = True
		End If
		bolENT = False
	End Sub

    Private Sub frmAutoReport_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Caps the size, scaled by GSngSysFntHRatio, and pins the form to the top-left. With a ratio
    ''' of 1, a width above 350 drops to 290 and a height above 300 drops to 200.
    ''' </summary>
    Private Sub frmAutoReport_StyleChanged(sender As Object, e As System.EventArgs) Handles Me.StyleChanged
        If Me.Width > 350 / GSngSysFntHRatio Then Me.Width = (290 / GSngSysFntHRatio)
        If Me.Height > 300 / GSngSysFntHRatio Then Me.Height = (200 / GSngSysFntHRatio)
        Me.Top = 0
        Me.Left = 0
    End Sub

    ''' <summary>
    ''' Widens the form by four times the overflow. Example: PreferredWidth 200, Left 10 and frame
    ''' width 190 give an overflow of 20, so Width grows by 80.
    ''' </summary>
    Private Sub _Label3_0_TextChanged(sender As Object, e As EventArgs) Handles _Label3_0.TextChanged
        If Frame3.Width < (_Label3_0.PreferredWidth + _Label3_0.Left) Then Me.Width += (_Label3_0.PreferredWidth - Frame3.Width + _Label3_0.Left) * 4
    End Sub

    Private Sub _Label2_5_TextChanged(sender As Object, e As EventArgs) Handles _Label2_5.TextChanged
        If Frame2.Width < (_Label2_5.PreferredWidth + _Label2_5.Left) Then Me.Width += (_Label2_5.PreferredWidth - Frame2.Width + _Label2_5.Left) * 4
    End Sub

    ''' <summary>
    ''' Grows the form height by the amount Label2(6)'s height plus its bottom edge exceeds the
    ''' frame height.
    ''' </summary>
    Private Sub _Label2_6_TextChanged(sender As Object, e As EventArgs) Handles _Label2_6.TextChanged
        If Frame2.Height < (_Label2_6.Height + _Label2_6.Bottom) Then Me.Height += (_Label2_6.Height + _Label2_6.Bottom - Frame2.Height)
    End Sub

End Class
