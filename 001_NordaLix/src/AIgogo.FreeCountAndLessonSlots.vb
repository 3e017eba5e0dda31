' Three routines over the shared lesson tables (JUGYO for fixed lessons, Sentaku for selective
' ones) and the gintDay × gintHour grid. fAKCNT re-checks each placed slot and counts the ones
' whose status is 7 or higher. fChkTObi tests whether a given day and hour falls inside the band
' of gintOBIFLG usable cells before or after some placed slot, returning 34 on a hit. fChkJ builds
' a per-cell code grid for one fixed-lesson proposal and returns how many cells are left at 0. It
' fills the grid in order: a whole-grid block code, or the mask copy, then its own cells as 62,
' then fChkObi in band mode, then AINext.FCJTHR per day, then the mask again before counting.
Option Strict Off
Option Explicit On

Partial Module AIgogo
	
	'********************************************************
	'* 空き教室数のカウント
	'*     RETURN : 0 ----- COUNT = 0 
	'********************************************************
	Public Function fAKCNT(ByRef JAKCnt As Integer, ByRef SAKCnt As Integer) As Integer
		
		Dim iRtn As Integer
		Dim i As Integer
		Dim j As Integer
		Dim s As Integer
		
		' Both counters are ByRef outputs reset here, so the early exit below hands back 0 with
		' both counts at 0.
		iRtn = 0
		JAKCnt = 0
		SAKCnt = 0
		' One proposal record and one result record are reused for every slot, so each pass
		' overwrites the same fields before the check runs.
		Dim TenaTEIAN As New TENAOSI.tblTEIAN
		Dim Result As New tblHYOUKA
		Dim hyouka As Integer
		
		'-------------------------------------------
		' 受講生関連
		'-------------------------------------------
		If gintJyugyo = 0 And gintSJyugyo = 0 Then
			Exit Function
		End If
		
		'-------------------
		' 固定授業をカウント
		'-------------------
		If gintJyugyo > 0 Then
			For i = 1 To gintJyugyo
				For j = 1 To JUGYO(i).JYU.numMAX
					' Only slots whose intJnum equals intKnum are examined. Each is checked as a
					' one-hour proposal (intLEN 1, intSJ 1) at its own day and hour, with intNum
					' set to the lesson index i.
					If JUGYO(i).JYU.intJnum(j) = JUGYO(i).JYU.intKnum(j) Then
						TenaTEIAN.intDDD = JUGYO(i).JYU.intDnum(j)
						TenaTEIAN.intDHH = JUGYO(i).JYU.intHnum(j)
						TenaTEIAN.intJnum = JUGYO(i).JYU.intJnum(j)
						TenaTEIAN.intKnum = JUGYO(i).JYU.intKnum(j)
						TenaTEIAN.intNum = i
						TenaTEIAN.intLEN = 1
						TenaTEIAN.intSJ = 1
						
						' In band mode (gintOBIFLG above 0) no check runs and StatFLG is forced to
						' 0, so nothing is counted and the function returns 0.
						If gintOBIFLG <= 0 Then
							hyouka = fWatchJ(TenaTEIAN, Result)
						Else
							Result.StatFLG = 0
						End If
						
						'空き教室数をカウント
						If Result.StatFLG < 7 Then
						Else
							' A slot counts only at status 7 or above: StatFLG 7 adds one, StatFLG
							' 6 adds nothing.
							JAKCnt = JAKCnt + 1
						End If
						
					End If
				Next 
			Next 
		End If
		
		
		
		
		'選択科目授業をカウント
		If gintSJyugyo > 0 Then
			' Selective entries are counted the same way through fWatchS; intSJ is still set to 1
			' for them.
			For s = 1 To gintSJyugyo
				For j = 1 To Sentaku(s).JYU.numMAX
					If Sentaku(s).JYU.intJnum(j) = Sentaku(s).JYU.intKnum(j) Then
						TenaTEIAN.intDDD = Sentaku(s).JYU.intDnum(j)
						TenaTEIAN.intDHH = Sentaku(s).JYU.intHnum(j)
						TenaTEIAN.intJnum = Sentaku(s).JYU.intJnum(j)
						TenaTEIAN.intKnum = Sentaku(s).JYU.intKnum(j)
						TenaTEIAN.intNum = s
						TenaTEIAN.intLEN = 1
						TenaTEIAN.intSJ = 1
						
						If gintOBIFLG <= 0 Then
							hyouka = fWatchS(TenaTEIAN, Result)
						Else
							Result.StatFLG = 0
						End If
						
						'空き教室数をカウント
						If Result.StatFLG < 7 Then
						Else
							SAKCnt = SAKCnt + 1
						End If
						
					End If
				Next 
			Next 
		End If
		
		' The return value is the sum of both outputs, e.g. 3 fixed plus 2 selective gives 5.
		iRtn = JAKCnt + SAKCnt
		fAKCNT = iRtn
		
		
	End Function
	'****************************************
	'*** fChkTObi
	'* 帯授業の前後の時間に，指定された日・時間が
	'* 当たるかどうかを調べる．
	'* 	RETURN : 34 ---- 当たる
	'* 	         0 ----- 当たらない
	'***************************************
	Public Function fChkTObi(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef iDs As Integer, ByRef iHs As Integer) As Integer
		' Under On Error Resume Next a runtime error, such as an index outside an array, skips the
		' failing statement and the scan carries on instead of raising to the caller.
		On Error Resume Next
		
		Dim i As Integer
		Dim j As Integer
		Dim s As Integer
		Dim t As Integer
		Dim x As Integer
		Dim y As Integer
		Dim a As Integer
		Dim r As Integer
		
		Dim dd As Integer
		Dim dn As Integer
		Dim jj As Integer
		Dim kk As Integer
		Dim ll As Integer
		
		Dim iL As Integer
		Dim iC As Integer
		Dim icc As Integer
		Dim ilc As Integer
		
		fChkTObi = 0
		
		' A band width of 0 or less turns the test off, and the result stays 0.
		If gintOBIFLG <= 0 Then
			Exit Function
		End If
		
		
		' With gintNIDOBI above 0 only the proposal's own lesson entry is scanned; otherwise every
		' entry is scanned, with selective ones filtered by class and lesson.
		If gintNIDOBI > 0 Then
			
			If TenaTEIAN.intSJ = 1 Then
				
				dd = TenaTEIAN.intNum
				jj = TenaTEIAN.intJnum
				kk = TenaTEIAN.intKnum
				
				ll = TenaTEIAN.intLEN
				
				For i = 1 To JUGYO(dd).JYU.numMAX
					' Only placed slots (day and hour both above 0) of other hour numbers in the
					' same entry act as band sources, so the proposal's own hour number never
					' conflicts with itself.
					If JUGYO(dd).JYU.intJnum(i) <> jj And JUGYO(dd).JYU.intDnum(i) > 0 And JUGYO(dd).JYU.intHnum(i) > 0 Then
						
						s = JUGYO(dd).JYU.intDnum(i)
						x = s
						t = JUGYO(dd).JYU.intHnum(i)
						y = t
						
						' Each of the gintOBIFLG steps moves one usable cell forward (s,t) and one
						' backward (x,y) from the placed slot and tests both against the target.
						' With gintHour 6 and gintDay 5, a slot at day 5 hour 6 steps forward to
						' day 1 hour 1 and backward to day 5 hour 5.
						For j = 1 To gintOBIFLG
							
							t = t + 1
							If t > gintHour Then
								t = 1
								s = s + 1
								If s > gintDay Then
									s = 1
								End If
							End If
							' Walk forward past cells whose gintKihon code is 0, 17 or 57, wrapping
							' hour and day the same way. The grid must hold at least one cell that
							' stops the walk, or this loop never ends.
							Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
								t = t + 1
								If t > gintHour Then
									t = 1
									s = s + 1
									If s > gintDay Then
										s = 1
									End If
								End If
							Loop 
							If s = iDs And t = iHs Then
								fChkTObi = 34
								Exit Function
							End If
							
							' The backward walk mirrors the forward one: an hour below 1 becomes
							' the last hour of the previous day, and a day below 1 becomes
							' gintDay.
							y = y - 1
							If y < 1 Then
								y = gintHour
								x = x - 1
								If x < 1 Then
									x = gintDay
								End If
							End If
							Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
								y = y - 1
								If y < 1 Then
									y = gintHour
									x = x - 1
									If x < 1 Then
										x = gintDay
									End If
								End If
							Loop 
							If x = iDs And y = iHs Then
								fChkTObi = 34
								Exit Function
							End If
						Next 
						
					End If
				Next 
			Else
				
				' A selective proposal (intSJ other than 1) gets the same own-entry scan over
				' Sentaku(dd).
				dd = TenaTEIAN.intNum
				jj = TenaTEIAN.intJnum
				kk = TenaTEIAN.intKnum
				
				ll = TenaTEIAN.intLEN
				
				For i = 1 To Sentaku(dd).JYU.numMAX
					If Sentaku(dd).JYU.intJnum(i) <> jj And Sentaku(dd).JYU.intDnum(i) > 0 And Sentaku(dd).JYU.intHnum(i) > 0 Then
						
						s = Sentaku(dd).JYU.intDnum(i)
						x = s
						t = Sentaku(dd).JYU.intHnum(i)
						y = t
						
						For j = 1 To gintOBIFLG
							
							t = t + 1
							If t > gintHour Then
								t = 1
								s = s + 1
								If s > gintDay Then
									s = 1
								End If
							End If
							Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
								t = t + 1
								If t > gintHour Then
									t = 1
									s = s + 1
									If s > gintDay Then
										s = 1
									End If
								End If
							Loop 
							If s = iDs And t = iHs Then
								fChkTObi = 34
								Exit Function
							End If
							
							y = y - 1
							If y < 1 Then
								y = gintHour
								x = x - 1
								If x < 1 Then
									x = gintDay
								End If
							End If
							Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
								y = y - 1
								If y < 1 Then
									y = gintHour
									x = x - 1
									If x < 1 Then
										x = gintDay
									End If
								End If
							Loop 
							If x = iDs And y = iHs Then
								fChkTObi = 34
								Exit Function
							End If
						Next 
						
					End If
				Next 
			End If
			
		Else
			
			If TenaTEIAN.intSJ = 1 Then
				dd = TenaTEIAN.intNum
				' The class and lesson of the fixed entry are kept before dd is reused below as
				' the loop index.
				iL = JUGYO(dd).CRLT.intL
				iC = JUGYO(dd).CRLT.intC
				jj = TenaTEIAN.intJnum
				kk = TenaTEIAN.intKnum
				
				ll = TenaTEIAN.intLEN
				
				' Every fixed entry from index 0 is scanned whatever its class or lesson. Only
				' slots of the proposal's own entry that have its Jnum are skipped, through
				' NEXTJha.
				For dd = 0 To gintJyugyo
					If JUGYO(dd).JYU.numMAX >= 1 Then
						For i = 1 To JUGYO(dd).JYU.numMAX
							If JUGYO(dd).JYU.intDnum(i) > 0 And JUGYO(dd).JYU.intHnum(i) > 0 Then
								If dd = TenaTEIAN.intNum Then
									If JUGYO(dd).JYU.intJnum(i) <> jj Then
									Else
										GoTo NEXTJha
									End If
								End If
								s = JUGYO(dd).JYU.intDnum(i)
								x = s
								t = JUGYO(dd).JYU.intHnum(i)
								y = t
								For j = 1 To gintOBIFLG
									t = t + 1
									If t > gintHour Then
										t = 1
										s = s + 1
										If s > gintDay Then
											s = 1
										End If
									End If
									Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
										t = t + 1
										If t > gintHour Then
											t = 1
											s = s + 1
											If s > gintDay Then
												s = 1
											End If
										End If
									Loop 
									If s = iDs And t = iHs Then
										fChkTObi = 34
										Exit Function
									End If
									
									y = y - 1
									If y < 1 Then
										y = gintHour
										x = x - 1
										If x < 1 Then
											x = gintDay
										End If
									End If
									Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
										y = y - 1
										If y < 1 Then
											y = gintHour
											x = x - 1
											If x < 1 Then
												x = gintDay
											End If
										End If
									Loop 
									If x = iDs And y = iHs Then
										fChkTObi = 34
										Exit Function
									End If
								Next 
							End If
