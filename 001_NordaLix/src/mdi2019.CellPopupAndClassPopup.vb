' Handlers for the grid-cell and class-list context menus of mdi2019. Most cell handlers read the
' clicked cell from TeMigi, clamp its day and period indices, refuse the action when a proposal or
' teacher mask covers it, then change the shared global tables and call sfrmPaintALL to redraw.
' pop1Kanren instead builds the TenatblV list of (kind code, number) pairs from the cell and shows
' it in frmJohoV or frmTenav3. The class cut handler stores the selected class in popupDEF1 and
' shifts the later classes down one slot. Several pop2 and "K" items just call their pop1
' counterparts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The dialog opens only when all four TENAOSI.TeDDS fields are nonzero; if any one is zero the
	''' click does nothing. ShowDialog is modal, so the repaint runs after the dialog closes.
	''' </summary>
	Private Sub pop2Kakikae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pop2Kakikae.Click
		If TENAOSI.TeDDS.sTT = 0 Or TENAOSI.TeDDS.sLL = 0 Or TENAOSI.TeDDS.sCC = 0 Or TENAOSI.TeDDS.sRR = 0 Then
			Exit Sub
		End If
		
		frmKMKakikae.ShowDialog(Me)
		
		'データグリッド再表示
		sfrmPaintALL()

	End Sub
	
	''' <summary>
	''' Fills TenatblV as a 1-based list of pairs, with TenatblVCnt as the count. The kind codes
	''' used are 4 with T values, 3 with L, 1 with C and 2 with R. The source of the pairs depends
	''' on TeMigi.sSJ: 0, 1, or any other value.
	''' </summary>
	Public Sub pop1Kanren_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kanren.Click
		Dim ii As Integer
		Dim xx As Integer
		Dim dd As Integer
		Dim hh As Integer
		
		
		'呼び出し条件を設定
		TenatblVCnt = 0
		TenatblV = Nothing
		' Only one seed (TCTT, TCCCC or TCRR) is set by the checked option, and the other two stay
		' 0 so their branches never match. If no option is checked, all seeds are 0 and only the
		' sTenatblV calls run.
		If TeMigi.sSJ = 0 Then
			Dim TCTT As Integer
			Dim TCCCC As Integer
			Dim TCRR As Integer
			TCTT = 0
			TCCCC = 0
			TCRR = 0
			If frmTenall2.Option1(0).Checked = True Then
				Call TenatblReDim(TenatblVCnt + 1)
				TenatblVCnt = TenatblVCnt + 1
				TenatblV(TenatblVCnt).crltV = 4
				TenatblV(TenatblVCnt).crltNumV = TeMigi.sTT
				TCTT = TeMigi.sTT
			ElseIf frmTenall2.Option1(1).Checked = True Then 
				Call TenatblReDim(TenatblVCnt + 1)
				TenatblVCnt = TenatblVCnt + 1
				TenatblV(TenatblVCnt).crltV = 1
				TenatblV(TenatblVCnt).crltNumV = TeMigi.sCC
				TCCCC = TeMigi.sCC
			ElseIf frmTenall2.Option1(2).Checked = True Then 
				Call TenatblReDim(TenatblVCnt + 1)
				TenatblVCnt = TenatblVCnt + 1
				TenatblV(TenatblVCnt).crltV = 2
				TenatblV(TenatblVCnt).crltNumV = TeMigi.sRR
				TCRR = TeMigi.sRR
			End If
			' Each JUGYO entry whose T, C or R equals the seed appends its other fields. The
			' ElseIf order makes a T match win. The +4 grow covers the at most three writes per
			' entry. Example: seed T=7 and an entry with T=7, L=2, C=5, R=0 appends (3,2) and
			' (1,5); R is skipped because it is 0.
			For ii = 1 To gintJyugyo
				If TCTT > 0 And JUGYO(ii).CRLT.intT = TCTT Then
					Call TenatblReDim(TenatblVCnt + 4)
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 3
					TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intL
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 1
					TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intC
					If JUGYO(ii).CRLT.intR > 0 Then
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 2
						TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intR
					End If
				ElseIf TCCCC > 0 And JUGYO(ii).CRLT.intC = TCCCC Then 
					Call TenatblReDim(TenatblVCnt + 4)
					If JUGYO(ii).CRLT.intT > 0 Then
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 4
						TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intT
					End If
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 3
					TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intL
					If JUGYO(ii).CRLT.intR > 0 Then
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 2
						TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intR
					End If
				ElseIf TCRR > 0 And JUGYO(ii).CRLT.intR = TCRR Then 
					Call TenatblReDim(TenatblVCnt + 4)
					If JUGYO(ii).CRLT.intT > 0 Then
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 4
						TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intT
					End If
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 3
					TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intL
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 1
					TenatblV(TenatblVCnt).crltNumV = JUGYO(ii).CRLT.intC
				End If
			Next ii
			
			' sTenatblV runs here on the JUGYO-derived list. It runs again at the end after the
			' Sentaku pairs are appended, so in this branch it runs twice.
			Call sTenatblV()

			' Applies the same matching to every CRLT row, 1 to intCRLTMAX, of each Sentaku entry
			' from 1 to gintSJyugyo.
			For xx = 1 To gintSJyugyo
				For ii = 1 To Sentaku(xx).intCRLTMAX
					If TCTT > 0 And Sentaku(xx).CRLT(ii).intT = TCTT Then
						Call TenatblReDim(TenatblVCnt + 4)
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 3
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intL
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 1
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intC
						If Sentaku(xx).CRLT(ii).intR > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 2
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intR
						End If
					ElseIf TCCCC > 0 And Sentaku(xx).CRLT(ii).intC = TCCCC Then 
						Call TenatblReDim(TenatblVCnt + 4)
						If Sentaku(xx).CRLT(ii).intT > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 4
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intT
						End If
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 3
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intL
						If Sentaku(xx).CRLT(ii).intR > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 2
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intR
						End If
					ElseIf TCRR > 0 And Sentaku(xx).CRLT(ii).intR = TCRR Then 
						Call TenatblReDim(TenatblVCnt + 4)
						If Sentaku(xx).CRLT(ii).intT > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 4
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intT
						End If
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 3
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intL
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 1
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(ii).intC
					End If
				Next ii
			Next xx
			
		ElseIf TeMigi.sSJ = 1 Then 
			' In this branch sJJ indexes JUGYO directly.
			xx = TeMigi.sJJ
			
			' A zero sLEN is replaced by the count of intJnum slots equal to sjNUM. The count is
			' written back into TeMigi, so later readers see it too.
			If TeMigi.sLEN = 0 Then
				For ii = 1 To JUGYO(TeMigi.sJJ).JYU.numMAX
					If TeMigi.sjNUM = JUGYO(TeMigi.sJJ).JYU.intJnum(ii) Then
						TeMigi.sLEN = TeMigi.sLEN + 1
					End If
				Next ii
			End If
			
			' The same JUGYO(xx) fields are appended once per unit of sLEN, so with sLEN=3 the
			' pairs appear three times. The +5 grow covers the at most four writes.
			For ii = 1 To TeMigi.sLEN
				Call TenatblReDim(TenatblVCnt + 5)
				If JUGYO(xx).CRLT.intT > 0 Then
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 4
					TenatblV(TenatblVCnt).crltNumV = JUGYO(xx).CRLT.intT
				End If
				TenatblVCnt = TenatblVCnt + 1
				TenatblV(TenatblVCnt).crltV = 3
				TenatblV(TenatblVCnt).crltNumV = JUGYO(xx).CRLT.intL
				TenatblVCnt = TenatblVCnt + 1
				TenatblV(TenatblVCnt).crltV = 1
				TenatblV(TenatblVCnt).crltNumV = JUGYO(xx).CRLT.intC
				If JUGYO(xx).CRLT.intR > 0 Then
					TenatblVCnt = TenatblVCnt + 1
					TenatblV(TenatblVCnt).crltV = 2
					TenatblV(TenatblVCnt).crltNumV = JUGYO(xx).CRLT.intR
				End If
			Next ii
			
			
			
		Else
			' Any sSJ other than 0 or 1 treats sJJ as a Sentaku index.
			xx = TeMigi.sJJ
			
			If TeMigi.sLEN = 0 Then
				For ii = 1 To Sentaku(TeMigi.sJJ).JYU.numMAX
					If TeMigi.sjNUM = Sentaku(TeMigi.sJJ).JYU.intJnum(ii) Then
						TeMigi.sLEN = TeMigi.sLEN + 1
					End If
				Next ii
			End If
			
			For ii = 1 To TeMigi.sLEN
				' dd walks the positions sjNUM to sjNUM+sLEN-1. For example, sjNUM=3 and sLEN=2
				' gives dd = 3, then 4.
				dd = TeMigi.sjNUM + ii - 1
				
				For hh = 1 To Sentaku(xx).intCRLTMAX
					
					' jFlg is turned into a string and its 1-based character at dd is tested. A
					' row contributes its fields only where that character is "○".
					If Mid(New String(Sentaku(xx).CRLT(hh).jFlg), dd, 1) = "○" Then
						
						Call TenatblReDim(TenatblVCnt + 5)
						If Sentaku(xx).CRLT(hh).intT > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 4
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(hh).intT
						End If
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 3
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(hh).intL
						TenatblVCnt = TenatblVCnt + 1
						TenatblV(TenatblVCnt).crltV = 1
						TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(hh).intC
						If Sentaku(xx).CRLT(hh).intR > 0 Then
							TenatblVCnt = TenatblVCnt + 1
							TenatblV(TenatblVCnt).crltV = 2
							TenatblV(TenatblVCnt).crltNumV = Sentaku(xx).CRLT(hh).intR
						End If
						
					End If
					
				Next hh
				
			Next ii
		End If
		
		Call sTenatblV()
		
		
		'画面に呼び出し条件を表示
		If gintSPv3 = 0 Then
			frmJohoV.Show()
			Call frmJohoV.frmJohoV_Paint(frmJohoV)
			
			frmJohoV.BringToFront()
			frmJohoV.WindowState = System.Windows.Forms.FormWindowState.Normal
		Else
			frmTenav3.frmTenav3_Load(frmTenav3, New System.EventArgs())
			Call frmTenav3.frmTenav3_Paint(frmTenav3)
			
			frmTenav3.BringToFront()
			frmTenav3.WindowState = System.Windows.Forms.FormWindowState.Normal
		End If
		
	End Sub
	''' <summary>
	''' Toggles the teacher's value at (TeDD,TeHH). A value of 90 or 91 is restored to gintKihon;
	''' any other value becomes 90. The change goes through only if no mask covers the cell and the
	''' cell holds no lesson.
	''' </summary>
	Public Sub pop1Kinsei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kinsei.Click
		Dim TeDD As Integer
		Dim TeHH As Integer
		Dim TeCC As Integer
		Dim TeRR As Integer
		Dim TeLL As Integer
		Dim TeTT As Integer
		Dim TeJJ As Integer
		Dim tocJJ As Integer
		
		TeDD = TeMigi.sDD
		
		TeHH = TeMigi.sHH
		
		TeCC = TeMigi.sCC
		TeRR = TeMigi.sRR
		TeLL = TeMigi.sLL
		TeTT = TeMigi.sTT
		TeJJ = TeMigi.sJJ
		tocJJ = TeMigi.sJJ
		
		
		' Negative indices are clamped to 0 in the local copies only, so the array lookups below
		' stay in range; TeMigi itself is unchanged.
		If TeDD < 0 Then TeDD = 0
		If TeHH < 0 Then TeHH = 0
		' The proposal mask applies only when its global switch at (0,0) is 1, the cell flag is 1,
		' and both indices are positive. Row 0 and column 0 are never blocked by it.
		If gintMASK.iNM(0,0) = 1 And gintMASK.iNM(TeDD,TeHH) = 1 And TeDD > 0 And TeHH > 0 Then
			MsgBox("提案マスクが有効なため、変更できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		' The teacher is blocked either by the global teacher mask together with that teacher's
		' optMASK, or by fTeachMASKCheck on the first intNum and intHOPT stored for the cell.
		If gintTeachMASK > 0 And Teach(TeTT).optMASK > 0 Then
			MsgBox("先生マスクが有効なため、変更できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach(TeTT).DDHH(TeDD,TeHH).intNum(1),InTeach2(TeTT).DDHH(TeDD, TeHH).intHOPT(1),0) Then 
			MsgBox("先生マスクが有効なため、変更できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		'授業がある時間帯に禁制を入れてはいけない
		If TeCC > 0 And TeTT > 0 And (TeRR > 0 Or gSPFlg2 = 5) And TeLL > 0 And Teach(TeTT).iOPT.iNM(TeDD,TeHH) <> 90 And Teach(TeTT).iOPT.iNM(TeDD,TeHH) <> 91 Then
			MsgBox("この時限には授業があります", MsgBoxStyle.OkOnly, "禁制の変更ができません")
			Exit Sub
		End If

		' The counters and sItteT run before the value is changed.
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		
		Call sItteT(TeTT)
		
		' Example: a value of 91 becomes gintKihon(TeDD,TeHH), while a value of 3 becomes 90.
		' Because of this the toggle never writes 91.
		Select Case Teach(TeTT).iOPT.iNM(TeDD,TeHH)
			Case 90, 91
				Teach(TeTT).iOPT.iNM(TeDD,TeHH) = gintKihon.iNM(TeDD,TeHH)
			Case Else
				Teach(TeTT).iOPT.iNM(TeDD,TeHH) = 90
				
		End Select

		'データグリッド再表示
		sfrmPaintALL()
	End Sub
	''' <summary>
	''' The K item repeats the pop1Kinsei action with the same guards.
	''' </summary>
	Public Sub pop1KinseiK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1KinseiK.Click
		Call pop1Kinsei_Click(pop1Kinsei, New System.EventArgs())
	End Sub
	''' <summary>
	''' Uses the same clamping and mask checks as pop1Kinsei, then passes the cell to TsjTuKaku with
	''' mode 1. Unlike pop1Kinsei, this handler does not change the counters itself.
	''' </summary>
	Public Sub pop1TuKaku_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1TuKaku.Click

		Dim TeDD As Integer
		Dim TeHH As Integer
		Dim TeCC As Integer
		Dim TeRR As Integer
		Dim TeLL As Integer
		Dim TeTT As Integer
		Dim TeJJ As Integer
		Dim tocJJ As Integer
		
		TeDD = TeMigi.sDD
		
		TeHH = TeMigi.sHH
		
		TeCC = TeMigi.sCC
		TeRR = TeMigi.sRR
		TeLL = TeMigi.sLL
		TeTT = TeMigi.sTT
		TeJJ = TeMigi.sJJ
		tocJJ = TeMigi.sJJ
		
		If TeDD < 0 Then TeDD = 0
		If TeHH < 0 Then TeHH = 0
		
		If gintMASK.iNM(0,0) = 1 And gintMASK.iNM(TeDD,TeHH) = 1 And TeDD > 0 And TeHH > 0 Then
			MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		If gintTeachMASK > 0 And Teach(TeTT).optMASK > 0 Then
			MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach(TeTT).DDHH(TeDD,TeHH).intNum(1),InTeach2(TeTT).DDHH(TeDD, TeHH).intHOPT(1),0) Then 
			MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		' The teacher may be 0 when gSPFlg is 5, and the room may be 0 when gSPFlg2 is 5.
		' Otherwise a lesson must fill the cell or nothing happens.
		If TeCC > 0 And (TeTT > 0 Or gSPFlg = 5) And (TeRR > 0 Or gSPFlg2 = 5) And TeLL > 0 Then
			Call TsjTuKaku(TeTT, TeDD, TeHH, 1)
			'データグリッド再表示
			sfrmPaintALL()
		End If
	End Sub
	Public Sub pop1TuKakuK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1TuKakuK.Click
		Call pop1TuKaku_Click(pop1TuKaku, New System.EventArgs())
	End Sub
	Public Sub pop2Jyugyou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Jyugyou.Click
		
		Call pop1Jyugyou_Click(pop1Jyugyou, New System.EventArgs())
		
	End Sub
	Public Sub pop2Kanren_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Kanren.Click
		
		Call pop1Kanren_Click(pop1Kanren, New System.EventArgs())
		
	End Sub
	''' <summary>
	''' Unlike the handlers above, the clamping here writes 0 back into TeMigi.sDD and TeMigi.sHH.
	''' </summary>
	Public Sub pop2Koma_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Koma.Click
		Dim TeDD As Integer
		Dim TeHH As Integer
		Dim TeCC As Integer
		Dim TeRR As Integer
		Dim TeLL As Integer
		Dim TeTT As Integer
		Dim TeJJ As Integer
		Dim tocJJ As Integer
		
		If TeMigi.sDD < 0 Then TeMigi.sDD = 0
		TeDD = TeMigi.sDD
		
		If TeMigi.sHH < 0 Then TeMigi.sHH = 0
		TeHH = TeMigi.sHH
		
		TeCC = TeMigi.sCC
		TeRR = TeMigi.sRR
		TeLL = TeMigi.sLL
		TeTT = TeMigi.sTT
		TeJJ = TeMigi.sJJ
		tocJJ = TeMigi.sJJ
		
		If gintMASK.iNM(0,0) = 1 And gintMASK.iNM(TeDD,TeHH) = 1 And TeDD > 0 And TeHH > 0 Then
			MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		If gintTeachMASK > 0 And Teach(TeTT).optMASK > 0 Then
			MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach(TeTT).DDHH(TeDD,TeHH).intNum(1),InTeach2(TeTT).DDHH(TeDD, TeHH).intHOPT(1),0) Then 
			MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		
		' The tena* globals and TeachTeNaMode = 5 are set before frmTEIAN is shown.
		If TeCC > 0 And (TeTT > 0 Or gSPFlg = 5) And (TeRR > 0 Or gSPFlg2 = 5) And TeLL > 0 Then
			TeachTeNaMode = 5
			tenaNUM = tocJJ
			tenaJnum = TeMigi.sjNUM
			tenaKnum = TeMigi.sKnum
			
			' Only the first set of sOPT codes opens frmTEIAN. The second set shows a message and
			' ignores the button pressed. Any other code does nothing.
			Select Case TeMigi.sOPT
				Case 0, 10, 11, 12, 13, 30, 31, 32, 33
					TenaSJ = TeMigi.sSJ
					tenaLen = TeMigi.sLEN
					TenaDD = TeMigi.sDD
					TenaHH = TeMigi.sHH
					frmTEIAN.Show()
					
					Exit Sub
				Case 20, 21, 22, 23, 40, 41, 42, 43
					MsgBox("確定授業は提案できません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")
					Exit Sub
			End Select
		End If
	End Sub
	''' <summary>
	''' Copying is done entirely by CopyClass with False.
	''' </summary>
	Public Sub popCCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCCOPY.Click
		Call CopyClass(False)
	End Sub
	''' <summary>
	''' Saves clones of the class at popCINDEX into popupDEF1, marks cutCFLG=1 and enables Paste,
	''' then removes the class from the list.
	''' </summary>
	Public Sub popCCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCCUT.Click
		Dim ii As Integer
		
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		
		gintUpdateFlg = 1
		popCPASTE.Enabled = True
		'過去のを持ってきて
		popupDEF1.popClass = Class_Renamed(popupDEF1.popCINDEX).Clones
		popupDEF1.popInClass = InClass(popupDEF1.popCINDEX).Clones
		popupDEF1.popInClass2 = InClass2(popupDEF1.popCINDEX).Clones
		popupDEF1.cutCFLG = 1
		
		' From here to the end, a runtime error skips to the next statement instead of stopping
		' the handler.
		On Error Resume Next
		
		Dim gido As Object
		
		'最後じゃなければ下を上にあげて、最後のを消す
		If popupDEF1.popCINDEX < gintClass Then
			
			frmClassA.Picture1(gintClass).Visible = False
			
			For ii = popupDEF1.popCINDEX + 1 To gintClass
				Call sItteC(ii - 1)
				Class_Renamed(ii - 1) = Class_Renamed(ii).Clones
				InClass(ii - 1) = InClass(ii).Clones
				InClass2(ii - 1) = InClass2(ii).Clones
			Next ii
			
			Call sItteC(gintClass)
			gintClass = gintClass - 1
		Else
			frmClassA.Picture1(gintClass).Visible = False
			
			Call sItteC(gintClass)
			gintClass = gintClass - 1
		End If
		
		popCCUT.Enabled = False
		popCINS.Text = "挿入"
		
		' If the current position now lies past the last class, frmClassA's Command3 handler is
		' run with _Command3_1.
		If popupDEF1.gcurPoint > gintClass Then
			frmClassA.Command3_Click(frmClassA._Command3_1, New System.EventArgs())
		End If
		
		
		'画面更新
		For Each gido In MdiChildren
			If "frmClassS" = gido.Name Then
				gido.Form_DblClick()
			End If
		Next gido
		
		sfrmPaintALL()
		
		'授業数を更新
		Call updateCJAJS()
	End Sub
	''' <summary>
	''' Deletion is done entirely by DELClass.
	''' </summary>
	Public Sub popCDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCDEL.Click
		DELClass()
	End Sub
End Class
