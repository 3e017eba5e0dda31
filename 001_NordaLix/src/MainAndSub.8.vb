Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Partial Module MainAndSub
	Public Sub SETAllSJYUSub()
		Dim intSJUCnt As Integer
		Dim lngSEQ_LST As Integer
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim SEQ1 As Integer
		Dim SEQ2 As Integer
		Dim strErr_MSG As Integer
		Dim intCOMMON As Integer

		If gintSJyugyo > 0 Then
			For intSJUCnt = 1 To gintSJyugyo
				' Each course edits its own copy of the basic timetable.
				Sentaku(intSJUCnt).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
				strErr_MSG = 0
				If Sentaku(intSJUCnt).intCRLTMAX > 0 Then ''NOTPAIR  N_PAIR
					For i = 1 To Sentaku(intSJUCnt).intCRLTMAX 'NOTPAIR  N_PAIR
						' And binds tighter than Or, so a zero intR fails only when gSPFlg2 is 0
						' and a zero intT only when gSPFlg is 0; a zero intC or intL always fails.
						If Sentaku(intSJUCnt).CRLT(i).intC = 0 Or Sentaku(intSJUCnt).CRLT(i).intR = 0 And gSPFlg2 = 0 Or Sentaku(intSJUCnt).CRLT(i).intL = 0 Or Sentaku(intSJUCnt).CRLT(i).intT = 0 And gSPFlg = 0 Then 'NOTPAIR  N_PAIR
							strErr_MSG = 1
							Exit For
						End If
					Next i
					If strErr_MSG = 0 Then
						If Sentaku(intSJUCnt).JYU.numMAX = 0 Then
							GoTo NextsjyukosyuukeiSub

						End If
						lngSEQ_LST = 0
						For j = 1 To Sentaku(intSJUCnt).JYU.numMAX
							If Sentaku(intSJUCnt).JYU.intDnum(j) > 0 And Sentaku(intSJUCnt).JYU.intHnum(j) > 0 Then Sentaku(intSJUCnt).iOPT.iNM(CType(Sentaku(intSJUCnt).JYU.intDnum(j), Integer), CType(Sentaku(intSJUCnt).JYU.intHnum(j), Integer)) = Sentaku(intSJUCnt).JYU.intHOPT(j)
							intCOMMON = 0
							' Counts every row with this intJnum, row j included, so it is at
							' least 1.
							For k = 1 To Sentaku(intSJUCnt).JYU.numMAX
								If Sentaku(intSJUCnt).JYU.intJnum(j) = Sentaku(intSJUCnt).JYU.intJnum(k) Then
									intCOMMON += 1
								End If
							Next
							If Sentaku(intSJUCnt).JYU.intHOPT(j) > 39 Then '真俵
								SEQ1 = Sentaku(intSJUCnt).JYU.intDnum(j)
								SEQ2 = Sentaku(intSJUCnt).JYU.intHnum(j)
								' Rows sharing one intJnum are placed once, on the first row of
								' the run, so such rows must be adjacent.
								If lngSEQ_LST = Sentaku(intSJUCnt).JYU.intJnum(j) Then

								Else
									Call sJSetKakutei2(intSJUCnt, j, intCOMMON, SEQ1, SEQ2)
								End If
								lngSEQ_LST = Sentaku(intSJUCnt).JYU.intJnum(j)
								If Sentaku(intSJUCnt).JYU.intKnum(j) = Sentaku(intSJUCnt).JYU.intJnum(j) Then
									' Not reset here, so counts add up across calls.
									gintKOMA += 1
								End If
							Else '仮俵
								If lngSEQ_LST = Sentaku(intSJUCnt).JYU.intJnum(j) Then

								Else
									Call sJSetTujyo2(intSJUCnt, j, intCOMMON, Sentaku(intSJUCnt).JYU.intDnum(j), Sentaku(intSJUCnt).JYU.intHnum(j))
								End If
								lngSEQ_LST = Sentaku(intSJUCnt).JYU.intJnum(j)
								If Sentaku(intSJUCnt).JYU.intKnum(j) = Sentaku(intSJUCnt).JYU.intJnum(j) Then
									gintKOMA += 1
									If Sentaku(intSJUCnt).JYU.intDnum(j) = 0 And Sentaku(intSJUCnt).JYU.intHnum(j) = 0 Then
										gintNOKORI += 1
									End If
								End If
							End If
						Next j
					End If
				End If
NextsjyukosyuukeiSub:
			Next intSJUCnt
		End If
	End Sub

	Public Sub sfrmPaintALL()
		Dim ChildForm As Form
		For Each ChildForm In mdi2019.MdiChildren
			If ChildForm.IsDisposed = False Then
				If ChildForm.Visible = True Then
					FrmTHREAD(ChildForm)
				End If
			End If
		Next
		System.GC.Collect()
	End Sub
End Module