NEXTJha: 
						Next 
					End If
				Next 
				
				For dd = 0 To gintSJyugyo
					
					' The flags are reset for each entry. A selective entry is scanned only if
					' some CRLT row from index 0 has class iC and some row, not necessarily the
					' same one, has lesson iL.
					icc = 0 : ilc = 0
					
					For i = 0 To Sentaku(dd).intCRLTMAX
						If Sentaku(dd).CRLT(i).intC = iC Then
							icc = 1
						End If
						If Sentaku(dd).CRLT(i).intL = iL Then
							ilc = 1
						End If
					Next 
					
					If Sentaku(dd).JYU.numMAX >= 1 And icc = 1 And ilc = 1 Then
						For i = 1 To Sentaku(dd).JYU.numMAX
							If Sentaku(dd).JYU.intDnum(i) > 0 And Sentaku(dd).JYU.intHnum(i) > 0 Then
								s = Sentaku(dd).JYU.intDnum(i)
								x = s
								t = Sentaku(dd).JYU.intHnum(i)
								y = t
								For j = 1 To gintOBIFLG
									t = t + 1
									If t > gintHour Then
										t = 1
										s = s + 1
										If s > gintDay Then
											s = 1
										End If
									End If
									Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
										t = t + 1
										If t > gintHour Then
											t = 1
											s = s + 1
											If s > gintDay Then
												s = 1
											End If
										End If
									Loop 
									If s = iDs And t = iHs Then
										fChkTObi = 34
										Exit Function
									End If
									
									y = y - 1
									If y < 1 Then
										y = gintHour
										x = x - 1
										If x < 1 Then
											x = gintDay
										End If
									End If
									Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
										y = y - 1
										If y < 1 Then
											y = gintHour
											x = x - 1
											If x < 1 Then
												x = gintDay
											End If
										End If
									Loop 
									If x = iDs And y = iHs Then
										fChkTObi = 34
										Exit Function
									End If
								Next 
							End If
						Next 
					End If
				Next 
				
			Else
				
				dn = TenaTEIAN.intNum
				jj = TenaTEIAN.intJnum
				kk = TenaTEIAN.intKnum
				
				ll = TenaTEIAN.intLEN
				
				' For a selective proposal each CRLT row from index 1 supplies an iL/iC pair, and
				' the whole scan repeats once per row. When intCRLTMAX is below 1 nothing is
				' checked and the result is 0.
				For r = 1 To Sentaku(dn).intCRLTMAX
					iL = Sentaku(dn).CRLT(r).intL
					iC = Sentaku(dn).CRLT(r).intC
					' As in the fixed branch, all fixed entries are scanned with no class or
					' lesson filter.
					For a = 0 To gintJyugyo
						If JUGYO(a).JYU.numMAX >= 1 Then
							For i = 1 To JUGYO(a).JYU.numMAX
								If JUGYO(a).JYU.intDnum(i) > 0 And JUGYO(a).JYU.intHnum(i) > 0 Then
									s = JUGYO(a).JYU.intDnum(i)
									x = s
									t = JUGYO(a).JYU.intHnum(i)
									y = t
									For j = 1 To gintOBIFLG
										t = t + 1
										If t > gintHour Then
											t = 1
											s = s + 1
											If s > gintDay Then
												s = 1
											End If
										End If
										Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
											t = t + 1
											If t > gintHour Then
												t = 1
												s = s + 1
												If s > gintDay Then
													s = 1
												End If
											End If
										Loop 
										If s = iDs And t = iHs Then
											fChkTObi = 34
											Exit Function
										End If
										
										y = y - 1
										If y < 1 Then
											y = gintHour
											x = x - 1
											If x < 1 Then
												x = gintDay
											End If
										End If
										Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
											y = y - 1
											If y < 1 Then
												y = gintHour
												x = x - 1
												If x < 1 Then
													x = gintDay
												End If
											End If
										Loop 
										If x = iDs And y = iHs Then
											fChkTObi = 34
											Exit Function
										End If
									Next 
								End If
							Next 
						End If
					Next 
					
					For dd = 0 To gintSJyugyo
						icc = 0 : ilc = 0
						For i = 0 To Sentaku(dd).intCRLTMAX
							If Sentaku(dd).CRLT(i).intC = iC Then
								icc = 1
							End If
							If Sentaku(dd).CRLT(i).intL = iL Then
								ilc = 1
							End If
						Next 
						
						If Sentaku(dd).JYU.numMAX >= 1 And icc = 1 And ilc = 1 Then
							For i = 1 To Sentaku(dd).JYU.numMAX
								If Sentaku(dd).JYU.intDnum(i) > 0 And Sentaku(dd).JYU.intHnum(i) > 0 Then
									' The proposal's own selective entry is scanned too, but its
									' slots with the same Jnum are skipped through Nexttak.
									If dd = TenaTEIAN.intNum Then
										If Sentaku(dd).JYU.intJnum(i) <> jj Then
										Else
											GoTo Nexttak
										End If
									End If
									s = Sentaku(dd).JYU.intDnum(i)
									x = s
									t = Sentaku(dd).JYU.intHnum(i)
									y = t
									For j = 1 To gintOBIFLG
										t = t + 1
										If t > gintHour Then
											t = 1
											s = s + 1
											If s > gintDay Then
												s = 1
											End If
										End If
										Do While gintKihon.iNM(s, t) = 0 Or gintKihon.iNM(s, t) = 17 Or gintKihon.iNM(s, t) = 57
											t = t + 1
											If t > gintHour Then
												t = 1
												s = s + 1
												If s > gintDay Then
													s = 1
												End If
											End If
										Loop 
										If s = iDs And t = iHs Then
											fChkTObi = 34
											Exit Function
										End If
										
										y = y - 1
										If y < 1 Then
											y = gintHour
											x = x - 1
											If x < 1 Then
												x = gintDay
											End If
										End If
										Do While gintKihon.iNM(x, y) = 0 Or gintKihon.iNM(x, y) = 17 Or gintKihon.iNM(x, y) = 57
											y = y - 1
											If y < 1 Then
												y = gintHour
												x = x - 1
												If x < 1 Then
													x = gintDay
												End If
											End If
										Loop 
										If x = iDs And y = iHs Then
											fChkTObi = 34
											Exit Function
										End If
									Next 
								End If
