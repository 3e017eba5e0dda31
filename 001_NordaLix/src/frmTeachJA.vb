' Shows one tile per teacher in a paged grid on an MDI child form. Each tile shows the teacher's
' name and total hours, with a color and tooltip chosen from fTJcheck. Load sizes the form from
' saved twip values, builds the PictureBox array and computes how many tiles fit. frmTeachJA_Paint
' repeats that fit on every resize or button action, lays out only the page starting at CurPoint,
' and calls Picture1_Paint for each visible tile. Double-click or search opens or raises a
' frmTeachJS window through gintTNO, and closing saves tile and form sizes with SaveSetting.
Option Strict Off
Option Explicit On
Partial Friend Class frmTeachJA
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' XX and yy hold the tile columns and rows that fit in the client area, and Pcount is their
	''' product. XX = 0 also marks the form as closed, which makes frmTeachJA_Paint return at once.
	''' </summary>
	Private XX As Integer 'フォームアライメント
	Private Pcount As Integer '        ┐
	Private yy As Integer '    ｺﾝﾄﾛｰﾙ ｱﾚｲ
	''' <summary>
	''' CurPoint is the 1-based index of the first teacher shown on the current page.
	''' </summary>
	Private CurPoint As Integer '    ｶｰｿﾙ
	Private modeFLG As Integer    'ｾﾛ選択モード
	Private updateFLG As Integer  '点滅フラグ
	Private popupMODE As Integer  'ポップアップメニューモード
	''' <summary>
	''' fonSZ is derived from the tile size in frmTeachJA_Paint; the zoom buttons step it by one and
	''' scale the tile to match.
	''' </summary>
	Private fonSZ As Single '        <fonSZW>    文字の大きさ
	Private fonSZW As Single 'fonSZ + 1  （  〃  ）
	Private pX As Single        '           ┐
	Private pY As Single        '   　　    ├クラス名など表示は中央に
	Private pXX As Single       '　　      │
	Private pYY As Single       '           ┘
	Private busy As Integer
	''' <summary>
	''' sFin turns True only at the end of Load, so Resize events fired while Load sets Width and
	''' Height do not repaint early.
	''' </summary>
	Private sFin As Boolean = False

	Public Picture1() As PictureBox     '先生別の授業（ﾍﾟｰｼﾞ定数）

	Private searchRunning, doubleClickRunning As Boolean ' for multi invocation protect flag
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		'On Error Resume Next
		Me.Close()
	End Sub
	Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim jj As Object

		'ｺﾝﾄﾛｰﾙの配列かチェック
		If IsNumeric(eventSender.Tag) = False Then Exit Sub
		' The Tag of each of the four shared buttons selects the action.
		Select Case CInt(eventSender.Tag)
			Case 0 '向き:右
				' Moves only if the next page would still start at a valid teacher: with 25
				' teachers, Pcount 10 and CurPoint 21, 31 > 25 so nothing happens.
				If CurPoint + Pcount <= gintTeach Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each jj In Me.Picture1

						Next jj
					End If
					CurPoint = CurPoint + Pcount
					frmTeachJA_Paint(Me)
				End If
			Case 1 '向き:左
				If CurPoint > 1 Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each jj In Me.Picture1
						Next jj
					End If
					CurPoint = CurPoint - Pcount
					' Going back from a partial first page would give a value below 1, so it is
					' clamped.
					If CurPoint < 1 Then CurPoint = 1
					frmTeachJA_Paint(Me)
				End If
			Case 3 '大きさ:縮小
				If fonSZ > 2 Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each jj In Me.Picture1
						Next jj
					End If
					' Tile size is scaled by the same ratio as the font step, so the size Paint
					' later derives still matches. With 1100 x 380, fonSZ = 7.097; shrinking gives
					' about 945 twips wide and 945 / 155 = 6.097.
					ViewXpT2 = ViewXpT2 * (fonSZ - 1) / fonSZ
					ViewYpT2 = ViewYpT2 * (fonSZ - 1) / fonSZ
					fonSZ = fonSZ - 1
					frmTeachJA_Paint(Me)
				End If
			Case 2 '大きさ:拡大
				' Enlarging stops once the tile width plus 100 twips reaches the main window width
				' converted to twips at 15 per pixel.
				If ViewXpT2 + 100 < (15 * mdi2019.Width) Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each jj In Me.Picture1
						Next jj
					End If
					ViewXpT2 = ViewXpT2 * (fonSZ + 1) / fonSZ
					ViewYpT2 = ViewYpT2 * (fonSZ + 1) / fonSZ
					fonSZ = fonSZ + 1
					frmTeachJA_Paint(Me)
				End If
		End Select
		' OnResize raises Resize, which repaints again once sFin is True.
		Me.OnResize(New System.EventArgs)
	End Sub


    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' searchRunning blocks re-entry and must be cleared on every exit path.
        If searchRunning = True Then Exit Sub
        searchRunning = True
        On Error GoTo ErrorHandler
        Err.Clear()

        Dim ss As String
        Dim SFND As Integer
        Dim ii As Integer
        Dim jj As Object
        Dim lf2019 As frmTeachJS

        If gintTeach > 0 Then
            SFND = 0
            ' An empty answer or Cancel goes straight to TERMINATE.
            ss = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生の詳細ウインドウを開きます", "先生名称の検索")
            If ss = "" Then GoTo TERMINATE
            For ii = 1 To gintTeach
                ' A nonzero InStr counts as a partial match. For each match, gintTNO is set before
                ' a new frmTeachJS is created. If an open window already shows that teacher, it is
                ' raised and the whole search ends, so later matches are skipped.
                If InStr(Trim(Teach(ii).strName), Trim(ss)) Then
                    SFND = 1
                    gintTNO = ii
                    Me.WindowState = FormWindowState.Normal
                    For Each jj In mdi2019.MdiChildren
                        ' An open detail window is recognised by its Name and by the numeric value
                        ' of its LblTeach label.
                        If "frmTeachJS" = jj.Name Then
                            If Val(jj.LblTeach.Text) = ii Then
                                jj.Show()
                                jj.WindowState = 0
                                jj.BringToFront()
                                searchRunning = False
                                Exit Sub
                            End If
                        End If
                    Next jj

                    lf2019 = New frmTeachJS
                    lf2019.Show()
                    lf2019.BringToFront()

                End If
            Next ii
            If SFND = 0 Then MsgBox("[" & ss & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
            GoTo TERMINATE
        End If
TERMINATE:
        searchRunning = False
        Err.Clear()
        Exit Sub

ErrorHandler: 'エラー処理 ----------------------------------
        ' Any error is cleared and execution continues at the following statement.
        Err.Clear()
        Resume Next
        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OkOnly, "システムリソース不足")

    End Sub

	Private Sub frmTeachJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ErrCNT As Integer

		Me.Enabled = False
		' Each handler is removed before being added, so running Load again does not attach it
		' twice.
		RemoveHandler _Command3_0.Click, AddressOf Me.Command3_Click
		AddHandler _Command3_0.Click, AddressOf Me.Command3_Click
		RemoveHandler _Command3_1.Click, AddressOf Me.Command3_Click
		AddHandler _Command3_1.Click, AddressOf Me.Command3_Click
		RemoveHandler _Command3_2.Click, AddressOf Me.Command3_Click
		AddHandler _Command3_2.Click, AddressOf Me.Command3_Click
		RemoveHandler _Command3_3.Click, AddressOf Me.Command3_Click
		AddHandler _Command3_3.Click, AddressOf Me.Command3_Click

		ErrCNT = 0
		modeFLG = 0
		updateFLG = 0
		popupMODE = 0
		CurPoint = 1
		sfrmEnableALLnMe(Me, False)
		sJSSETALL(False)

		'ｺﾝﾄﾛｰﾙ配列の用意
		PictureBoxARM(Picture1, gintTeach, False)

		On Error GoTo ErrorHandler
		Err.Clear()
		' ViewXFT2 and ViewYFT2 hold the saved form size in twips; 0 means nothing was saved, and
		' the default 5920 x 4068 twips is converted at 15 per pixel and the font ratio.
		If ViewXFT2 = 0 Then
			Me.Width = 5920 / 15 / GSngSysFntHRatio
			Me.Height = 4068 / 15 / GSngSysFntHRatio
		Else
			Me.Width = (1 / 15) * ViewXFT2
			Me.Height = (1 / 15) * ViewYFT2
		End If

		' The default tile is 1100 x 380 twips.
		If ViewXpT2 = 0 Then
			ViewXpT2 = 1100
			ViewYpT2 = 380
		End If

		On Error Resume Next
		' Each tile takes its size plus 5% spacing, after a 100 twip horizontal and a 900 twip
		' vertical margin. A 400 pixel wide form at ratio 1 gives (6000 - 100) / 1155 = 5.1, so 5
		' columns.
		XX = (Int(((15 * Me.Width) - (100 / GSngSysFntHRatio)) / (ViewXpT2 * 1.05)))
		yy = (Int(((15 * Me.Height) - (900 / GSngSysFntHRatio)) / (ViewYpT2 * 1.05)))
		If XX = 0 Then XX = 1
		If yy = 0 Then yy = 1
		Pcount = XX * yy '１ページ数

		sfrmEnableALLnMe(Me, True)
		Me.Enabled = True

		' When the four message counters add up to more than 4, this form's guide is suppressed by
		' setting its counter to 2. Otherwise it is shown once, while the counter is 0, and then
		' set to 1.
		If 4 < MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA Then MESfrmTeachJA = 2
		If MESfrmTeachJA = 0 Then
			gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr & "背景の色が水色は「不足」、ピンク色は「過剰」を示します。" & vbCr & vbCr & "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
			gintGuideFLG = 1
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfrmTeachJA = 1
		End If

		frmTeachJA_Paint(Me)
		sFin = True

		Exit Sub
ErrorHandler: 'エラー処理 ----------------------------------
		Select Case Err.Number
			' Error 7 reruns the failing statement; after six retries the next occurrence closes
			' the form.
			Case 7
				If ErrCNT > 5 Then
					MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
					Err.Clear()
					Me.Close()
					Exit Sub
				End If
				ErrCNT = ErrCNT + 1
				Err.Clear()
				Resume
		End Select
		MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
		Err.Clear()
		Resume Next
	End Sub

	Sub frmTeachJA_Paint(ByVal eventSender As Object)
		Dim ii As Integer


		' Nothing is laid out when the form is closed or minimized.
		If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
		XX = (Int(((15 * Me.Width) - (100 / GSngSysFntHRatio)) / (ViewXpT2 * 1.05)))
		yy = (Int(((15 * Me.Height) - (900 / GSngSysFntHRatio)) / (ViewYpT2 * 1.05)))
		' A form too narrow or too short for one tile is grown to fit one, with 822 twips added to
		' the height for the margin.
		If XX = 0 Then
			Me.Width = (1 / 15) * (ViewXpT2 * 1.05)
			XX = 1
		End If
		If yy = 0 Then
			Me.Height = (1 / 15) * (ViewYpT2 * 1.05 + 822)
			yy = 1
		End If
		Pcount = XX * yy '１ページ数

		'文字の大きさ
		fonSZ = ViewXpT2 / 155
		If fonSZ > (ViewYpT2 / 50) Then fonSZ = ViewYpT2 / 50
		fonSZW = fonSZ + 1
		pX = ViewXpT2 / 5
		pXX = ((ViewXpT2) - 20) / 6
		pY = (ViewYpT2 - fonSZW) / 5
		pYY = (ViewYpT2 - fonSZW - 20) / 6
		' This snaps CurPoint to the first index of a page. With Pcount 10 and CurPoint 36,
		' Int(3.5) * 10 + 1 = 31.
		If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
		' A start index past the last teacher wraps to the first page.
		If CurPoint > gintTeach Then CurPoint = 1

		'ｺﾝﾄﾛｰﾙ配列
		If gintTeach >= 0 Then
			' The array is rebuilt when its size no longer matches the teacher count; index 0 is
			' never laid out because tiles run from 1.
			If Picture1.Length - 1 <> gintTeach Then PrePictureBox(Me, Picture1, gintTeach)
		End If

		On Error GoTo ErrorHandler
		If gintTeach > 0 Then
			For ii = 1 To gintTeach
				If ii >= CurPoint And ii < CurPoint + Pcount Then
					Picture1(ii).Width = (1 / 15) * ViewXpT2
					Picture1(ii).Height = (1 / 15) * ViewYpT2
					' The column is (ii - 1) Mod XX and the row is Int(((ii - 1) Mod Pcount) /
					' XX). With XX 5, Pcount 10 and ii 17, that gives column 1 and row Int(6 / 5)
					' = 1, below a 480 twip top band.
					Picture1(ii).Left = (1 / 15) * (((ii - 1) Mod XX) * ViewXpT2 * 1.05 + 10)
					Picture1(ii).Top = (1 / 15) * (Int(((ii - 1) Mod Pcount) / XX) * ViewYpT2 * 1.05 + (480 / GSngSysFntHRatio))
					Picture1(ii).Visible = True
					Call Picture1_Paint(Picture1(ii))
					' Handlers are removed first so repeated repaints keep exactly one of each.
					RemoveHandler Picture1(ii).DoubleClick, AddressOf Me.Picture1_DoubleClick
					AddHandler Picture1(ii).DoubleClick, AddressOf Me.Picture1_DoubleClick
					RemoveHandler Picture1(ii).MouseUp, AddressOf Me.Picture1_MouseUp
					AddHandler Picture1(ii).MouseUp, AddressOf Me.Picture1_MouseUp
				Else
					Picture1(ii).Visible = False
					Me.Controls.Remove((Picture1(ii)))
				End If
			Next ii
		End If

		Me.Controls.AddRange(Picture1)
		Me.ResumeLayout(False)
		Exit Sub
ErrorHandler: 'エラー処理 ----------------------------------
		If Err.Number = 340 Then 'ｺﾝﾄﾛｰﾙ配列に指定したインデックスがない
			Picture1(ii).Width = (1 / 15) * ViewXpT2
			Picture1(ii).Height = (1 / 15) * ViewYpT2
            Err.Clear()
			Resume
		End If
		Err.Clear()
		Resume Next
	End Sub


	Private Sub frmTeachJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Ignores resizes that happen before Load has finished.
		If sFin = False Then Exit Sub
		frmTeachJA_Paint(Me)
	End Sub
	Private Sub frmTeachJA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim f As Object

		' Restoring the window first makes the saved Width and Height those of the normal window.
		Me.WindowState = FormWindowState.Normal
		On Error Resume Next
		' All teacher detail windows are closed together with the overview.
		For Each f In mdi2019.MdiChildren
			If "frmTeachJS" = f.Name Then
				f.Close()
			End If
		Next f
		Err.Clear()
		' Sizes are stored in twips, at 15 per pixel, under the nordaLixT SIZE settings that Load
		' relies on through ViewXFT2 and ViewYFT2.
		ViewXFT2 = 15 * Me.Width
		ViewYFT2 = 15 * Me.Height
		SaveSetting("nordaLixT", "SIZE", "ViewXpT2", CStr(ViewXpT2))
		SaveSetting("nordaLixT", "SIZE", "ViewYpT2", CStr(ViewYpT2))
		SaveSetting("nordaLixT", "SIZE", "ViewXFT2", CStr(ViewXFT2))
		SaveSetting("nordaLixT", "SIZE", "ViewYFT2", CStr(ViewYFT2))


		XX = 0
	End Sub
	Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim ii As Integer
		Dim jj As Object
		Dim lf2019 As frmTeachJS

		' The tile's Tag holds the teacher index; a non-numeric Tag ends quietly.
		If IsNumeric(eventSender.Tag) = False Then GoTo TERMINATE
		ii = eventSender.Tag
		' doubleClickRunning blocks a second double-click while the detail window opens.
		If doubleClickRunning = True Then Exit Sub
		doubleClickRunning = True
		On Error GoTo ErrorHandler
		Err.Clear()

		' The detail form is constructed before gintTNO is set and before any existing window is
		' looked for.
		lf2019 = New frmTeachJS
		gintTNO = ii
		Me.WindowState = FormWindowState.Normal

		For Each jj In mdi2019.MdiChildren
			If "frmTeachJS" = jj.Name Then
				If Val(jj.LblTeach.Text) = ii Then
					jj.Show()
					jj.WindowState = 0
					jj.BringToFront()
					doubleClickRunning = False
					Exit Sub
				End If
			End If
		Next jj

		lf2019.Show()
		lf2019.BringToFront()
TERMINATE:
		doubleClickRunning = False
		Err.Clear()
		Exit Sub

ErrorHandler: 'エラー処理 ----------------------------------
		Err.Clear()
		Resume Next
	End Sub

	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		' MouseButtons values divided by &H100000 give 1 for Left and 2 for Right.
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		Dim ii As Integer

        If IsNumeric(eventSender.Tag) = False Then
            Exit Sub
        End If
        ii = eventSender.Tag

        'ﾊﾟｯﾌﾟｱｯﾌﾟﾒﾆｭｰ　ｸﾘｯｸ
        If Button = 2 Then
            ' Before the shared popup menu is shown, the clicked index and current page start are
            ' stored for it, and only items 4, 5, 6 and 10 are left visible.
            popupDEF1.popCINDEX = ii
            popupDEF1.gcurPoint = CurPoint
            gintTNO = ii
            mdi2019.menuClassJM(1).Visible = False
            mdi2019.menuClassJM(2).Visible = False
            mdi2019.menuClassJM(3).Visible = False
            mdi2019.menuClassJM(4).Visible = True
            mdi2019.menuClassJM(5).Visible = True
            mdi2019.menuClassJM(6).Visible = True
            mdi2019.menuClassJM(7).Visible = False
            mdi2019.menuClassJM(8).Visible = False
            mdi2019.menuClassJM(9).Visible = False
            mdi2019.menuClassJM(10).Visible = True
            mdi2019.popupClassJ.Show(CType(eventSender, Control), CInt(X), CInt(Y))
        End If
    End Sub

    Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer
        Dim hh, jj, kk, ll, LP As Integer
        Dim xx1, yy1 As Single

        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        ii = eventSender.Tag

        ' fonSZ stays 0 until the first layout pass, so nothing is drawn before then.
        If Picture1(ii).Visible = False Or fonSZ = 0 Then Exit Sub

        Call ClsP(Picture1(ii))

        Dim XO As Graphics = Graphics.FromImage(Picture1(ii).Image)
        XO.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        'ＯＶＥＲ
        LP = fTJcheck(ii, ll, jj, kk, hh)

        ' kk above hh means too many hours; kk within one of hh, or LP above -gintDay, means
        ' little slack.
        If kk > hh Then
            ToolTip1.SetToolTip(Picture1(ii), "割り当てされている授業時数が多すぎます。オプションを変更するか授業時数を減らしてください。")
        ElseIf kk >= hh - 1 Or LP > -gintDay Then
            ToolTip1.SetToolTip(Picture1(ii), "余裕が少なく残り駒が発生する可能性があります。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します")
        Else
            ToolTip1.SetToolTip(Picture1(ii), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
        End If
        If LP > -gintDay Then
            ' With gintHour 6 and kk 20, Int(3.33 + 0.9) = 4, so LP = -5 gives grey and LP = -3
            ' gives pink (when gintDay exceeds 3).
            If -LP > Int(kk / gintHour + 0.9) Then
                Picture1(ii).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(224, 224, 224))
            Else
                Picture1(ii).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 204))
            End If
        Else
            Picture1(ii).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(224, 224, 224)) '薄いグレー
        End If

        Picture1(ii).Font = CFontSize(Picture1(ii).Font, fonSZ)
        xx1 = 1
        yy1 = 0

        '先生名称
        If gintTColorFlg > 0 Then
            Picture1(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(ii).lngColor)
        Else
            Picture1(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If
        ' The name is drawn at fonSZ / 3 across; the hours line sits 1.2 text lines lower.
        xx1 = fonSZ * 5 / 15
        yy1 = fonSZ * 1.333F * 0.1
        PSTRMaker(xx1, yy1, Picture1(ii).Font, Picture1(ii).ForeColor, XO, Trim(Teach(ii).strName) & " 先生")

        '授業内容
        Picture1(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        xx1 = fonSZ * 20 * 0.8 / 15
        yy1 = fonSZ * 1.333F * 1.2
        PSTRMaker(xx1, yy1, Picture1(ii).Font, Picture1(ii).ForeColor, XO, "合計: " & kk & " 時間")
        ' The Graphics object made from the tile image is released after both lines are drawn.
        XO.Dispose()
    End Sub

End Class
