Option Strict Off
Option Explicit On
''' <summary>
''' The proposals for one piece: 振替提案 (TeachTeNaMode 1), 移動提案 (2) or 駒入れ提案 (5). The
''' callers set the piece in TenaSJ, tenaNUM, tenaJnum, tenaKnum, tenaLen and its period in
''' TenaDD/TenaHH (0 for a piece not yet placed) before Show. sTeianGO fills TeNA with chains of
''' moves; each chain, from level 1 down to its last level, is one proposal in List1, and 実行
''' carries it out. The main window stays disabled while this window is open (gintEnableFLG 2),
''' so no other piece can be picked meanwhile.
''' </summary>
Friend Class frmTEIAN
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Entry n holds the moves of List1 item n, indexed by level from 1.
	''' </summary>
	Dim TeianList As New List(Of TENAOSI.tblTEIAN())

	Private Sub frmTEIAN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Select Case TeachTeNaMode
			Case 1
				Me.Text = "振替提案"
			Case 2
				Me.Text = "移動提案"
			Case Else
				Me.Text = "駒入れ提案"
		End Select
		gintEnableFLG = 2
		mdi2019.Enabled = False
		Call sTeianSET()
	End Sub

	''' <summary>
	''' Runs the search and lists every chain of TeNA. A chain rises one level per entry; when the
	''' next entry's level is not deeper, levels 1 to the current one form a finished proposal and
	''' the next one shares the levels below its own.
	''' </summary>
	Private Sub sTeianSET()
		Dim AnnNo As Integer, AnnNo2 As Integer
		Dim Te(50) As TENAOSI.tblTEIAN
		Dim i As Integer, k As Integer, L As Integer
		Dim strM As String

		TEACHTeNA.intTEIAN = 0
		TEACHTeNA.intSJ = TenaSJ
		TEACHTeNA.intNum = tenaNUM
		TEACHTeNA.intJnum = tenaJnum
		TEACHTeNA.intKnum = tenaKnum
		TEACHTeNA.intLEN = tenaLen
		TEACHTeNA.intSDD = TenaDD
		TEACHTeNA.intSHH = TenaHH
		TEACHTeNA.intDDD = 0
		TEACHTeNA.intDHH = 0
		Label1.Text = fKomaName(TEACHTeNA) & "（" & fDHName(TenaDD, TenaHH) & "）"

		' The search goes less deep as these counters grow, so each request starts them afresh.
		iTeianCNT = 0 : wkTeianCNT = 0 : gintTeianCNT = 0 : gintTeianCNT2 = 0
		giSikoBAK = gintSIKO
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
		Me.Cursor = System.Windows.Forms.Cursors.Default

		TeianList.Clear()
		List1.Items.Clear()
		For i = 1 To TeNAMAX
			L = TeNA(i).intLeveL
			If L < 1 Or L > 50 Then Continue For
			Te(L) = TeNA(i).Clones()
			If i = TeNAMAX OrElse TeNA(i + 1).intLeveL <= L Then
				Dim Tei(L) As TENAOSI.tblTEIAN
				Array.Copy(Te, 1, Tei, 1, L)
				TeianList.Add(Tei)
				strM = "案" & TeianList.Count & "："
				For k = 1 To L
					If k > 1 Then strM = strM & "／"
					strM = strM & fKomaName(Tei(k)) & " " & fDHName(Tei(k).intSDD, Tei(k).intSHH) & "→" & fDHName(Tei(k).intDDD, Tei(k).intDHH)
				Next
				List1.Items.Add(strM)
			End If
		Next
		If TeianList.Count = 0 Then
			Label2.Text = "提案できる時間がありません"
		Else
			Label2.Text = "提案" & Str(TeianList.Count) & " 件（選んで［実行］を押すと、その通りに駒を動かします）"
			List1.SelectedIndex = 0
		End If
		Command1.Enabled = TeianList.Count > 0
	End Sub

	''' <summary>
	''' Every piece of the chain leaves its old period first, so each new period is free when the
	''' piece is set there. The undo records are taken before the change, as in the drag moves.
	''' </summary>
	Private Sub sTeianDO(ByVal Te() As TENAOSI.tblTEIAN)
		Dim k As Integer, ix As Integer
		TesuCNT += 1
		ItteCount += 1
		For k = 1 To UBound(Te)
			If Te(k).intSJ = 1 Then
				sItteJ(Te(k).intNum)
				If Te(k).intSDD > 0 AndAlso Te(k).intSHH > 0 Then sJOutTujyo(Te(k).intNum, Te(k).intJnum, Te(k).intLEN, Te(k).intSDD, Te(k).intSHH + Te(k).intJnum - Te(k).intKnum)
			Else
				sItteS(Te(k).intNum)
				If Te(k).intSDD > 0 AndAlso Te(k).intSHH > 0 Then sJOutTujyo2(Te(k).intNum, Te(k).intJnum, Te(k).intLEN, Te(k).intSDD, Te(k).intSHH + Te(k).intJnum - Te(k).intKnum)
			End If
		Next
		For k = 1 To UBound(Te)
			For ix = Te(k).intJnum To Te(k).intJnum + Te(k).intLEN - 1
				If Te(k).intSJ = 1 Then
					JUGYO(Te(k).intNum).JYU.intDnum(ix) = Te(k).intDDD
					JUGYO(Te(k).intNum).JYU.intHnum(ix) = Te(k).intDHH + ix - Te(k).intKnum
				Else
					Sentaku(Te(k).intNum).JYU.intDnum(ix) = Te(k).intDDD
					Sentaku(Te(k).intNum).JYU.intHnum(ix) = Te(k).intDHH + ix - Te(k).intKnum
				End If
			Next
			If Te(k).intDDD > 0 AndAlso Te(k).intDHH > 0 Then
				If Te(k).intSJ = 1 Then
					sJSetTujyo(Te(k).intNum, Te(k).intJnum, Te(k).intLEN, Te(k).intDDD, Te(k).intDHH + Te(k).intJnum - Te(k).intKnum, Te(k).intKnum)
				Else
					sJSetTujyo2(Te(k).intNum, Te(k).intJnum, Te(k).intLEN, Te(k).intDDD, Te(k).intDHH + Te(k).intJnum - Te(k).intKnum)
				End If
			End If
		Next
		sJSSETALL(False)
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If List1.SelectedIndex < 0 Then Exit Sub
		Call sTeianDO(TeianList(List1.SelectedIndex))
		Me.Close()
		Call sfrmPaintALL()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub

	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		Command1_Click(Command1, New System.EventArgs())
	End Sub

	''' <summary>
	''' With 提案内容と関連情報のグラフィック表示 on (gintTEIANV 1), the chosen proposal is drawn by
	''' frmTeianV: TenaLV carries its moves, and TenatblV the class, room, subject and teacher
	''' tiles they touch (sTenatblV drops the kinds switched off in TenaVFLGC/R/L/T).
	''' </summary>
	Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		Dim Te() As TENAOSI.tblTEIAN
		Dim k As Integer, r As Integer
		If gintTEIANV <> 1 Or List1.SelectedIndex < 0 Then Exit Sub
		Te = TeianList(List1.SelectedIndex)
		TenaLV(0).intNum = UBound(Te)
		TenatblVCnt = 0
		For k = 1 To UBound(Te)
			TenaLV(k) = Te(k).Clones()
			If Te(k).intSJ = 1 Then
				sTeianVADD(JUGYO(Te(k).intNum).CRLT.intC, JUGYO(Te(k).intNum).CRLT.intR, JUGYO(Te(k).intNum).CRLT.intL, JUGYO(Te(k).intNum).CRLT.intT)
			Else
				For r = 1 To Sentaku(Te(k).intNum).intCRLTMAX
					If Mid(Sentaku(Te(k).intNum).CRLT(r).jFlg, Te(k).intKnum, 1) = "○" Then
						sTeianVADD(Sentaku(Te(k).intNum).CRLT(r).intC, Sentaku(Te(k).intNum).CRLT(r).intR, Sentaku(Te(k).intNum).CRLT(r).intL, Sentaku(Te(k).intNum).CRLT(r).intT)
					End If
				Next
			End If
		Next
		Call sTenatblV()
		frmTeianV.Show()
		frmTeianV.frmTeianV_Paint(frmTeianV)
	End Sub

	Private Sub sTeianVADD(ByVal C As Integer, ByVal R As Integer, ByVal L As Integer, ByVal T As Integer)
		Dim i As Integer
		ReDim Preserve TenatblV(TenatblVCnt + 5)
		For i = 1 To 4
			TenatblVCnt = TenatblVCnt + 1
			TenatblV(TenatblVCnt).SNumV = TenatblVCnt
			TenatblV(TenatblVCnt).crltV = i
			TenatblV(TenatblVCnt).crltNumV = Choose(i, C, R, L, T)
		Next
	End Sub

	Private Sub frmTEIAN_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim fo As Form
		gintEnableFLG = 0
		mdi2019.Enabled = True
		TenaLV(0).intNum = 0
		For Each fo In mdi2019.MdiChildren
			If fo.Name = "frmTeianV" Then fo.Close()
		Next
	End Sub

	''' <summary>
	''' A lesson reads as its class, subject and teacher, an elective by its name.
	''' </summary>
	Friend Shared Function fKomaName(ByRef Te As TENAOSI.tblTEIAN) As String
		If Te.intSJ = 1 Then
			fKomaName = Trim(Class_Renamed(JUGYO(Te.intNum).CRLT.intC).strName) & " " & Trim(JUGYO(Te.intNum).strName) & "（" & Trim(Teach(JUGYO(Te.intNum).CRLT.intT).strName) & "）"
		Else
			fKomaName = "選択 " & Trim(Sentaku(Te.intNum).strName)
		End If
		If Te.intLEN > 1 Then fKomaName = fKomaName & StrConv(Trim(Str(Te.intLEN)), VbStrConv.Wide) & "連"
	End Function

	Friend Shared Function fDHName(ByVal D As Integer, ByVal H As Integer) As String
		If D <= 0 Or H <= 0 Then
			fDHName = "未配置"
		Else
			fDHName = Trim(gstrDay(D)) & H & "限"
		End If
	End Function
End Class
