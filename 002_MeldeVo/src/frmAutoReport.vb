' Keeps a small status window in the top-left corner of the screen that reports the global
' timetable state: file, save date, counts of settings and lessons, slot totals and two status
' lines. Load groups the designer labels into the Label1, Label2 and Label3 arrays. Shown turns on
' Timer1, and from then on each tick recounts slots through sCountKOMA and redraws every label
' through frmAutoReport_Paint, which ends by calling sGuideMake. FormClosing stops the timer and
' clears frmAutoReportFLG and the view-menu check mark.
Option Strict Off
Option Explicit On

Friend Class frmAutoReport
  Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Set to True only in Shown, after Load has filled the label arrays.
  ''' </summary>
  Private sFin As Boolean = False  'フォームが現れる前にリサイズイベントを発生させるため

	Private Sub sGuideMake()
		Dim TmpGuide As String
		Dim j As Short
		Dim TmpArray(16) As String
		
    ' Each later check overwrites this caption. If none of them matches, it stays plain, for
    ' example gintKOMA=15, gintNOKORI=6, with the third check false and gintKOMA > 18 also false.
    Label3(2).Text = "状況２" 'm [2010/03/27] Label3[0] と[1]及び[2]がずれていたのを修正
		' The update flag comes first, so this message wins even when settings are missing.
		If gintUpdateFlg >= 1 Then   'm v1.18.0.2
      Label3(2).Text = "状況２： 帯スライドを実行しました"
		Else

			If (gintDay = 0 Or gintHour = 0) Then
        Label3(2).Text = "状況２： 時間割ファイルを開いてください"
			Else
				If (gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0) Then
          Label3(2).Text = "状況２： 登録が不完全な時間割データです"
				Else

					If gintJyugyo = 0 Then
            Label3(2).Text = "状況２： 授業が未設定です。"
					ElseIf gintKOMA = gintNOKORI And gintKOMA <> 0 Then
            Label3(2).Text = "状況２： 帯スライドを行えます"
          ElseIf gintKOMA < gintNOKORI * 2 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２： 帯スライドを行えます"
          ElseIf gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
            Label3(2).Text = "状況２： 帯スライドを行えます"
          ElseIf gintKOMA > gintNOKORI * 3 And gintNOKORI <> 0 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２： 帯スライドを行えます"
          ElseIf gintNOKORI = 0 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２： 帯スライドを行えます"
					End If
				End If
			End If
		End If
	End Sub
	Private Sub frmAutoReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Until these arrays exist, Label1(0) and similar calls would hit Nothing, which is why
		' Resize waits for sFin.
		Label1 = New System.Windows.Forms.Label(){_Label1_0, _Label1_1, _Label1_2}
    Label2 = New System.Windows.Forms.Label() {_Label2_0, _Label2_1, _Label2_2, _Label2_3, _Label2_4, _Label2_5}  'm [2009/1/14]
    Label3 = New System.Windows.Forms.Label() {_Label3_0, _Label3_1, _Label3_2}   'm [2009/1/15]
	End Sub
	
	Private Sub frmAutoReport_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		Me.Top = 0
		Me.Left = 0
		
		mdi2010.menuView.Checked = True
		frmAutoReportFLG = True
		Timer1.Enabled = True
    sFin = True
    ' Resize events raised before sFin was set did nothing, so widths are applied once here.
    frmAutoReport_Resize(Me, New System.EventArgs())
		frmAutoReport_Paint(Me) 'm [2010/04/16]
	End Sub

	Public Sub frmAutoReport_Paint(ByVal eventSender As System.Object)
		'ファイル名
    If gstrDataFileName = "" And gstrDataPathName = "" Then
      Label1(0).Text = "ファイル名：新規" 'm [2015/4/8]
    Else
      Label1(0).Text = "ファイル名：" & gstrDataPathName & gstrDataFileName
    End If

		'時間割名
		If gstrJName = "" Then
      Label1(1).Text = "　時間割名：未設定"
		Else
      Label1(1).Text = "　時間割名：" & gstrJName
		End If
		
		'保存日付
    If IsDate(gSavedDate) = False Or gSavedDate = System.DateTime.FromOADate(0) Then
      Label1(2).Text = "　保存日付：未保存"
		Else
      Label1(2).Text = "　保存日付：" & Format(gSavedDate, "yyyy/MM/dd　") & Format(gSavedTime, "HH:mm:ss") 'm [2009/1/3]
		End If
		
		'基本設定
		If gintDay = 0 Or gintHour = 0 Then
			Label2(0).Text = "　基本設定：未設定"
		Else
			Label2(0).Text = "　基本設定：　" & Format(gintDay, "##日　×") & Format(gintHour, "##時限")
		End If
		
		'クラス設定
		If gintClass = 0 Then
			Label2(1).Text = "クラス設定：未設定"
		Else
			Label2(1).Text = "クラス設定：　" & Format(gintClass, "## クラス")
		End If
		
		'教室設定
		If gintRoom = 0 Then
			Label2(2).Text = "　教室設定：未設定"
		Else
			Label2(2).Text = "　教室設定：　" & Format(gintRoom, "## 教室")
		End If
		
		'科目設定
		If gintLesson = 0 Then
			Label2(3).Text = "　科目設定：未設定"
		Else
			Label2(3).Text = "　科目設定：　" & Format(gintLesson, "## 科目")
		End If
		
		'先生設定
		If gintTeach = 0 Then
			Label2(4).Text = "　先生設定：未設定"
		Else
			Label2(4).Text = "　先生設定：　" & Format(gintTeach, "## 人")
		End If
		
		'授業設定
    'm [2009/1/14]
		If gintJyugyo = 0 And gintSJyugyo = 0 Then
			Label2(5).Text = "　授業:　未設定"
		Else
      Label2(5).Text = "　授業: " & Format(gintJyugyo, "基本 ## +　") & Format(gintSJyugyo, "選択 ##")
    End If
		
		'駒数
		If gintJyugyo = 0 And gintSJyugyo = 0 Then
			Label3(0).Text = "　授業が未設定です"
		Else
			Label3(0).Text = "授業駒数: " & Format(gintKOMA, "##,##0　(残り駒 ") & Format(gintNOKORI, "##,##0)")
		End If

		' This is the same test as the third branch in sGuideMake.
		If gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
			Label3(1).Text = "状況１: 授業または選択授業の不完全なものが残り駒として認識されています"
		Else
			' Whenever the first branch is not taken, gintMatteFLG flips between 0 and 2. That
			' flip decides whether sGuideMake's gintMatteFLG = 0 test can pass on the next call.
			If gintMatteFLG = 2 Then gintMatteFLG = 0 Else gintMatteFLG = 2
      If gintUpdateFlg = 2 Or gintUpdateFlg = 0 Then
        Label3(1).Text = "状況１"
      Else
        If gstrMDataFileName <> "" And gstrReport <> "" Then
          Label3(1).Text = "状況１： " & gstrMDataFileName & gstrReport & "しました"
        ElseIf gstrReport <> "" Then
          Label3(1).Text = "状況１： " & gstrReport
        Else
          Label3(1).Text = "状況１： 変更がありました"
        End If
      End If
		End If
		
		Call sGuideMake()
	End Sub
	
	Private Sub frmAutoReport_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    If sFin = False Then Exit Sub
    ' This works out to Me.Width minus 22.4. A width of 300 gives 277.6, which converts to the
    ' Integer 278.
    Label1(0).Width = 1 / 15 * (15 * Me.Width - (336))
    Label1(1).Width = 1 / 15 * (15 * Me.Width - (336))
    Label1(2).Width = 1 / 15 * (15 * Me.Width - (336))
    ' Labels inside a frame are set to the frame width minus 12.
    Label2(0).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label2(1).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label2(2).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label2(3).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label2(4).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label2(5).Width = 1 / 15 * (15 * Frame2.Width - (180))
    Label3(0).Width = 1 / 15 * (15 * Frame3.Width - (180))
    Label3(1).Width = 1 / 15 * (15 * Frame3.Width - (180))
    Label3(2).Width = 1 / 15 * (15 * Frame3.Width - (180))
  End Sub
	
	Private Sub frmAutoReport_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Timer1.Enabled = False
		mdi2010.menuView.Checked = False
		frmAutoReportFLG = False

	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' Static, so it keeps its value between ticks. It stops a tick from running again while an
		' earlier one is still busy.
		Static HSFlg As Boolean = False 'm [2012/7/11 ※Timerコントロールによる同時進行処理に対処]
    If HSFlg Then Exit Sub
		HSFlg = True
    ' The guard is cleared before leaving, so that later ticks can still run.
    If gintDAME >= 1 Or Me.Visible = False Then HSFlg = False : Exit Sub
		
    sCountKOMA()

		frmAutoReport_Paint(Me)
		
		' The main window is turned back on only when something has set gintEnableFLG, and that
		' flag is reset here.
		If gintEnableFLG = 1 And mdi2010.Enabled = False Then mdi2010.Enabled = True : gintEnableFLG = 0
    HSFlg = False
    
  End Sub

  Private Sub frmAutoReport_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged
    ' Sizes shrink by the system font ratio. If the form grows past the limit, it falls back to a
    ' smaller fixed size instead of the limit.
    If Me.Width > 350 / GSngSysFntHRatio Then Me.Width = 290 / GSngSysFntHRatio
    If Me.Height > 300 / GSngSysFntHRatio Then Me.Height = 200 / GSngSysFntHRatio
    Me.Top = 0
    Me.Left = 0
  End Sub

  Private Sub _Label3_0_TextChanged(sender As Object, e As EventArgs) Handles _Label3_0.TextChanged
    If Frame3.Width < _Label3_0.PreferredWidth + _Label3_0.Left Then
      ' The form grows by four times the overflow. With PreferredWidth 200, Left 10 and
      ' Frame3.Width 180, it widens by 120.
      Me.Width = Me.Width + (_Label3_0.PreferredWidth - Frame3.Width + _Label3_0.Left) * 4
    End If
  End Sub

  Private Sub _Label2_5_TextChanged(sender As Object, e As EventArgs) Handles _Label2_5.TextChanged
    If Frame2.Width < _Label2_5.PreferredWidth + _Label2_5.Left Then
      Me.Width = Me.Width + (_Label2_5.PreferredWidth - Frame2.Width + _Label2_5.Left) * 4
    End If
  End Sub
End Class
