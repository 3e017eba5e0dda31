' Lets the user change the teacher, lesson, class and room of one piece through four combo boxes,
' then applies that change when the form closes. The Load handler fills the combos and preselects
' the piece's current values from TeDDS. The buttons only set iMODE and close the form, so every
' path ends in the FormClosing handler. That handler branches on TeDDS.sSJ, records an undo step,
' rebuilds JUGYO or Sentaku data, and redraws. It zeroes several global option settings while it
' works and puts them back afterwards.
Option Strict Off
Option Explicit On

Friend Class frmKMKakikae
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' 0 means the form was closed without a button (window close box), 1 means cancel and 2 means
	''' execute; FormClosing reads it to decide what to do.
	''' </summary>
	Dim iMODE As Integer 'MODEを記憶
	Dim TCHGFlg0 As Integer
	Dim RCHGFlg0 As Integer
	Dim CCHGFlg0 As Integer
	Dim LCHGFlg0 As Integer
	Dim MouseFlg As Integer
	
	''' <summary>
	''' Button Tag 0 is cancel and Tag 1 is execute; closing the form hands the choice to
	''' FormClosing.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click
		Dim Index As Integer = CInt(eventSender.Tag)
		System.Windows.Forms.Application.DoEvents()
		Select Case Index
			Case 0
				iMODE = 1
				Me.Close()
			Case 1
				iMODE = 2
				Me.Close()
		End Select
	End Sub
	
	Private Sub frmKMKakikae_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Only indices 1 to 4 of Label1 and Label2 are filled, so index 0 of each stays empty.
		ReDim Command1(1)
		ReDim Label(8)
		ReDim Label1(4)
		ReDim Label2(4)
		Command1(0) = _Command1_0
		Command1(1) = _Command1_1
		Label(0) = _Label_0
		Label(1) = _Label_1
		Label(2) = _Label_2
		Label(3) = _Label_3
		Label(4) = _Label_4
		Label(5) = _Label_5
		Label(6) = _Label_6
		Label(7) = _Label_7
		Label(8) = _Label_8
		
		Label1(1) = _Label1_1
		Label1(2) = _Label1_2
		Label1(3) = _Label1_3
		Label1(4) = _Label1_4
		
		Label2(1) = _Label2_1
		Label2(2) = _Label2_2
		Label2(3) = _Label2_3
		Label2(4) = _Label2_4
		
		' Size scales inversely with the font ratio; with a ratio of 2 the form becomes 97 by 260
		' (CInt of 96.67 and 260).
		Me.Height = CInt(193.33333333333334 / GSngSysFntHRatio)
		Me.Width = CInt(520.0 / GSngSysFntHRatio)
		System.Windows.Forms.Application.DoEvents()
		
		' Each fill routine below gets its own flag, and each flag starts at -1 on every load.
		CCHGFlg0 = -1
		RCHGFlg0 = -1
		LCHGFlg0 = -1
		TCHGFlg0 = -1
		MouseFlg = 0
		
		Call ClassCHG(comboC, CCHGFlg0)
		Call RoomCHG(comboR, RCHGFlg0)
		Call LessonCHG(comboL, LCHGFlg0)
		Call TeachCHG(comboT, TCHGFlg0)
		comboC.Width = 100
		comboR.Width = 100
		comboL.Width = 100
		comboT.Width = 100
		
		' Label1 and Label2 both show the current names; the combos are then placed over the
		' Label2 row, so only Label1 stays visible as the before value.
		Label1(1).Text = Trim(Teach(TeDDS.sTT).strName)
		Label1(2).Text = Trim(Lesson(TeDDS.sLL).strName)
		Label1(3).Text = Trim(Class_Renamed(TeDDS.sCC).strName)
		Label1(4).Text = Trim(Room(TeDDS.sRR).strName)
		
		Label2(1).Text = Trim(Teach(TeDDS.sTT).strName)
		Label2(2).Text = Trim(Lesson(TeDDS.sLL).strName)
		Label2(3).Text = Trim(Class_Renamed(TeDDS.sCC).strName)
		Label2(4).Text = Trim(Room(TeDDS.sRR).strName)
		
		' Preselecting each combo with the piece's own index means that closing without edits
		' later hits the "no change" check.
		comboT.SelectedIndex = TeDDS.sTT
		comboT.Top = Label2(1).Top
		comboT.Left = Label(1).Left
		comboT.Visible = True
		
		comboL.SelectedIndex = TeDDS.sLL
		comboL.Top = Label2(2).Top
		comboL.Left = Label(2).Left
		comboL.Visible = True
		
		comboC.SelectedIndex = TeDDS.sCC
		comboC.Top = Label2(3).Top
		comboC.Left = Label(3).Left
		comboC.Visible = True
		
		comboR.SelectedIndex = TeDDS.sRR
		comboR.Top = Label2(4).Top
		comboR.Left = Label(4).Left
		comboR.Visible = True
		
		Command1(1).Enabled = True
		
		CenterToParent()
		' The guide is shown once per session, and only while guide messages are turned on in
		' options.
		If MESfrmKMKakikae = 0 And gintGuideMSGB <> 0 Then
			MsgBox("変更する内容をコンボボックスから選んで「駒書き換えを実行」ボタンをクリックして書き換えます。" & Chr(13) & Chr(13) & "キャンセルボタンでキャンセルできます。" & Chr(13) & Chr(13) & "書き換えは１コマ単位で行われ、一手戻しでもとに戻せます" & Chr(13) & Chr(13) & "書き換えた駒はオプションを無視して配置されます。" & Chr(13) & Chr(13) & "必要があれば駒書き換え後に手直しを行ってください" & Chr(13) & Chr(13) & "ガイドメッセージが不要な場合は、[設定と表示]-[オプション]-[表示＆その他オプション］で、「初心者用ガイドメッセージを表示する」のチェックを外します", MsgBoxStyle.OkOnly, "初心者用ガイドメッセージ")
			MESfrmKMKakikae = 1
		End If
	End Sub
	
	Private Sub frmKMKakikae_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Kmsg As Integer
		Dim Ｙ As Integer
		Dim i As Integer
		
		' Closing with the window box asks Yes, No or Cancel; Cancel keeps the form open and
		' resets iMODE so the question comes again.
		If iMODE = 0 Then
			Kmsg = MsgBox("駒書き換えを実行しますか", MsgBoxStyle.YesNoCancel, "駒書き換え")
			Select Case Kmsg
				Case MsgBoxResult.Cancel
					eventArgs.Cancel = True
					iMODE = 0
					Return
				Case MsgBoxResult.Yes
					iMODE = 2
				Case MsgBoxResult.No
					iMODE = 1
			End Select
		End If
		
		If iMODE = 2 Then
			Dim KTT2 As Integer
			Dim KLL2 As Integer
			Dim KRR2 As Integer
			Dim KCC2 As Integer
			KTT2 = comboT.SelectedIndex
			KLL2 = comboL.SelectedIndex
			KRR2 = comboR.SelectedIndex
			KCC2 = comboC.SelectedIndex
			' Index 0 in any combo counts as unset; the close is cancelled so the user can pick
			' again.
			If KTT2 = 0 Or KCC2 = 0 Or KLL2 = 0 Or KRR2 = 0 Then
				Kmsg = MsgBox("未設定の項目があります。駒書き換えが行えません", MsgBoxStyle.Critical, "駒書き換え")
				eventArgs.Cancel = True
				iMODE = 0
			Else
				' When nothing differs from the current piece, answering No keeps the form open.
				If KTT2 = TeDDS.sTT And KCC2 = TeDDS.sCC And KLL2 = TeDDS.sLL And KRR2 = TeDDS.sRR Then
					'変更した内容が一緒のとき確認をする
					Kmsg = MsgBox("変更がありません、駒の分割を実行しますか", MsgBoxStyle.YesNo, "駒書き換え")
					Select Case Kmsg
						Case MsgBoxResult.Cancel
							eventArgs.Cancel = True
							iMODE = 0
							Return
						Case MsgBoxResult.Yes
							iMODE = 2
						Case MsgBoxResult.No
							eventArgs.Cancel = True
							iMODE = 0
							Return
					End Select
				End If
				
				'以下書き換え処理実行
				TesuCNT = TesuCNT + 1
				' Both counters are raised before the edit. The over-limit path below lowers them
				' again because it makes no change.
				ItteCount = ItteCount + 1
				
				Dim KUpdFlg As Integer = gintUpdateFlg
				gintUpdateFlg = 1
				
				' The piece's current values are copied to the Jisyu globals, and the branches
				' below use these copies as the old values.
				JisyuTT = TeDDS.sTT
				JisyuCC = TeDDS.sCC
				JisyuLL = TeDDS.sLL
				JisyuRR = TeDDS.sRR
				JisyuSJ = TeDDS.sSJ
				JisyuJNO = TeDDS.JNO
				JisyuJJ = TeDDS.sJJ
				JisyuJnum = TeDDS.sjNUM
				JisyuKnum = TeDDS.sKnum
				JisyuHOPT = TeDDS.sOPT
				JisyuHH = TeDDS.sHH
				JisyuDD = TeDDS.sDD
				
				Dim KMySFLGS As Integer
				Dim KTEACHFLGS As Integer
				Dim KAddCrlt As Integer
				Dim KUpdateFLGS As Integer
				Dim Konaji As Integer
				Dim KOPTREN As Integer
				Dim K1jknSET As Integer
				
				' Each global option is saved and then zeroed so the rewritten piece is placed
				' without them. They are restored after the edit, and also on the early return.
				KMySFLGS = gintMASK.iNM(0, 0)
				gintMASK.iNM(0, 0) = 0
				KTEACHFLGS = gintTeachMASK
				gintTeachMASK = 0
				KAddCrlt = gintABC
				gintABC = 0
				KUpdateFLGS = gintONAJI
				gintONAJI = 0
				Konaji = gintOPTMAX
				gintOPTMAX = 0
				KOPTREN = gintOPTREN
				gintOPTREN = 0
				K1jknSET = gintOPT1JKN
				gintOPT1JKN = 0
				
				' sSJ 0 adds a new JUGYO entry with a single slot at the piece's day and period.
				' The array is grown one past the new count first.
				If JisyuSJ = 0 Then
					Call ItteModosi.sItteJ(0)
					gintJyugyo = gintJyugyo + 1
					ReDim Preserve JUGYO(gintJyugyo + 1)
					JUGYO(gintJyugyo).JYU.numMAX = 1
					JUGYO(gintJyugyo).JYU.intDnum(1) = CShort(JisyuDD)
					JUGYO(gintJyugyo).JYU.intHnum(1) = CShort(JisyuHH)
					JUGYO(gintJyugyo).JYU.intJnum(1) = 1
					JUGYO(gintJyugyo).JYU.intKnum(1) = 1
					JUGYO(gintJyugyo).JYU.intHOPT(1) = 10
					JUGYO(gintJyugyo).CRLT.intC = KCC2
					JUGYO(gintJyugyo).CRLT.intR = KRR2
					JUGYO(gintJyugyo).CRLT.intL = KLL2
					JUGYO(gintJyugyo).CRLT.intT = KTT2
					JUGYO(gintJyugyo).strName = Trim("変更:" & JUGYO(JisyuJJ).strName)
				ElseIf JisyuSJ = 1 Then
					Call ItteModosi.sItteJ(0)
					Ｙ = JisyuJJ
					' The piece leaves its period first, as in subMakeJisyu; the split part has a new
					' lesson number, so sJchange could not take it out and would find the period taken.
					i = 0 : Call AIgogo.sJOutTujyo(JisyuJJ, JisyuJnum, i, JisyuDD, JisyuHH)
					' A lesson with more than one slot is split, and the split part becomes the
					' last JUGYO entry, so the edits below apply to it instead of the original.
					If (JUGYO(JisyuJJ).JYU.numMAX > 1) Then
						Call MainAndSub.fJSplit(CInt(JisyuJJ), JisyuJnum)
						Ｙ = gintJyugyo
					End If
					
					' Each field is changed only if it differs, with codes 4, 3, 2 and 1 for
					' teacher, lesson, room and class, passing the old value taken from the Jisyu
					' copy.
					If JUGYO(Ｙ).CRLT.intT <> KTT2 Then
						Call TENAOSI.sJchange(Ｙ, 4, JisyuTT, KTT2)
					End If
					If JUGYO(Ｙ).CRLT.intL <> KLL2 Then
						Call TENAOSI.sJchange(Ｙ, 3, JisyuLL, KLL2)
					End If
					If JUGYO(Ｙ).CRLT.intR <> KRR2 Then
						Call TENAOSI.sJchange(Ｙ, 2, JisyuRR, KRR2)
					End If
					If JUGYO(Ｙ).CRLT.intC <> KCC2 Then
						Call TENAOSI.sJchange(Ｙ, 1, JisyuCC, KCC2)
					End If
					JUGYO(Ｙ).strName = Trim("変更:" & JUGYO(JisyuJJ).strName)
				Else 'slct MODEのとき
					' A selection keeps at most 50 alternative entries. At the limit everything is
					' restored and the handler returns without cancelling, so the form closes with
					' nothing changed.
					If Sentaku(JisyuJJ).intCRLTMAX >= 50 Then
						MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
						Sentaku(JisyuJJ).intCRLTMAX = 50
						JisyuTT = 0
						JisyuCC = 0
						JisyuLL = 0
						JisyuRR = 0
						JisyuSJ = 0
						JisyuJNO = 0
						JisyuJJ = 0
						JisyuJnum = 0
						JisyuKnum = 0
						JisyuHOPT = 0
						JisyuHH = 0
						JisyuDD = 0
						gintMASK.iNM(0, 0) = KMySFLGS
						gintTeachMASK = KTEACHFLGS
						gintABC = KAddCrlt
						gintONAJI = KUpdateFLGS
						gintOPTMAX = Konaji
						gintOPTREN = KOPTREN
						gintOPT1JKN = K1jknSET
						TesuCNT = TesuCNT - 1
						ItteCount = ItteCount - 1
						gintUpdateFlg = KUpdFlg
						Return
					Else
						' The undo record is taken before intCRLTMAX grows, so undo sees the
						' selection as it was.
						Call ItteModosi.sItteS(JisyuJJ)
						Sentaku(JisyuJJ).intCRLTMAX = Sentaku(JisyuJJ).intCRLTMAX + 1
						Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX) = Sentaku(JisyuJJ).CRLT(JisyuJNO)
						Sentaku(JisyuJJ).JName(Sentaku(JisyuJJ).intCRLTMAX) = Trim("変更:" & Sentaku(JisyuJJ).JName(JisyuJNO))
						' The new entry copies all of JisyuJNO's flags, so they are blanked for
						' slots 1 to numMAX. Only the moved slot is then marked. Example: if
						' intCRLTMAX was 3 and JisyuJnum is 2, position 2 is blanked in entry
						' JisyuJNO and set to ○ in entry 4.
						For i = 1 To Sentaku(JisyuJJ).JYU.numMAX
							Mid(Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).jFlg, i, 1) = "　"
						Next 
						Mid(Sentaku(JisyuJJ).CRLT(JisyuJNO).jFlg, JisyuJnum, 1) = "　"
						Mid(Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).jFlg, JisyuJnum, 1) = "○"
						If Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).intT <> KTT2 Then
							Call TENAOSI.sSchange(CShort(JisyuJJ), 4, CShort(JisyuTT), KTT2, Sentaku(JisyuJJ).intCRLTMAX)
						End If
						If Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).intL <> KLL2 Then
							Call TENAOSI.sSchange(CShort(JisyuJJ), 3, CShort(JisyuLL), KLL2, Sentaku(JisyuJJ).intCRLTMAX)
						End If
						If Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).intR <> KRR2 Then
							Call TENAOSI.sSchange(CShort(JisyuJJ), 2, CShort(JisyuRR), KRR2, Sentaku(JisyuJJ).intCRLTMAX)
						End If
						If Sentaku(JisyuJJ).CRLT(Sentaku(JisyuJJ).intCRLTMAX).intC <> KCC2 Then
							Call TENAOSI.sSchange(CShort(JisyuJJ), 1, CShort(JisyuCC), KCC2, Sentaku(JisyuJJ).intCRLTMAX)
						End If
						' The name is written again after the sSchange calls, using the same text
						' as before them.
						Sentaku(JisyuJJ).JName(Sentaku(JisyuJJ).intCRLTMAX) = Trim("変更:" & Sentaku(JisyuJJ).JName(JisyuJNO))
					End If
				End If
				
				' Placement data is rebuilt first, then every open view is repainted from it.
				Call MainAndSub.sJSSETALL(False)
				
				Call MainAndSub.sfrmPaintALL()
				
				' Restores the options that were zeroed before the edit.
				gintMASK.iNM(0, 0) = KMySFLGS
				gintTeachMASK = KTEACHFLGS
				gintABC = KAddCrlt
				gintONAJI = KUpdateFLGS
				gintOPTMAX = Konaji
				gintOPTREN = KOPTREN
				gintOPT1JKN = K1jknSET
				System.Windows.Forms.Application.DoEvents()
				
			End If
		ElseIf iMODE = 1 Then 
			'キャンセル処理実行
		End If
	End Sub
End Class
