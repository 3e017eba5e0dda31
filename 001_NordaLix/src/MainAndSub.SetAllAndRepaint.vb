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

	''' <summary>
	''' Rebuilds the placement tables (InClass, InRoom, InLesson, InTeach and their *2 twins) from
	''' every lesson and elective, recounts gintKOMA and gintNOKORI and remakes the NOKORI list.
	''' ReDimFLG True, used after counts may have changed (renumbering, deletes, undo), makes the
	''' tables anew at the current sizes; False, used inside the AI runs and moves, clears them in
	''' place. Tables missing or smaller than the counts are made anew either way.
	''' </summary>
	Public Sub sJSSETALL(Optional ByVal ReDimFLG As Boolean = True)
		If ReDimFLG OrElse InClass Is Nothing OrElse InClass.Length < gintClass + 2 OrElse InRoom Is Nothing OrElse InRoom.Length < gintRoom + 2 _
			OrElse InLesson Is Nothing OrElse InLesson.Length < gintLesson + 2 OrElse InTeach Is Nothing OrElse InTeach.Length < gintTeach + 2 Then
			ReDim InClass(gintClass + 1) : ReDim InClass2(gintClass + 1)
			ReDim InRoom(gintRoom + 1) : ReDim InRoom2(gintRoom + 1)
			ReDim InLesson(gintLesson + 1) : ReDim InLesson2(gintLesson + 1)
			ReDim InTeach(gintTeach + 1) : ReDim InTeach2(gintTeach + 1)
			InitTbINand2(InClass, InClass2)
			InitTbINand2(InRoom, InRoom2)
			InitTbINand2(InLesson, InLesson2)
			InitTbINand2(InTeach, InTeach2)
		Else
			ReDimInAll()
		End If
		gintKOMA = 0
		gintNOKORI = 0
		SETAllJUGYOSub()
		SETAllSJYUSub()
		sJSSETNOKORI()
	End Sub

	''' <summary>
	''' Remakes NOKORI, the list of unplaced pieces: NOKORI(0).intNum holds the count, electives
	''' (Ktype 1, one entry per member row marked ○ at the piece) come first, then lessons (Ktype 0).
	''' Each group of periods sharing an intJnum is listed once. gintNOKORISJ gets the number of
	''' groups whose head is unplaced, the count gintNOKORI is compared with. Lessons and electives
	''' are taken under the same rules as SETAllJUGYOSub and SETAllSJYUSub.
	''' </summary>
	Public Sub sJSSETNOKORI()
		Dim e, i, j, K, hi, Ci, Fi, SOK, SYURYO, SOKMAX, NOKORISJ As Integer

		SOKMAX = 200
		ReDim NOKORI(SOKMAX + 1)
		hi = 0
		NOKORISJ = 0
		For e = 1 To gintSJyugyo
			Ci = 0
			For j = 1 To Sentaku(e).intCRLTMAX
				If Sentaku(e).CRLT(j).intC = 0 Or Sentaku(e).CRLT(j).intR = 0 And gSPFlg2 = 0 Or Sentaku(e).CRLT(j).intL = 0 Or Sentaku(e).CRLT(j).intT = 0 And gSPFlg = 0 Then Ci = 1
			Next j
			If Sentaku(e).intCRLTMAX > 0 And Ci = 0 Then
				i = 1
				Do While i <= Sentaku(e).JYU.numMAX
					If Sentaku(e).JYU.intDnum(i) = 0 And Sentaku(e).JYU.intHnum(i) = 0 Then
						SYURYO = Sentaku(e).JYU.intJnum(i)
						Fi = 0
						For K = 1 To Sentaku(e).JYU.numMAX
							If SYURYO = Sentaku(e).JYU.intJnum(K) Then Fi += 1
						Next K
						SOK = 0
						For j = 1 To Sentaku(e).intCRLTMAX
							If Mid(New String(Sentaku(e).CRLT(j).jFlg), SYURYO, 1) = "○" Then
								hi += 1
								If SOK = 0 Then
									SOK = 1
									If Sentaku(e).JYU.intJnum(i) = Sentaku(e).JYU.intKnum(i) Then NOKORISJ += 1
								End If
								If hi > SOKMAX Then
									SOKMAX += 200
									ReDim Preserve NOKORI(SOKMAX + 1)
								End If
								NOKORI(hi).Ecnt = 0 : NOKORI(hi).Ktype = 1 : NOKORI(hi).intNum = e : NOKORI(hi).intKnum = i : NOKORI(hi).intJnum = SYURYO : NOKORI(hi).intLEN = Fi : NOKORI(hi).intJ = j
								NOKORI(hi).intC = Sentaku(e).CRLT(j).intC : NOKORI(hi).intR = Sentaku(e).CRLT(j).intR : NOKORI(hi).intL = Sentaku(e).CRLT(j).intL : NOKORI(hi).intT = Sentaku(e).CRLT(j).intT
							End If
						Next j
						' The rest of the group is stepped over; its periods sit next to each other.
						i += Fi - 1
					End If
					i += 1
				Loop
			End If
		Next e

		For j = 1 To gintJyugyo
			If (JUGYO(j).CRLT.intC <> 0 And (JUGYO(j).CRLT.intR <> 0 Or gSPFlg2 >= 5) And JUGYO(j).CRLT.intL <> 0 And (JUGYO(j).CRLT.intT <> 0 Or gSPFlg >= 5)) Then
				i = 1
				Do While i <= JUGYO(j).JYU.numMAX
					If JUGYO(j).JYU.intDnum(i) = 0 And JUGYO(j).JYU.intHnum(i) = 0 Then
						SYURYO = JUGYO(j).JYU.intJnum(i)
						Fi = 0
						For K = 1 To JUGYO(j).JYU.numMAX
							If SYURYO = JUGYO(j).JYU.intJnum(K) Then Fi += 1
						Next K
						hi += 1
						If JUGYO(j).JYU.intJnum(i) = JUGYO(j).JYU.intKnum(i) Then NOKORISJ += 1
						If hi > SOKMAX Then
							SOKMAX += 200
							ReDim Preserve NOKORI(SOKMAX + 1)
						End If
						NOKORI(hi).Ecnt = 0 : NOKORI(hi).Ktype = 0 : NOKORI(hi).intNum = j : NOKORI(hi).intKnum = i : NOKORI(hi).intJnum = SYURYO : NOKORI(hi).intLEN = Fi : NOKORI(hi).intJ = 0
						NOKORI(hi).intC = JUGYO(j).CRLT.intC : NOKORI(hi).intR = JUGYO(j).CRLT.intR : NOKORI(hi).intL = JUGYO(j).CRLT.intL : NOKORI(hi).intT = JUGYO(j).CRLT.intT
						i += Fi - 1
					End If
					i += 1
				Loop
			End If
		Next j

		NOKORI(0).intNum = hi
		gintNOKORISJ = NOKORISJ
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
