' Decides, for one lesson placement proposal, which day-and-period start cells are blocked and
' why, and returns how many starts stay free. fChkJ2020 gives every day and period a list of
' numeric codes and marks the proposal's current periods with 62. It also gathers the lessons
' paired with this one from gintOPTKam. It then runs FCJTHR2020 once per day in parallel, adding
' codes for class, teacher, room, adjacency, daily-count and consecutive-run rules. Afterwards
' mask code 51 is applied again, free cells are counted and each cell's list is folded into
' sTenaARI.iNM. The 62 marks and the partner tables must exist before the parallel step, because
' FCJTHR2020 reads them.
Option Strict Off
Option Explicit On
Module AI2020

	''' <summary>
	''' Returns the count of free start cells. It returns 0 when a teacher, class or lesson mask
	''' applies, or when intJnum differs from intKnum; in those cases every cell gets the one code
	''' 52, 53, 54 or 98 and sTenaARI is not written. Example: with gintDay 5 and gintHour 6 the
	''' result lies between 0 and 30.
	''' </summary>
	Public Function fChkJ2020(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer
		Dim j As Integer
		Dim DD As Integer
		Dim HH As Integer
		Dim sLL As Integer
		Dim ret As Integer
		Dim JJmax As Integer
		Dim JJ As Integer
		Dim JLen As Integer
		Dim nCC As Integer
		Dim nRR As Integer
		Dim nLL As Integer
		Dim nTT As Integer
		Dim nJnum As Integer
		Dim nKnum As Integer
		Dim nkam As Integer
		' JKN and JNM hold, for each matching gintOPTKam row, the partner lesson and an optional
		' second partner. Only slots 1 to 100 are used, which is why the fill loop stops at 100.
		Dim JKN() As Integer
		Dim JNM() As Integer
		Dim iNM()() As NArrayList

		ReDim JKN(100)
		ReDim JNM(100)
		ReDim iNM(12)
		' iNM is jagged, with days 0 to 12 and periods 0 to 16, so gintDay may not exceed 12 and
		' no period index used below may exceed 16. ConvertAll ignores each empty element and puts
		' a fresh array of new NArrayList objects in its place, so every cell starts with its own
		' list.
		iNM = Array.ConvertAll(Of NArrayList(), NArrayList())(iNM,
			Function(NAL As NArrayList()) Array.ConvertAll(Of NArrayList, NArrayList)(New NArrayList(16) {}, Function() New NArrayList))

		' The proposal supplies the JUGYO index, the two numbers whose mismatch blocks every cell,
		' and the block length in periods.
		JJ = TenaTEIAN.intNum
		nJnum = TenaTEIAN.intJnum
		nKnum = TenaTEIAN.intKnum
		JLen = TenaTEIAN.intLEN

		' Class, room, lesson and teacher indices come from the JUGYO entry's CRLT record and are
		' passed unchanged to each per-day check.
		nCC = JUGYO(JJ).CRLT.intC
		nRR = JUGYO(JJ).CRLT.intR
		nLL = JUGYO(JJ).CRLT.intL
		nTT = JUGYO(JJ).CRLT.intT

		' The branches are tried in the order teacher mask, class mask, lesson mask, then number
		' mismatch; only the first that applies fills the grid.
		If gintTeachMASK > 0 AndAlso Teach(nTT).optMASK > 0 Then
			ret = 0

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					iNM(DD)(HH).Add(52)
				Next
			Next
		ElseIf gintClassMASK > 0 AndAlso Class_Renamed(nCC).optMASK > 0 Then
			ret = 0

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					iNM(DD)(HH).Add(53)
				Next
			Next
		ElseIf gintLessonMASK > 0 AndAlso Lesson(nLL).optMASK > 0 Then
			ret = 0

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					iNM(DD)(HH).Add(54)
				Next
			Next
		ElseIf nJnum <> nKnum Then
			ret = 0

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					iNM(DD)(HH).Add(98)
				Next
			Next
		Else

			' Seeds each cell with 51 where the global mask is switched on by its 0,0 entry and
			' the cell is masked, and with 0 otherwise, 0 being the seed of an unblocked cell.
			For DD = 1 To gintDay
				For HH = 1 To gintHour
					If gintMASK.iNM(0, 0) > 0 AndAlso gintMASK.iNM(DD, HH) > 0 AndAlso DD > 0 AndAlso HH > 0 Then
						iNM(DD)(HH).Add(51)
					Else
						iNM(DD)(HH).Add(0)
					End If
				Next
			Next

			' When the proposal gives no length, the code counts the JYU entries whose intJnum
			' equals this proposal's number. For example, entries 3, 3, 5 with nJnum 3 give JLen
			' 2. A count of 0 still becomes 1, so every start covers at least one period.
			If JLen = 0 Then
				JJmax = JUGYO(JJ).JYU.numMAX
				For j = 1 To JJmax
					If nJnum = JUGYO(JJ).JYU.intJnum(j) Then
						JLen = JLen + 1
					End If
				Next
			End If
			If JLen = 0 Then JLen = 1

			' Marks the periods the lesson now occupies with 62, starting at intSDD/intSHH; a
			' negative day or period skips the marking. The per-day checks test for 62 to tell the
			' lesson's own current position apart from real conflicts.
			For j = 1 To JLen
				If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
					iNM(TenaTEIAN.intSDD)(TenaTEIAN.intSHH + j - 1).Add(62)
				End If
			Next

			If prin.gintOBIFLG > 0 Then Call fChkObi(TenaTEIAN, sTenaARI)

			' sLL is a fresh local equal to 0, so this block runs whenever nLL is nonzero. Each
			' column j of gintOPTKam is a row of three lesson numbers, and rows whose first entry
			' is 0 are skipped. When an entry equals nLL, JKN gets the first other nonzero entry
			' and JNM the remaining one, or 0. Example: row (7, 12, 0) with nLL 12 gives JKN 7 and
			' JNM 0.
			If gintABC = 1 Then
				If sLL <> nLL Then
					nkam = 0
					sLL = nLL
					Dim max1 As Integer

					max1 = gintOPTKamMAX

					For j = 1 To max1

						If gintOPTKam(1, j) > 0 Then
							If gintOPTKam(1, j) = nLL Then
								If gintOPTKam(2, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(2, j)
									If gintOPTKam(3, j) > 0 Then
										JNM(nkam) = gintOPTKam(3, j)
									Else
										JNM(nkam) = 0
									End If
								ElseIf gintOPTKam(3, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(3, j)
									JNM(nkam) = 0
								End If
							ElseIf gintOPTKam(2, j) = nLL Then
								If gintOPTKam(1, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(1, j)
									If gintOPTKam(3, j) > 0 Then
										JNM(nkam) = gintOPTKam(3, j)
									Else
										JNM(nkam) = 0
									End If
								ElseIf gintOPTKam(2, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(2, j)
									JNM(nkam) = 0
								End If
							ElseIf gintOPTKam(3, j) = nLL Then
								If gintOPTKam(1, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(1, j)
									If gintOPTKam(2, j) > 0 Then
										JNM(nkam) = gintOPTKam(2, j)
									Else
										JNM(nkam) = 0
									End If
								ElseIf gintOPTKam(2, j) > 0 Then
									nkam = nkam + 1
									JKN(nkam) = gintOPTKam(2, j)
									JNM(nkam) = 0
								End If
							End If
							If nkam = 100 Then
								Exit For
							End If
						End If
					Next
				End If
			End If

			' Parallel.For's upper bound is exclusive, so iDD runs from 1 to gintDay. Each call
			' adds codes only to its own day's row of iNM.
			Dim ParallelLoopResult As System.Threading.Tasks.ParallelLoopResult =
					System.Threading.Tasks.Parallel.For(1, gintDay + 1,
														Sub(iDD)
															FCJTHR2020(iDD, JLen, iNM, JJ, nCC, nRR, nLL, nTT, nJnum, nKnum, nkam, JKN, JNM)
														End Sub)

			' The result is counted afresh from the codes left after the per-day checks.
			ret = 0

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					' Code 51 is added again after the checks so that masked cells stay blocked.
					' This switch test needs exactly 1, unlike the greater-than-0 test used when
					' seeding.
					If gintMASK.iNM(0, 0) = 1 Then
						If gintMASK.iNM(DD, HH) = 1 Then
							iNM(DD)(HH).Add(51)
						End If
					End If

					' A cell counts as a free start only when ContainsOthers(0) reports no code
					' besides the 0 seed.
					If Not iNM(DD)(HH).ContainsOthers(0) Then
						ret = ret + 1
					End If
				Next
			Next

			For DD = 1 To gintDay
				For HH = 1 To gintHour
					' ToIntegerAI folds each cell's code list into the single integer kept in
					' sTenaARI. Day 0 and period 0 are never written.
					sTenaARI.iNM(DD, HH) = iNM(DD)(HH).ToIntegerAI
				Next
			Next

		End If

		fChkJ2020 = ret

	End Function

	''' <summary>
	''' Adds blocking codes for every start period HHs of day iDD, treating the lesson as a block of
	''' jLen periods that begins at HHs. Most codes go to the start cell INM(iDD)(HHs); the same-day
	''' rules 30 and 31 mark period cells directly and can fill the whole day. iABCmax, IabcB and
	''' IabcC are the partner tables built by fChkJ2020.
	''' </summary>
	Sub FCJTHR2020(iDD As Integer, jLen As Integer, ByRef INM As NArrayList()(), JJ As Integer, CC As Integer, RR As Integer, LL As Integer, TT As Integer, jnum As Integer, knum As Integer, iABCmax As Integer, IabcB() As Integer, IabcC() As Integer)
		Dim j As Integer
		Dim i As Integer
		Dim k As Integer
		Dim nkam As Integer
		Dim nkamGOZEN As Integer
		Dim LL1 As Integer
		Dim LL2 As Integer
		Dim JJ1 As Integer
		Dim DD As Integer
		Dim HH As Integer
		Dim HHs As Integer
		Dim HHr As Integer
		Dim HH1 As Integer
		Dim HH2 As Integer
		Dim nABC As Integer

		' Each pass tests one candidate start, and the inner walk visits every period the block
		' would cover.
		For HHs = 1 To gintHour
			For k = 1 To jLen
				HH = HHs + k - 1
				' A block that runs past the last period is rejected with 99 and the walk stops.
				' For example, gintHour 6, jLen 2 and HHs 6 reach HH 7.
				If HH > gintHour Then
					INM(iDD)(HHs).Add(99) '休憩時間でない時間帯
					Exit For
				End If

				' Base timetable values 0, 17 and 57, and a class option of 0, mark a period the
				' lesson cannot use. The walk stops at the first such period, so none of the later
				' checks in the walk see it.
				If gintKihon.iNM(iDD, HH) = 17 OrElse gintKihon.iNM(iDD, HH) = 57 OrElse gintKihon.iNM(iDD, HH) = 0 OrElse Class_Renamed(CC).iOPT.iNM(iDD, HH) = 0 Then
					INM(iDD)(HHs).Add(99)

					'講－１－２　出講していないコマが含まれている場合
					Exit For
				End If
				If HH > gintHour Then
					INM(iDD)(HHs).Add(99) '休憩時間でない時間帯
					Exit For
				End If

				' The lesson and teacher options are read at every covered period. Only the
				' teacher case ends the walk.
				If Lesson(LL).iOPT.iNM(iDD, HH) > 89 Then
					INM(iDD)(HHs).Add(11)
				ElseIf Teach(TT).iOPT.iNM(iDD, HH) > 89 Then
					INM(iDD)(HHs).Add(10)
					'                 教－１－２　出勤ではないコマが含まれている場合
					Exit For
				End If

				' With gintTCLSRen on, a start gets 38 when the same teacher already teaches the
				' same class just before the block or just after it; a neighbour across the
				' gintHiruyasumi boundary is exempt. The following neighbour is at HHs + jLen +
				' jnum - knum, which is HHs + jLen when jnum equals knum. These tests use HHs, not
				' HH, so they repeat for each covered period.
				If gintTCLSRen > 0 Then
					If HHs > 1 Then
						If HHs - 1 <> gintHiruyasumi Then
							' A neighbour is skipped when the start holds 62, unless TenaLEVEL
							' exceeds 1. For single kinds 10-13 and 20-23 the class of the first
							' occupant is compared. A neighbour that is this same JUGYO is allowed
							' only when it holds the same jnum.
							If InTeach(TT).DDHH(iDD, HHs - 1).intNum(0) > 0 AndAlso (Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1) Then
								Select Case InTeach2(TT).DDHH(iDD, HHs - 1).intHOPT(1)
									Case 10, 11, 12, 13, 20, 21, 22, 23
										If JUGYO(InTeach(TT).DDHH(iDD, HHs - 1).intNum(1)).CRLT.intC = CC Then
											If InTeach(TT).DDHH(iDD, HHs - 1).INumFind(JJ) Then
												If Not InTeach2(TT).DDHH(iDD, HHs - 1).JnumFind(jnum, 0) Then
													INM(iDD)(HHs).Add(38)
												End If
											Else
												INM(iDD)(HHs).Add(38)
											End If
										End If
									' For group kinds 30-33 and 40-43, the group's members are
									' scanned for one with this teacher and this class.
									Case 30, 31, 32, 33, 40, 41, 42, 43
										LL1 = InTeach(TT).DDHH(iDD, HHs - 1).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												If Sentaku(LL1).CRLT(LL2).intC = CC Then
													INM(iDD)(HHs).Add(38)
													Exit For
												End If
											End If
										Next
								End Select
							End If
						End If
					End If
					' The same test is made for the period right after the block; the guard keeps
					' HHs + jLen inside the day.
					If HHs + jLen - 1 < gintHour Then
						If Not (HHs + jLen + jnum - knum = gintHiruyasumi + 1) Then
							If InTeach(TT).DDHH(iDD, HHs + jLen + jnum - knum).intNum(0) > 0 AndAlso (Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1) Then
								Select Case InTeach2(TT).DDHH(iDD, HHs + jLen + jnum - knum).intHOPT(1)
									Case 10, 11, 12, 13, 20, 21, 22, 23
										If JUGYO(InTeach(TT).DDHH(iDD, HHs + jLen + jnum - knum).intNum(1)).CRLT.intC = CC Then
											If InTeach(TT).DDHH(iDD, HHs + jLen + jnum - knum).INumFind(JJ) Then
												If Not InTeach2(TT).DDHH(iDD, HHs + jLen + jnum - knum).JnumFind(jnum, 0) Then
													INM(iDD)(HHs).Add(38)
												End If
											Else
												INM(iDD)(HHs).Add(38)
											End If
										End If
									Case 30, 31, 32, 33, 40, 41, 42, 43
										LL1 = InTeach(TT).DDHH(iDD, HHs + jLen + jnum - knum).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												If Sentaku(LL1).CRLT(LL2).intC = CC Then
													INM(iDD)(HHs).Add(38)
													Exit For
												End If
											End If
										Next
								End Select
							End If
						End If
					End If
				End If

				' When the teacher is busy at a covered period with a different JUGYO, kinds 20-23
				' and 40-43 give 25, and kinds 30-33 give 27 unless 42 is already set. If the
				' occupant is this JUGYO with a single kind below 29, 63 is added unless the start
				' holds 62 or 42.
				If TT > 0 Then
					If InTeach(TT).DDHH(iDD, HH).intNum(0) >= 1 Then
						If Not InTeach(TT).DDHH(iDD, HH).INumFind(JJ) Then
							'A/Cﾁｪｯｸ
							Select Case InTeach2(TT).DDHH(iDD, HH).intHOPT(1)
								Case 20, 21, 22, 23, 40, 41, 42, 43
									INM(iDD)(HHs).Add(25)

								Case 30, 31, 32, 33
									If Not INM(iDD)(HHs).Contains(42) Then
										INM(iDD)(HHs).Add(27)
									End If
							End Select
						ElseIf InTeach2(TT).DDHH(iDD, HH).intHOPT(1) < 29 Then
							If Not INM(iDD)(HHs).Contains(62) Then
								If Not INM(iDD)(HHs).Contains(42) Then
									INM(iDD)(HHs).Add(63)
								End If
							End If
						End If
					End If
				End If

				' With gintNoTndm on and a nonblank strZoku2, a class neighbour just before or
				' after the block whose lesson has the same strZoku2 gives 42. Because of the
				' nested 62 tests, 42 is added only when the start cell lacks 62, whatever
				' TenaLEVEL is.
				If gintNoTndm > 0 Then
					If Trim(Lesson(LL).strZoku2) <> "" Then ' 連結授業の場合

						If HHs > 1 Then
							If HHs - 1 <> gintHiruyasumi Then
								If InClass(CC).DDHH(iDD, HHs - 1).intNum(0) > 0 AndAlso (Not INM(iDD)(HHs - 1).Contains(62) OrElse TENAOSI.TenaLEVEL > 1) Then ' 連結授業の場合
									Select Case InClass2(CC).DDHH(iDD, HHs - 1).intHOPT(1)
										Case 10, 11, 12, 13, 20, 21, 22, 23
											If Lesson(JUGYO(InClass(CC).DDHH(iDD, HHs - 1).intNum(1)).CRLT.intL).strZoku2 = Lesson(LL).strZoku2 Then
												If Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1 Then
													If Not INM(iDD)(HHs).Contains(62) Then
														INM(iDD)(HHs).Add(42)
													End If
												End If
											End If
										Case 30, 31, 32, 33, 40, 41, 42, 43
											LL1 = InClass(CC).DDHH(iDD, HHs - 1).intNum(1)
											For LL2 = 1 To Sentaku(LL1).intCRLTMAX

												If Sentaku(LL1).CRLT(LL2).intC = CC AndAlso Lesson(Sentaku(LL1).CRLT(LL2).intL).strZoku2 = Lesson(LL).strZoku2 Then
													If Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1 Then
														If Not INM(iDD)(HHs).Contains(62) Then
															INM(iDD)(HHs).Add(42)
															Exit For
														End If

													End If
												End If
											Next
										Case Else

									End Select
								End If
							End If
						End If
						If HHs + jLen - 1 < gintHour Then
							If Not (HHs + jLen + jnum - knum = gintHiruyasumi + 1) Then
								If InClass(CC).DDHH(iDD, HHs + jLen + jnum - knum).intNum(0) > 0 AndAlso (Not INM(iDD)(HHs + jLen + jnum - knum).Contains(62) OrElse TENAOSI.TenaLEVEL > 1) Then ' 連結授業の場合
									Select Case InClass2(CC).DDHH(iDD, HHs + jLen + jnum - knum).intHOPT(1)
										Case 10, 11, 12, 13, 20, 21, 22, 23
											If Lesson(JUGYO(InClass(CC).DDHH(iDD, HHs + jLen + jnum - knum).intNum(1)).CRLT.intL).strZoku2 = Lesson(LL).strZoku2 Then
												If Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1 Then
													If Not INM(iDD)(HHs).Contains(62) Then
														INM(iDD)(HHs).Add(42)
													End If
												End If
											End If
										Case 30, 31, 32, 33, 40, 41, 42, 43
											LL1 = InClass(CC).DDHH(iDD, HHs + jLen + jnum - knum).intNum(1)
											For LL2 = 1 To Sentaku(LL1).intCRLTMAX
												If Sentaku(LL1).CRLT(LL2).intC = CC AndAlso Lesson(Sentaku(LL1).CRLT(LL2).intL).strZoku2 = Lesson(LL).strZoku2 Then
													If Not INM(iDD)(HHs).Contains(62) OrElse TENAOSI.TenaLEVEL > 1 Then
														If Not INM(iDD)(HHs).Contains(62) Then
															INM(iDD)(HHs).Add(42)
															Exit For
														End If

													End If
												End If
											Next
										Case Else

									End Select
								End If
							End If
						End If
					End If
				End If

				' When the class already has a placement at this period, fTeachMASKCheck decides
				' the code. A result of 0 leads to the kind-based codes 25 or 27, and any other
				' result gives 52.
				If InClass(CC).DDHH(iDD, HH).intNum(0) >= 1 Then
					If fTeachMASKCheck(InClass(CC).DDHH(iDD, HH).intNum(1), InClass2(CC).DDHH(iDD, HH).intHOPT(1), 0) = 0 Then
						Select Case InClass2(CC).DDHH(iDD, HH).intHOPT(1)
							Case 20, 21, 22, 23, 40, 41, 42, 43
								INM(iDD)(HHs).Add(25)

							Case 30, 31, 32, 33
								INM(iDD)(HHs).Add(27)
								'                 講－３－２　講ますマスクに引っかかった場合
								'                            講ます時間帯マスクに引っかかっています
						End Select
					Else
						'講－３－２－１　クラス担当教師が教員ますマスクに引っかかっている場合
						INM(iDD)(HHs).Add(52)
					End If
				End If

				' Gives 21 when the room's occupants at this period are not among the class's own
				' placements and the room has already reached intLEN.
				If RR > 0 Then
					If Not InClass(CC).DDHH(iDD, HH).INumARFind(InRoom(RR).DDHH(iDD, HH).intNum) Then
						If Not InRoom(RR).DDHH(iDD, HH).intNum(0) < Room(RR).intLEN Then
							INM(iDD)(HHs).Add(21)
						End If
					End If

					' With gintOSIDASIRoom set, the room occupants are scanned. A kind 10-13 or
					' 30-33 replaces 21 with 24 and ends the scan. A kind 20-23 or 40-43 replaces
					' 21 with 25 and the scan goes on. Other kinds are skipped.
					If INM(iDD)(HHs).Contains(21) Then
						If gintOSIDASIRoom = 1 Then
							For i = 1 To InRoom(RR).DDHH(iDD, HH).intNum(0)
								Select Case InRoom2(RR).DDHH(iDD, HH).intHOPT(i)
									Case 10, 11, 12, 13, 30, 31, 32, 33 '具体的なクラス名なら推し出し
										INM(iDD)(HHs).Replace(21, 24)
										Exit For
									Case 20, 21, 22, 23, 40, 41, 42, 43
										'Do Nothing
									Case Else
										Continue For
								End Select
								INM(iDD)(HHs).Replace(21, 25)
							Next
						End If
					End If
					'講－５－２　講×マスクに引っかかった場合
					If Room(RR).iOPT.iNM(iDD, HH) = 0 Then
						INM(iDD)(HHs).Add(21)
						'講－５－２　講ます
						'                       講×マスクに引っかかっています
					End If
				End If
			Next

			' The checks from here on run once per start, after the walk. For a JUGYO with numMAX
			' 2, only fLLDaysRun's result 37 marks the start.
			If JUGYO(JJ).JYU.numMAX = 2 Then
				Select Case fLLDaysRun(LL, CC, iDD, jnum)
					Case 0
					Case 37
						INM(iDD)(HHs).Add(37)
				End Select
			End If

			' Only starts after the lunch period ask fLL2NoAfterNoon, and a result of 40 blocks
			' the start.
			If HHs > gintHiruyasumi Then
				Select Case fLL2NoAfterNoon(LL, CC, iDD, jnum)
					Case 0
					Case 40
						INM(iDD)(HHs).Add(40)
				End Select
			End If

			If gintONAJI > 0 Then
				' With int2PerDay 1, fLLPerDaysJ decides: results 36 and 30 both add 36, while 0
				' and 23 add nothing.
				If Lesson(LL).int2PerDay = 1 Then
					'　Lessonﾏｽｸ又はONETﾏｽｸにかかっている講義は常に同じじかんに配置
					Select Case fLLPerDaysJ(LL, CC, iDD, HHs, jnum, 0)
						Case 0
						Case 23
						Case 36, 30 '１日２コマをJでわける。
							INM(iDD)(HHs).Add(36)
					End Select
				Else
					' Otherwise the class's whole day is scanned for another use of this lesson. A
					' hit is a single placement of lesson LL with a different JUGYO or jnum. When
					' gintONAJIJS is 0, a group member for LL with "○" at the jFlg position given
					' by the occupant's jnum is also a hit. A hit marks that period 30 and then
					' every period of the day, so all starts on iDD are blocked.
					For HH = 1 To gintHour
						If InClass(CC).DDHH(iDD, HH).intNum(0) > 0 Then

							For i = 1 To InClass(CC).DDHH(iDD, HH).intNum(0)
								If InClass2(CC).DDHH(iDD, HH).intHOPT(i) < 29 Then

									If JUGYO(InClass(CC).DDHH(iDD, HH).intNum(i)).CRLT.intL = LL Then
										If InClass(CC).DDHH(iDD, HH).intNum(i) <> JJ OrElse InClass2(CC).DDHH(iDD, HH).intJnum(i) <> jnum Then
											INM(iDD)(HH).Add(30)
											Exit For
										End If
									End If
								Else

									If gintONAJIJS = 0 Then

										For LL1 = 1 To Sentaku(InClass(CC).DDHH(iDD, HH).intNum(i)).intCRLTMAX

											If Sentaku(InClass(CC).DDHH(iDD, HH).intNum(i)).CRLT(LL1).intL = LL Then
												' Mid is 1-based, so intJnum(i) picks the jFlg
												' character at that position directly.
												If Mid(New String(Sentaku(InClass(CC).DDHH(iDD, HH).intNum(i)).CRLT(LL1).jFlg), InClass2(CC).DDHH(iDD, HH).intJnum(i), 1) = "○" Then
													INM(iDD)(HH).Add(30)
													Exit For
												End If
											End If
										Next
										If INM(iDD)(HH).Contains(30) Then Exit For
									End If
								End If
							Next
						End If
						If INM(iDD)(HH).Contains(30) Then
							For HH2 = 1 To gintHour
								INM(iDD)(HH2).Add(30)
							Next
							Exit For
						End If
					Next
				End If
			End If

			' Partner rule: a class period outside the block that holds a JKN or JNM partner
			' lesson gives 31 to every period of the day. GoTo lblNextTest leaves the occupant
			' loop after the first single-kind hit.
			If gintABC = 1 Then
				If iABCmax > 0 Then
					For HH = 1 To gintHour
						For nABC = 1 To iABCmax
							If InClass(CC).DDHH(iDD, HH).intNum(0) > 0 Then
								If HH < HHs OrElse HH > HHs + jLen - 1 Then
									For i = 1 To InClass(CC).DDHH(iDD, HH).intNum(0)
										JJ1 = InClass(CC).DDHH(iDD, HH).intNum(i)
										Select Case InClass2(CC).DDHH(iDD, HH).intHOPT(i)
											Case 10, 11, 12, 13, 20, 21, 22, 23
												LL1 = JUGYO(JJ1).CRLT.intL
												If LL1 = IabcB(nABC) OrElse LL1 = IabcC(nABC) Then
													INM(iDD)(HH).Add(31)
													GoTo lblNextTest
												End If
											Case 30, 31, 32, 33, 40, 41, 42, 43
												For LL1 = 1 To Sentaku(JJ1).intCRLTMAX
													LL2 = Sentaku(JJ1).CRLT(LL1).intL
													If LL2 = IabcB(nABC) OrElse LL2 = IabcC(nABC) Then
														INM(iDD)(HH).Add(31)
														Exit For
													End If
												Next
										End Select
									Next
lblNextTest:
								End If
							End If
							If INM(iDD)(HH).Contains(31) Then
								For i = 1 To gintHour
									INM(iDD)(i).Add(31)
								Next
								Exit For
							End If
						Next
						If INM(iDD)(HH).Contains(31) Then Exit For
					Next

				End If
			End If

			' The daily limit is optMAX, or gintOPTMAX when the teacher's own limit is not
			' positive. It applies to a teacher whose strZoku5 is not the literal 非常勤 and to a
			' lesson with intNOCount 0. Occupied periods outside the block whose lesson also has
			' intNOCount 0 are counted, leaving out this JUGYO with this jnum. If that count plus
			' jLen exceeds the limit, the start gets 32. Example: limit 4, three other periods and
			' jLen 2 give 5 > 4.
			k = Teach(TT).optMAX
			If k <= 0 Then k = gintOPTMAX
			If TT > 0 Then
				If Teach(TT).strZoku5 <> "非常勤" Then

					If k > 0 Then

						If Lesson(LL).intNOCount = 0 Then
							nkam = 0
							For HH = 1 To gintHour
								If InTeach(TT).DDHH(iDD, HH).intNum(0) > 0 AndAlso (HH < HHs OrElse HH > HHs + jLen - 1) Then
									If InTeach2(TT).DDHH(iDD, HH).intHOPT(1) < 29 Then
										j = JUGYO(InTeach(TT).DDHH(iDD, HH).intNum(1)).CRLT.intL
									Else
										LL1 = InTeach(TT).DDHH(iDD, HH).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												j = Sentaku(LL1).CRLT(LL2).intL
												Exit For
											End If
										Next
									End If
									If Lesson(j).intNOCount = 0 Then
										If Not (InTeach2(TT).DDHH(iDD, HH).intHOPT(1) < 29 AndAlso InTeach(TT).DDHH(iDD, HH).intNum(1) = JJ AndAlso InTeach2(TT).DDHH(iDD, HH).intJnum(1) = jnum) Then
											nkam = nkam + 1
										End If
									End If
								End If
							Next
							If nkam + jLen > k Then
								INM(iDD)(HHs).Add(32)
							End If
						End If
					End If
				End If
			End If

			' The capacity checks run per covered period, but only while the start is still free:
			' once it holds any code besides 0, the rest of that period is skipped. A class at
			' intLEN gives 20, a teacher at intLEN gives 22 and a room at intLEN gives 21. The
			' room code becomes 24 when an occupant has kind 10-13 or 30-33.
			For k = 1 To jLen
				HH = HHs + k - 1
				If HH > gintHour Then
					Exit For
				End If
				If INM(iDD)(HHs).ContainsOthers(0) Then GoTo lblNxt_i
				If InClass(CC).DDHH(iDD, HH).intNum(0) >= Class_Renamed(CC).intLEN Then
					INM(iDD)(HHs).Add(20)
				End If
				'C－１－１　クラス限界数

				If InTeach(TT).DDHH(iDD, HH).intNum(0) >= Teach(TT).intLEN AndAlso TT > 0 Then
					INM(iDD)(HHs).Add(22)
				End If
				'教－１－１　教員限界数
				If InRoom(RR).DDHH(iDD, HH).intNum(0) >= Room(RR).intLEN AndAlso RR > 0 Then
					INM(iDD)(HHs).Add(21)

					For i = 1 To InRoom(RR).DDHH(iDD, HH).intNum(0)
						Select Case InRoom2(RR).DDHH(iDD, HH).intHOPT(i)
							Case 10, 11, 12, 13, 30, 31, 32, 33 '具体的なクラス名なら推し出し
								INM(iDD)(HHs).Replace(21, 24)
								Exit For
						End Select
					Next
					'                講－５－１　講×限界数
					'                            講講×限界数に達しています

				End If

lblNxt_i:

			Next

			' A jLen of 0 is treated as 1 for the run counts below.
			If jLen = 0 Then jLen = 1
			If TT > 0 Then
				' The consecutive-period rule applies when the teacher's optRENZOK is 0,
				' gintOPTREN is positive and the lesson has intNOCount 0. Without the band flag,
				' the run is counted within iDD only. With the flag set, the run may cross into
				' neighbouring days.
				If Teach(TT).optRENZOK = 0 AndAlso gintOPTREN > 0 AndAlso Lesson(LL).intNOCount = 0 Then
					If prin.gintOBIFLG <= 0 Then

						nkam = 0
						HH = HHs
						HHr = HHs + jLen - 1
						If HHs > 0 Then
							' The backward walk starts at HHs, which adds jLen; each earlier
							' occupied period adds 1. It stops at a free period, at a lesson whose
							' intNOCount is not 0, or at a period that already holds this JUGYO
							' with this jnum. Reaching the lunch period stops it unless
							' gintOPTRENBRK is set.
							For HH1 = HHs To 1 Step -1
								If InTeach(TT).DDHH(iDD, HH1).intNum(0) > 0 OrElse HH1 = HHs Then
									If InTeach2(TT).DDHH(iDD, HH1).intHOPT(1) < 29 Then
										j = JUGYO(InTeach(TT).DDHH(iDD, HH1).intNum(1)).CRLT.intL
									Else
										LL1 = InTeach(TT).DDHH(iDD, HH1).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												j = Sentaku(LL1).CRLT(LL2).intL
												Exit For
											End If
										Next
									End If

									If Lesson(j).intNOCount = 0 AndAlso (Not InTeach(TT).DDHH(iDD, HH1).INumFind(JJ) OrElse Not InTeach2(TT).DDHH(iDD, HH1).JnumFind(jnum, 0)) Then
										If HH1 = HHs Then
											nkam = nkam + jLen
										Else
											nkam = nkam + 1
										End If
									Else
										Exit For
									End If
								Else
									Exit For
								End If
								HH = HH1

								If HH1 <> HHs Then
									If HH1 = gintHiruyasumi Then
										If gintOPTRENBRK = 0 Then
											Exit For
										End If
									End If
								End If
							Next
						End If

						If HHs + jLen <= gintHour Then
							' The forward walk starts just after the block, counts the same way
							' and compares against knum. Example: gintOPTREN 3, jLen 2, and the
							' teacher busy at HHs - 1 and HHs + 2 give 2 + 1 + 1 = 4 > 3, so the
							' start gets 33.
							For HH1 = HHs + jLen To gintHour
								If InTeach(TT).DDHH(iDD, HH1).intNum(0) > 0 Then
									If InTeach2(TT).DDHH(iDD, HH1).intHOPT(1) < 29 Then
										j = JUGYO(InTeach(TT).DDHH(iDD, HH1).intNum(1)).CRLT.intL
									Else
										LL1 = InTeach(TT).DDHH(iDD, HH1).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												j = Sentaku(LL1).CRLT(LL2).intL
												Exit For
											End If
										Next
									End If

									If Lesson(j).intNOCount = 0 AndAlso (Not InTeach(TT).DDHH(iDD, HH1).INumFind(JJ) OrElse Not InTeach2(TT).DDHH(iDD, HH1).JnumFind(knum, 0)) Then
										nkam = nkam + 1
									Else
										Exit For
									End If
								Else
									Exit For
								End If

								HHr = HH1

								If HH1 <> HHs + jLen Then
									If HH1 = gintHiruyasumi + jLen Then
										If gintOPTRENBRK = 0 Then
											Exit For
										End If
									End If
								End If
							Next
						End If

						If nkam > gintOPTREN AndAlso gintOPTREN > 0 Then
							INM(iDD)(HHs).Add(33)
						End If

					Else
						' In band mode, the forward walk takes up to gintOPTREN - jLen + 1 usable
						' periods. It wraps from the last period into the next day and from the
						' last day to day 1. Periods marked 62 count when TenaLEVEL exceeds 1;
						' otherwise they count only when the first occupant's intKnum differs from
						' knum.
						nkam = jLen
						HHr = HHs + jLen - 1
						DD = iDD
						For HH1 = 1 To gintOPTREN - jLen + 1 'Day中に動けない場合＝隣接Dayにかかっている。
							HHr = HHr + 1
							If HHr > gintHour Then
								HHr = 1
								DD = DD + 1
								If DD > gintDay Then
									DD = 1
								End If
							End If
							' Skips base timetable values 0, 17 and 57. The loop needs at least
							' one usable period in gintKihon to end.
							Do Until gintKihon.iNM(DD, HHr) <> 0 AndAlso gintKihon.iNM(DD, HHr) <> 17 AndAlso gintKihon.iNM(DD, HHr) <> 57
								HHr = HHr + 1
								If HHr > gintHour Then
									HHr = 1
									DD = DD + 1
									If DD > gintDay Then
										DD = 1
									End If
								End If
							Loop
							If InTeach(TT).DDHH(DD, HHr).intNum(0) > 0 OrElse HHr = HHs AndAlso DD = iDD Then
								If InTeach2(TT).DDHH(DD, HHr).intHOPT(1) < 29 Then
									j = JUGYO(InTeach(TT).DDHH(DD, HHr).intNum(1)).CRLT.intL
								Else
									LL1 = InTeach(TT).DDHH(DD, HHr).intNum(1)
									For LL2 = 1 To Sentaku(LL1).intCRLTMAX
										If Sentaku(LL1).CRLT(LL2).intT = TT Then
											j = Sentaku(LL1).CRLT(LL2).intL
											Exit For
										End If
									Next
								End If

								If Lesson(j).intNOCount = 0 Then
									If INM(DD)(HHr).Contains(62) Then
										If TENAOSI.TenaLEVEL > 1 Then
											nkam = nkam + 1
										Else
											If InTeach(TT).DDHH(DD, HHr).intKnum(1) <> knum Then

												nkam = nkam + 1
											Else
												Exit For
											End If
										End If
									Else
										If HHr = HHs AndAlso DD = iDD Then
											nkam = nkam + jLen
										Else
											If Not INM(DD)(HHr).Contains(62) OrElse InTeach(TT).DDHH(DD, HHr).intNum(1) <> JJ Then

												nkam = nkam + 1
											Else
												Exit For
											End If
										End If
									End If
								Else
									Exit For
								End If
							Else
								Exit For
							End If
						Next

						' The backward walk mirrors the forward one, wrapping from period 1 to the
						' previous day's last period and from day 1 to gintDay. Both walks add to
						' the same nkam, which starts at jLen.
						HHr = HHs
						DD = iDD
						For HH1 = 1 To gintOPTREN - jLen + 1 'Day中に動けない場合＝隣接Dayにかかっている。
							HHr = HHr - 1
							If HHr < 1 Then
								HHr = gintHour
								DD = DD - 1
								If DD < 1 Then
									DD = gintDay
								End If
							End If
							Do Until gintKihon.iNM(DD, HHr) <> 0 AndAlso gintKihon.iNM(DD, HHr) <> 17 AndAlso gintKihon.iNM(DD, HHr) <> 57
								HHr = HHr - 1
								If HHr < 1 Then
									HHr = gintHour
									DD = DD - 1
									If DD < 1 Then
										DD = gintDay
									End If
								End If
							Loop
							If InTeach(TT).DDHH(DD, HHr).intNum(0) > 0 OrElse HHr = HHs AndAlso DD = iDD Then
								If InTeach2(TT).DDHH(DD, HHr).intHOPT(1) < 29 Then
									j = JUGYO(InTeach(TT).DDHH(DD, HHr).intNum(1)).CRLT.intL
								Else
									LL1 = InTeach(TT).DDHH(DD, HHr).intNum(1)
									For LL2 = 1 To Sentaku(LL1).intCRLTMAX
										If Sentaku(LL1).CRLT(LL2).intT = TT Then
											j = Sentaku(LL1).CRLT(LL2).intL
											Exit For
										End If
									Next
								End If
								If Lesson(j).intNOCount = 0 Then
									If INM(DD)(HHr).Contains(62) Then
										If TENAOSI.TenaLEVEL > 1 Then
											nkam = nkam + 1
										Else
											If InTeach(TT).DDHH(DD, HHr).intKnum(1) <> knum Then

												nkam = nkam + 1
											Else
												Exit For
											End If
										End If
									Else
										If HHr = HHs AndAlso DD = iDD Then
											nkam = nkam + jLen
										Else
											If Not INM(DD)(HHr).Contains(62) OrElse InTeach(TT).DDHH(DD, HHr).intNum(1) <> JJ Then

												nkam = nkam + 1
											Else
												Exit For
											End If
										End If
									End If
								Else
									Exit For
								End If
							Else
								Exit For
							End If
						Next

						If nkam > gintOPTREN AndAlso gintOPTREN > 0 Then
							INM(iDD)(HHs).Add(33)
						End If

					End If
				End If

				' Free-period rule: counts the periods of iDD outside the start, and outside the
				' next one or two periods when jLen is 2 or 3, that leave the teacher free. A
				' period counts when it is unoccupied with a positive option below 89 (any
				' positive option when gintOPT1JKI is 1), when it holds a lesson with intNOCount
				' 1, or when it is a 62 cell. nkamGOZEN counts those up to the lunch period, or up
				' to period 4 when no lunch period is set.
				If (gintOPT1JKN > 0 AndAlso Teach(TT).opt1JKN = 0 OrElse Teach(TT).optNJKN > 0) AndAlso Lesson(LL).intNOCount = 0 Then
					'あれば調整

					nkam = 0
					nkamGOZEN = 0
					For HH = 1 To gintHour
						If HH = HHs Then
							'freee
						ElseIf HH = HHs + 1 AndAlso jLen = 2 Then
							'freee
						ElseIf HH = HHs + 1 AndAlso jLen = 3 Then
							'freee
						ElseIf HH = HHs + 2 AndAlso jLen = 3 Then
							'freee
						Else
							If HH <> HHs AndAlso Not INM(iDD)(HH).Contains(62) Then
								If InTeach(TT).DDHH(iDD, HH).intNum(0) = 0 AndAlso Teach(TT).iOPT.iNM(iDD, HH) > 0 Then
									If Teach(TT).iOPT.iNM(iDD, HH) < 89 OrElse gintOPT1JKI = 1 Then
										nkam = nkam + 1
										If HH <= gintHiruyasumi OrElse HH <= 4 AndAlso gintHiruyasumi <= 0 Then
											nkamGOZEN = nkamGOZEN + 1
										End If
									End If
								Else
									If InTeach2(TT).DDHH(iDD, HH).intHOPT(1) < 29 Then
										j = JUGYO(InTeach(TT).DDHH(iDD, HH).intNum(1)).CRLT.intL
									Else
										LL1 = InTeach(TT).DDHH(iDD, HH).intNum(1)
										For LL2 = 1 To Sentaku(LL1).intCRLTMAX
											If Sentaku(LL1).CRLT(LL2).intT = TT Then
												j = Sentaku(LL1).CRLT(LL2).intL
												Exit For
											End If
										Next
									End If
									If Lesson(j).intNOCount = 1 Then
										nkam = nkam + 1
										If HH <= gintHiruyasumi OrElse HH <= 4 AndAlso gintHiruyasumi <= 0 Then
											nkamGOZEN = nkamGOZEN + 1
										End If
									End If
								End If
							ElseIf InTeach(TT).DDHH(iDD, HH).intNum(0) = 0 AndAlso INM(iDD)(HH).Contains(62) Then
								nkam = nkam + 1
								If HH <= gintHiruyasumi OrElse HH <= 4 AndAlso gintHiruyasumi <= 0 Then
									nkamGOZEN = nkamGOZEN + 1
								End If
							ElseIf TENAOSI.TeachTeNaMode = 2 AndAlso INM(iDD)(HH).Contains(62) Then
								nkam = nkam + 1
								If HH <= gintHiruyasumi OrElse HH <= 4 AndAlso gintHiruyasumi <= 0 Then
									nkamGOZEN = nkamGOZEN + 1
								End If
							End If
						End If
					Next


					' The minimum is gintOPT1JKN, or the teacher's optNJKN when that is positive.
					' With fewer free periods than the minimum, 35 is added only if the start
					' already holds 20, 21, 22, 24, 25, 27 or 33. Example: a minimum of 2 and one
					' free period give 1 <= 1.
					If gintOPT1JKN > 0 AndAlso Teach(TT).opt1JKN = 0 AndAlso Not (Teach(TT).optNJKN > 0) Then

						If nkam <= gintOPT1JKN - 1 Then
							If INM(iDD)(HHs) Is Nothing OrElse INM(iDD)(HHs).Contains(20) OrElse INM(iDD)(HHs).Contains(21) _
								OrElse INM(iDD)(HHs).Contains(22) OrElse INM(iDD)(HHs).Contains(24) OrElse INM(iDD)(HHs).Contains(25) OrElse INM(iDD)(HHs).Contains(27) OrElse INM(iDD)(HHs).Contains(33) Then
								INM(iDD)(HHs).Add(35)
							End If
						End If

					ElseIf Teach(TT).optNJKN > 0 Then
						If nkam <= Teach(TT).optNJKN - 1 Then
							If INM(iDD)(HHs) Is Nothing OrElse INM(iDD)(HHs).Contains(20) OrElse INM(iDD)(HHs).Contains(21) _
								OrElse INM(iDD)(HHs).Contains(22) OrElse INM(iDD)(HHs).Contains(24) OrElse INM(iDD)(HHs).Contains(25) OrElse INM(iDD)(HHs).Contains(27) OrElse INM(iDD)(HHs).Contains(33) Then
								INM(iDD)(HHs).Add(35)
							End If
						End If

					End If


					' With gintOPTGOZEN on, a day with no free morning period gives 35 whatever
					' the other codes, unless the teacher's opt1JKN is positive.
					If gintOPTGOZEN > 0 Then
						If nkamGOZEN = 0 AndAlso gintOPT1JKN > 0 AndAlso Not (Teach(TT).opt1JKN > 0) Then
							INM(iDD)(HHs).Add(35)
						End If
					End If
				End If
			End If

			' With optONAJ 1, a start gets 39 when the teacher already teaches class CC elsewhere
			' on iDD with a lesson whose intNOCount is not 1. 62 cells are skipped unless
			' TenaLEVEL exceeds 1.
			If Teach(TT).optONAJ = 1 AndAlso Lesson(LL).intNOCount = 0 Then
				For HH = 1 To gintHour
					If HH <> HHs Then
						If InTeach(TT).DDHH(iDD, HH).intNum(0) > 0 AndAlso (Not INM(iDD)(HH).Contains(62) OrElse TENAOSI.TenaLEVEL > 1) Then ' 連結授業の場合
							If InTeach2(TT).DDHH(iDD, HH).intHOPT(1) < 29 Then
								If CC = JUGYO(InTeach(TT).DDHH(iDD, HH).intNum(1)).CRLT.intC AndAlso Lesson(JUGYO(InTeach(TT).DDHH(iDD, HH).intNum(1)).CRLT.intL).intNOCount <> 1 Then
									INM(iDD)(HHs).Add(39)
								End If
							Else
								LL1 = InTeach(TT).DDHH(iDD, HH).intNum(1)
								For LL2 = 1 To Sentaku(LL1).intCRLTMAX
									If Sentaku(LL1).CRLT(LL2).intT = TT Then
										If CC = Sentaku(LL1).CRLT(LL2).intC AndAlso Lesson(Sentaku(LL1).CRLT(LL2).intL).intNOCount <> 1 Then
											INM(iDD)(HHs).Add(39)
											Exit For
										End If
									End If
								Next
							End If
						End If
					End If
				Next

			End If

			' Repeats the lesson and teacher option test for the start period itself, because the
			' walk can stop with 99 before reaching that test. The lesson code takes precedence
			' over the teacher code.
			If Lesson(LL).iOPT.iNM(iDD, HHs) > 89 Then
				INM(iDD)(HHs).Add(11)
			ElseIf Teach(TT).iOPT.iNM(iDD, HHs) > 89 Then
				INM(iDD)(HHs).Add(10)
				'                 教－１－２　出勤ではないコマが含まれている場合
			End If

		Next

	End Sub

End Module