Nexttak: 
							Next 
						End If
					Next 
				Next 
			End If
		End If
		
		
	End Function
	
	''' <summary>
	''' Fills sTenaARI.iNM for a fixed-lesson proposal and returns the number of cells still 0. The
	''' block cases leave no 0 cell and so return 0.
	''' </summary>
	Public Function fChkJ(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer
		
		Dim i As Integer
		Dim j As Integer
		Dim s As Integer
		Dim t As Integer
		
		Dim iC_Renamed, iR, iL_Renamed, iT As Integer
		Dim iNum, jNum, kNum, iLEN As Integer
		
		Dim SKAPrev As Integer
		Dim SSKA As Integer
		Dim SKa(100) As Integer
		Dim SGS(100) As Integer
		
		'--------------------
		' パラメータ設定
		'--------------------
		iNum = TenaTEIAN.intNum
		jNum = TenaTEIAN.intJnum
		kNum = TenaTEIAN.intKnum
		iLEN = TenaTEIAN.intLEN
		
		' Class, room, lesson and teacher numbers come from the fixed entry's CRLT record and pick
		' the masks and partner lists below.
		iC_Renamed = JUGYO(iNum).CRLT.intC
		iR = JUGYO(iNum).CRLT.intR
		iL_Renamed = JUGYO(iNum).CRLT.intL
		iT = JUGYO(iNum).CRLT.intT
		
		'----------------------------------------
		' JUGYOSABUKETUもＭＡＳＫされる
		'----------------------------------------
		If gintTeachMASK > 0 And Teach(iT).optMASK > 0 Then
			fChkJ = 0
			For s = 1 To gintDay
				For t = 1 To gintHour
					sTenaARI.iNM(s, t) = 52
				Next 
			Next 
			Exit Function
		End If
		
		'--------------------------------------
		' ｸﾗｽ単位で禁止
		'--------------------------------------
		If gintClassMASK > 0 And Class_Renamed(iC_Renamed).optMASK > 0 Then
			fChkJ = 0
			For s = 1 To gintDay
				For t = 1 To gintHour
					sTenaARI.iNM(s, t) = 53
				Next 
			Next 
			Exit Function
		End If
		
		'--------------------------------------
		' 講義室単位で禁止
		'--------------------------------------
		If gintLessonMASK > 0 And Lesson(iL_Renamed).optMASK > 0 Then
			fChkJ = 0
			For s = 1 To gintDay
				For t = 1 To gintHour
					sTenaARI.iNM(s, t) = 54
				Next 
			Next 
			Exit Function
		End If
		
		
		' 教官自身が自分をチェック
		If jNum <> kNum Then
			' A slot whose Jnum differs from its Knum is marked 98 in every cell and returns 0.
			fChkJ = 0
			For s = 1 To gintDay
				For t = 1 To gintHour
					sTenaARI.iNM(s, t) = 98
				Next 
			Next 
			Exit Function
		End If
		
		'---------------
		' テーブルコピー
		'---------------
		
		For s = 1 To gintDay
			For t = 1 To gintHour
				' A cell starts at 51 only when the mask switch at (0,0) and the cell's own mask
				' are both positive. Otherwise it starts at 0.
				If gintMASK.iNM(0, 0) > 0 And gintMASK.iNM(s, t) > 0 And s > 0 And t > 0 Then
					sTenaARI.iNM(s, t) = 51
				Else
					sTenaARI.iNM(s, t) = 0
				End If
			Next 
		Next 
		
		'-----------------------------------------------------
		'' 複数時間の授業の場合は、指定された時間数だけ
		'' ブランクがあることが必要。
		'-----------------------------------------------------
		
		If iLEN = 0 Then
			' A length of 0 means it is derived: three JYU rows carrying this Jnum give iLEN 3.
			' When no row matches, the length falls back to 1.
			For i = 1 To JUGYO(iNum).JYU.numMAX
				If jNum = JUGYO(iNum).JYU.intJnum(i) Then
					iLEN = iLEN + 1
				End If
			Next 
		End If
		
		If iLEN = 0 Then
			iLEN = 1
		End If
		
		For i = 1 To iLEN
			' The proposal's current start and the following iLEN-1 hours are set to 62, so its
			' own cells are not counted as free. intSDD 2, intSHH 3 and iLEN 2 mark (2,3) and
			' (2,4). Nothing is marked when either value is negative.
			If TenaTEIAN.intSDD >= 0 And TenaTEIAN.intSHH >= 0 Then
				sTenaARI.iNM(TenaTEIAN.intSDD, TenaTEIAN.intSHH + i - 1) = 62
			End If
		Next 
		
		
		If gintOBIFLG > 0 Then
			' fChkObi runs only in band mode, after the 62 marks and before the partner lists are
			' built.
			fChkObi(TenaTEIAN, sTenaARI)
		End If
		
		'------------------------------------------------------
		' Ａ−Ｃ==1のとき、Ｃ群コピー
		'------------------------------------------------------
		If gintABC = 1 Then
			SSKA = 0
			' SKAPrev is a local that starts at 0 on each call, so this jump is taken only when
			' iL_Renamed is 0, which leaves SSKA at 0.
			If SKAPrev = iL_Renamed Then
				GoTo chksame
			End If
			SKAPrev = iL_Renamed
			' Every column j of gintOPTKam is a triple whose row 1 must be positive. For (5,8,9),
			' lesson 5 adds partner 8 with group 9, lesson 8 adds 5 with group 9, and lesson 9
			' adds 5 with group 8.
			For j = 1 To gintOPTKamMAX
				If gintOPTKam(1, j) > 0 Then
					If gintOPTKam(1, j) = iL_Renamed Then
						If gintOPTKam(2, j) > 0 Then
							SSKA = SSKA + 1
							SKa(SSKA) = gintOPTKam(2, j)
							If gintOPTKam(3, j) > 0 Then
								SGS(SSKA) = gintOPTKam(3, j)
							Else
								SGS(SSKA) = 0
							End If
						Else
							If gintOPTKam(3, j) > 0 Then
								SSKA = SSKA + 1
								SKa(SSKA) = gintOPTKam(3, j)
								SGS(SSKA) = 0
							End If
						End If
					ElseIf gintOPTKam(2, j) = iL_Renamed Then 
						If gintOPTKam(1, j) > 0 Then
							SSKA = SSKA + 1
							SKa(SSKA) = gintOPTKam(1, j)
							If gintOPTKam(3, j) > 0 Then
								SGS(SSKA) = gintOPTKam(3, j)
							Else
								SGS(SSKA) = 0
							End If
						Else
							If gintOPTKam(2, j) > 0 Then
								SSKA = SSKA + 1
								SKa(SSKA) = gintOPTKam(2, j)
								SGS(SSKA) = 0
							End If
						End If
					ElseIf gintOPTKam(3, j) = iL_Renamed Then 
						If gintOPTKam(1, j) > 0 Then
							SSKA = SSKA + 1
							SKa(SSKA) = gintOPTKam(1, j)
							If gintOPTKam(2, j) > 0 Then
								SGS(SSKA) = gintOPTKam(2, j)
							Else
								SGS(SSKA) = 0
							End If
						Else
							If gintOPTKam(2, j) > 0 Then
								SSKA = SSKA + 1
								SKa(SSKA) = gintOPTKam(2, j)
								SGS(SSKA) = 0
							End If
						End If
					End If
					' At most 100 partners are kept, matching the array bound; index 0 is never
					' used.
					If SSKA = 100 Then
						Exit For
					End If
				End If
			Next 
		End If
		
chksame: 
		
		
		' 持ち先生数字を、カレント先生と別の先生に２５たす
		For s = 1 To gintDay
			' FCJTHR gets the grid and partner lists once per day. When gintABC is not 1 it gets
			' SSKA 0.
			AINext.FCJTHR(TenaTEIAN, s, iLEN, sTenaARI.iNM, iNum, iC_Renamed, iR, iL_Renamed, iT, jNum, kNum, SSKA, SKa, SGS)
		Next 
		
		' マスクを反映し，持ち先生数字が０の数をカウントする．
		fChkJ = 0
		For s = 1 To gintDay
			For t = 1 To gintHour
				If gintMASK.iNM(0, 0) = 1 Then
					If gintMASK.iNM(s, t) = 1 Then
						sTenaARI.iNM(s, t) = 51
					End If
				End If
				If sTenaARI.iNM(s, t) = 0 Then
					fChkJ = fChkJ + 1
				End If
			Next 
		Next 
		
	End Function
End Module
