' Handles mouse and keyboard input on the grid grdSJyu, which shows the rows of the selected
' record Sentaku(SNo): column 1 is a name, columns 2–5 are teacher, lesson, class and room, column
' 6 is the total, and columns 7–38 are day slots numbered Colin-6. A double click, or Enter/F2
' through grdSJyu_KeyUp, opens an in-place editor for columns 1–5, toggles a slot's jFlg
' character, or extends the record when the row lies past intCRLTMAX. A right mouse-up opens a
' popup for the selected row range. A left drag across slot columns applies sRenSen and refreshes
' the teacher and class labels. Each path here that changes Sentaku data first raises TesuCNT,
' ItteCount and gintUpdateFlg and calls sItteS(SNo).
Imports System.Runtime.InteropServices

Partial Friend Class frmSJyugyo
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Colin and Rowin are grid indexes. For example, Colin=9 gives slot i=3.
	''' </summary>
	Private Sub grdSJyu_DblClick(Colin As Integer, Rowin As Integer)

		Dim h, i, Ans As Integer
		Dim ClassONOFF, TeacherONOFF As Integer
		Dim z, j, s As Integer
		Dim Nd As Integer, lngC As Integer
		Dim No1, No2, No3 As Integer
		Dim t, Na As String
		Dim picX, picY As Single
		Dim clPic1 As Long
		Dim ClassONLY, TeacherONLY As Integer
		Dim fj As Integer
		Dim SnoBAK As Integer
		Dim iCLASS As Integer
		Dim Kouman, x As Integer
		Dim wClass As String

		x = 0

		' Row 0 is the header row, so it is ignored.
		If Rowin = 0 Then Exit Sub

		'ドラッグカーソルの消去処理ここから
		Cursor = Windows.Forms.Cursors.Default
		'ドラッグカーソルの消去処理ここまで

		On Error Resume Next 'ゼロ除算が起こることを想定

		i = Colin - 6
		' Columns 1–6 give i ≤ 0 and pass this check. A slot beyond numMAX, such as i=5 with
		' numMAX=4, only shows a warning.
		If i > Sentaku(SNo).JYU.numMAX Then
			MsgBox("指定した単位数を超えています", vbOKOnly + vbCritical + vbDefaultButton1, "警告")
		Else

			' GrdFlg stays 1 while the Leave handlers below commit any editor that is still open,
			' before JNO moves to the clicked row.
			GrdFlg = 1
			grdSJyu.CausedByMouse = True

			'任意教科のコンボ入力用
			If comboC.Visible = True Then
				comboC_Leave(comboC, New System.EventArgs())
			End If
			If comboL.Visible = True Then
				ComboL_Leave(comboL, New System.EventArgs())
			End If
			If comboR.Visible = True Then
				comboR_Leave(comboR, New System.EventArgs())
			End If
			If comboT.Visible = True Then
				comboT_Leave(comboT, New System.EventArgs())
			End If
			If TextName.Visible = True Then
				TextName_Leave(TextName, New System.EventArgs())
			End If

			JNO = Rowin

			i = Colin - 6

			Application.DoEvents()
			GrdFlg = 0

			If SNo <= 0 Then ' 選択している型が全くないフラグ
				MsgBox("[新規]ボタンをクリックして、選択科目を登録して下さい", vbOKOnly, "選択科目が存在しません")
				Exit Sub ' 該当する割り当ての型がないためサブルーチンの終了
			End If

			' A click below the last row extends the record to that row, capped at 50. Every row's
			' jFlg is then rebuilt, so toggles made earlier on existing rows are lost. Example:
			' with numMAX=4, each row becomes four ○ followed by 28 full-width spaces.
			If JNO > Sentaku(SNo).intCRLTMAX Then
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				gintUpdateFlg = 1
				sItteS(SNo)
				If JNO > 50 Then JNO = 50
				Sentaku(SNo).intCRLTMAX = JNO
				For j = 1 To Sentaku(SNo).intCRLTMAX
					For z = 1 To 32
						If z <= Sentaku(SNo).JYU.numMAX Then
							Mid$(Sentaku(SNo).CRLT(j).jFlg, z, 1) = "○"
						Else
							Mid$(Sentaku(SNo).CRLT(j).jFlg, z, 1) = "　"
						End If
					Next z
				Next j
				For z = 1 To 32
					Sentaku(SNo).JYU.intDnum(z) = 0
					Sentaku(SNo).JYU.intHnum(z) = 0
					' Only slots whose intKnum is still 0 get the identity value z in both intKnum
					' and intJnum.
					If Sentaku(SNo).JYU.intKnum(z) = 0 Then
						Sentaku(SNo).JYU.intKnum(z) = z
						Sentaku(SNo).JYU.intJnum(z) = z
					End If
				Next z

				sOutS(SNo, 0)
				sJSSETALL(False)

				h = Colin
				grdSJyu(0, Rowin).Value = ""
				' The two extra rows are the header and one blank entry row below the data.
				grdSJyu.RowCount = JNO + 2
			Else
				Nd = Sentaku(SNo).JYU.numMAX
				For j = 1 To Nd
					' x becomes 1 when any used slot has an intHOPT code above 39, that is 40–43.
					' That flag triggers the warning below for columns 2–5 unless gintGuideMSG is
					' set.
					If Sentaku(SNo).JYU.intHOPT(j) > 39 Then
						x = 1
						Exit For
					End If
				Next j
			End If
			If Colin > 1 And Colin < 6 And x = 1 And gintGuideMSG = 0 Then
				MsgBox("この変更を行うと配置済みの確定授業が外れます。" + Chr(13) + "変更後に確定授業としてもう一度配置し直しててください。" + Chr(13) + Chr(13) + "表示＆その他オプションの「ガイドメッセージを表示しない」にチェックを付けるとメッセージ表示を省略できます")
			End If

			Select Case Colin
				Case 0
				Case 1 ' 授業名コンボ
					' An empty name cell is prefilled from the previous row's JName, when there is
					' one.
					If grdSJyu(Colin, Rowin).Value = "" Then
						If (JNO > 1 And Trim$(Sentaku(SNo).JName(JNO - 1)) <> "") Then TextName.Text = Trim$(Sentaku(SNo).JName(JNO - 1)) : Application.DoEvents()
					Else
						TextName.Text = grdSJyu(Colin, Rowin).Value
					End If
                    TextName.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TextName.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
					If 15 * TextName.Width < grdSJyu.Columns(1).Width Then TextName.Width = grdSJyu.Columns(1).Width + 6
					TextName.Visible = True
					Call Text_Sel(TextName)
				Case 2 ' 担当コンボ
                    Call TeachCHG(comboT, TCHGFlg0)
                    comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
					' If the list holds no more items than gintTeach, it is rebuilt with flag -1.
					' The stored teacher index is preselected only when it is above 0.
					If comboT.Items.Count <= gintTeach Then
						TCHGFlg0 = -1 : Call TeachCHG(comboT, TCHGFlg0)
					End If
					If 15 * comboT.Width < grdSJyu.Columns(2).Width Then comboT.Width = grdSJyu.Columns(2).Width + 6
					comboT.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intT > 0 Then comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
					comboT.Focus()
				Case 3 ' 科目コンボ
                    Call LessonCHG(comboL, LCHGFlg0)
                    comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
					If comboL.Items.Count <= gintLesson Then
						LCHGFlg0 = -1 : Call LessonCHG(comboL, LCHGFlg0)
					End If
					If 15 * comboL.Width < grdSJyu.Columns(3).Width Then comboL.Width = grdSJyu.Columns(3).Width + 6
					comboL.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intL > 0 Then comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
					comboL.Focus()
				Case 4 ' クラスコンボ
                    Call ClassCHG(comboC, CCHGFlg0)
                    comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
					If comboC.Items.Count <= gintClass Then
						CCHGFlg0 = -1 : Call ClassCHG(comboC, CCHGFlg0)
					End If
					If 15 * comboC.Width < grdSJyu.Columns(4).Width Then comboC.Width = grdSJyu.Columns(4).Width + 6
					comboC.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intC > 0 Then comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
					comboC.Focus()
				Case 5 ' 教室コンボ
                    Call RoomCHG(comboR, RCHGFlg0)
                    comboR.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboR.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
					If comboR.Items.Count <= gintRoom Then
						RCHGFlg0 = -1 : Call RoomCHG(comboR, RCHGFlg0)
					End If
					If 15 * comboR.Width < grdSJyu.Columns(5).Width Then comboR.Width = grdSJyu.Columns(5).Width + 6
					comboR.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intR > 0 Then comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
					comboR.Focus()
				Case 6 ' 総時数
				Case 7 To 38 'カレンダー部分ここから
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					gintUpdateFlg = 1
					sItteS(SNo)

					j = Colin - 6
					' Toggles character i of this row's jFlg between ○ and a full-width space.
					' sJOutSen is then called for that single slot j..j.
					If Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○" Then
						Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "　"
					Else
						Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
					End If
					sJOutSen(SNo, j, j, 2)

					grdSJyu(0, Rowin).Value = ""
					' The cell symbol comes from the slot's intHOPT code, not from jFlg. Codes 20
					' apart share a symbol. Tens 1/3 give ○＜－＞ and tens 2/4 give 確≪＝≫ for units
					' 0–3. Codes 0 and 1 blank the cell, and any other code leaves it as it was.
					Select Case Sentaku(SNo).JYU.intHOPT(i)
						Case 10, 30
							grdSJyu(i + 6, Rowin).Value = "○"
						Case 20, 40
							grdSJyu(i + 6, Rowin).Value = "確"
						Case 11, 31
							grdSJyu(i + 6, Rowin).Value = "＜"
						Case 21, 41
							grdSJyu(i + 6, Rowin).Value = "≪"
						Case 12, 32
							grdSJyu(i + 6, Rowin).Value = "－"
						Case 22, 42
							grdSJyu(i + 6, Rowin).Value = "＝"
						Case 13, 33
							grdSJyu(i + 6, Rowin).Value = "＞"
						Case 23, 43
							grdSJyu(i + 6, Rowin).Value = "≫"
						Case 0, 1
							grdSJyu(i + 6, Rowin).Value = ""
					End Select
					Call frmSJyugyo_Paint(Me)
			End Select

			' Column 0 of every row is cleared before GridRenew redraws rows 1 to the last.
			For j = 1 To grdSJyu.RowCount - 1
				grdSJyu(0, j).Value = ""
			Next j
			Application.DoEvents()
			Call GridRenew(1, grdSJyu.RowCount - 1)

			sfrmPaintALLnMe(Me)
			Err.Clear()
		End If
	End Sub

	Private Sub grdSJyu_KeyUp(sender As Object, e As KeyEventArgs) _
		Handles grdSJyu.KeyUp
		'キーボード操作のアップイベント

		'キーボードの矢印キーによる操作時に発生するセル移動イベント
		If grdSJyu.SelectedCells.Count > 0 Then
			' The first selected cell stands in for the clicked cell, so Enter/F2 reuse the
			' double-click path.
			Dim Rowin = grdSJyu.SelectedCells(0).RowIndex
			Dim Colin = grdSJyu.SelectedCells(0).ColumnIndex

			Select Case e.KeyCode
				Case Keys.Enter, Keys.F2
					'Enterキー入力時の処理
					grdSJyu_DblClick(Colin, Rowin)
			End Select
			grdSJyu.CausedByMouse = False
		End If
		' Arrow-key moves also mark the selection as keyboard-driven.
		If e.KeyData = Keys.Right Or e.KeyData = Keys.Left Or e.KeyData = Keys.Up Or e.KeyData = Keys.Down Then
			grdSJyu.CausedByMouse = False
		End If
	End Sub

	Private Sub grdSJyu_CellMouseUp(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
		Handles grdSJyu.CellMouseUp

		Dim h, i, Ans As Integer
		Dim ClassONOFF, TeacherONOFF As Integer
		Dim z, j, s As Integer
		Dim Nd As Integer, lngC As Integer
		Dim No1, No2, No3 As Integer
		Dim t, Na As String
		Dim picX, picY As Single
		Dim clPic1 As Long
		Dim ClassONLY, TeacherONLY As Integer
		Dim fj As Integer
		Dim SnoBAK As Integer

		Dim x = e.X
		Dim y = e.Y

		On Error Resume Next

		If e.Button = Windows.Forms.MouseButtons.Right Then
			grdSJyu.Focus()
			picY = e.Y
			'グリッドのセル高さからクリック行を算出対応

			If picY <= 0 Or SNo <= 0 Then Exit Sub
			' e.Y is relative to the clicked cell, so this loop normally ends back at e.RowIndex.
			' Example: e.Y=5 with height 20 gives picY=-15, j=RowIndex+1, and j-1 returns
			' RowIndex.
			j = e.RowIndex
			To2:
			If picY > 0 And j < grdSJyu.RowCount Then
				picY = picY - grdSJyu.Rows(e.RowIndex).Height
				j = j + 1
				If j < grdSJyu.RowCount Then GoTo To2
			End If
			j = j - 1
			' One row past the data, the blank entry row, still gets the popup.
			If j > Sentaku(SNo).intCRLTMAX + 1 Then Exit Sub

			popupDEF1.popSINDEX = j
			popupDEF1.popSENNO = SNo
			' SelectedCells may list cells in either order, so the first and last row indexes are
			' sorted into MultiJINDEXf ≤ MultiJINDEXt.
			If grdSJyu.SelectedCells(0).RowIndex > grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex Then
				popupDEF1.MultiJINDEXf = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
				popupDEF1.MultiJINDEXt = grdSJyu.SelectedCells(0).RowIndex
			Else
				popupDEF1.MultiJINDEXt = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
				popupDEF1.MultiJINDEXf = grdSJyu.SelectedCells(0).RowIndex
			End If

			' The range is clamped to the data rows 1..intCRLTMAX, so the entry row and header are
			' excluded.
			If popupDEF1.MultiJINDEXt > Sentaku(SNo).intCRLTMAX Then popupDEF1.MultiJINDEXt = Sentaku(SNo).intCRLTMAX
			If popupDEF1.MultiJINDEXf <= 0 Then popupDEF1.MultiJINDEXf = 1

			My.Forms.mdi2019.popupSJyugyo.Show(grdSJyu, grdSJyu.PointToClient(Cursor.Position))
			Err.Clear()

		Else
			If e.Button = Windows.Forms.MouseButtons.Left Then
				If grdSJyu.SelectedCells.Count > 0 Then
					' ROWSEL/COLSEL mark where the left button was released. They are compared
					' against ROWI/COLI below.
					ROWSEL = e.RowIndex
					COLSEL = e.ColumnIndex
					On Error Resume Next

					If SNo <= 0 Then Exit Sub
					j = ROWSEL
					s = JCNO
					' JCNO holds COLSEL only during the range step and is set to COLI afterwards.
					JCNO = COLSEL

					If j <= Sentaku(SNo).intCRLTMAX Then
						' On data rows, a release past the last used slot is pulled back to column
						' 6+numMAX.
						If COLSEL - 6 > Sentaku(SNo).JYU.numMAX Then
							COLSEL = 6 + Sentaku(SNo).JYU.numMAX
						End If
					End If
					If COLI - 6 > Sentaku(SNo).JYU.numMAX OrElse COLSEL - 6 > Sentaku(SNo).JYU.numMAX Then Exit Sub

					' A drag between two different slot columns is ordered into slots h..i.
					' Example: COLI=11, COLSEL=8 gives h=2, i=5. The rows are ordered into Na..z
					' in the same way.
					If COLI > 6 And COLSEL > 6 And COLI <> COLSEL Then
						If COLI > COLSEL Then
							h = COLSEL - 6
							i = COLI - 6
						Else
							h = COLI - 6
							i = COLSEL - 6
						End If
						If ROWI > ROWSEL Then
							Na = ROWSEL
							z = ROWI
						Else
							Na = ROWI
							z = ROWSEL
						End If

						TesuCNT = TesuCNT + 1
						ItteCount = ItteCount + 1
						gintUpdateFlg = 1
						sItteS(SNo)

						' The range change is skipped only when the release is on row 0 and
						' cellMouseR is 0.
						If (e.RowIndex <> 0) OrElse (cellMouseR <> 0) Then
							sRenSen(SNo, h, i, 2)
						End If

						For fj = 1 To Sentaku(SNo).intCRLTMAX
							grdSJyu(0, fj).Value = ""
						Next fj
					End If

					JCNO = COLI
					If j > Sentaku(SNo).intCRLTMAX Then Exit Sub
					' The labels describe the released row's class and teacher. Rows past
					' intCRLTMAX stop earlier.
					clPic1 = Sentaku(SNo).CRLT(j).intC
					TeacherONLY = Sentaku(SNo).CRLT(j).intT
					ClassONOFF = Sentaku(SNo).JYU.numMAX
					' FromOle(&HFF) gives red when fTJcheck returns above 0. &H80000012 is an OLE
					' system color value.
					If fTJcheck(TeacherONLY, No1, No2, No3, lngC) > 0 Then
						_lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Else
						_lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
					End If
					If TeacherONLY <= gintTeach And TeacherONLY > 0 Then
						_lblT_0.Text = Trim$(Teach(TeacherONLY).strName) + "先生の授業"
					Else
						_lblT_0.Text = ""
					End If
					' Shows No2 / No3 as they stand after the check call.
					_lblT_1.Text = Str$(No2) + " / " + Str$(No3)
					If fCJcheck(clPic1, No1, No2, No3, lngC) > 0 Then
						_lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Else
						_lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
					End If
					If clPic1 <= gintClass And clPic1 > 0 Then
						_lblC_0.Text = Trim$(Class_Renamed(clPic1).strName) + " の授業"
					Else
						_lblC_0.Text = ""
					End If
					_lblC_1.Text = Str$(No2) + " / " + Str$(No3)
					Err.Clear()

					Call frmSJyugyo_Paint(Me)
					Call sfrmPaintALLnMe(Me)
				End If
			End If
		End If
	End Sub

	Private Sub Picture1_MouseDown( _
		ByVal eventSender As System.Object, _
		ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
		Handles Picture1.MouseDown
		' Integer division by &H100000 maps MouseButtons.Left to 1 and Right to 2.
		Dim Button As Integer = eventArgs.Button \ &H100000
		' CInt(True) is -1, so Abs yields 1 while Shift is held and 0 otherwise.
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		' DwnFlg records that the button went down on Picture1.
		DwnFlg = 1
	End Sub

End Class
