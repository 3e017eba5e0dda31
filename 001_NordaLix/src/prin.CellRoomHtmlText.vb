' Builds an HTML fragment that lists the room names for a sequence of lessons, for printing in a
' timetable cell. fstrJSRH walks the entries of InNK in order. Each entry takes its rooms either
' from the marked CRLT slots of a Sentaku record or from the single room of a JUGYO record. A room
' is appended only when its name differs from the last one written or the source kind has changed.
' It is wrapped in a font colour tag when gintRColorFlg is 1. Module-level settings such as
' gintSenflg, gintprnRYAKU and gintSenClsflg pick which room-name field is used and how it is
' joined.
Option Strict Off
Option Explicit On

Partial Module prin

	''' <summary>
	''' Returns the concatenated room text for entries 1..InNK.intNum(0). cntT and cntFLG are only
	''' read, and only in the group branch, to filter slots. If intNum(0) is zero or negative, the
	''' loop does not run and the result is "".
	''' </summary>
	Public Function fstrJSRH(ByRef InNK As 定義.tblINDH, ByRef InNK2 As 定義.tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

		' ２－１）時限・時間帯のプリント開始
		Dim intTjgn As Integer
		'部屋名　文字列
		Dim strJK As String
		' Slot index chosen by cntFLG in the group branch and compared with cntT; it starts each
		' slot at -1.
		Dim OstrMoji As Integer
		' One-based character position inside a slot's jFlg string; the character there must be
		' "○" for the slot to count for this entry.
		Dim OintS As Integer

		' Separator worked out once by fstrSepa from the first pair of differing names in the
		' abbreviated mode. It is never reset during the call, so later rooms all reuse it.
		Dim strTK As String
		' Text piece for one room in the abbreviated mode; it is emptied when the room was already
		' listed for this lesson.
		Dim strStatic As String

		Dim ii As Integer
		Dim jj As Integer
		Dim iii As Integer
		' Sentaku index of the last lesson expanded. A later entry with the same index is skipped
		' entirely, even if JUGYO entries came in between, because only the Sentaku branch updates
		' it.
		Dim OJJ As Integer
		Dim jjj As Integer
		Dim intFLG As Integer
		' Source of the last output: 0 at start, 1 after a Sentaku slot was written, 2 after a
		' JUGYO entry was handled. A change of source forces the next room to be written even when
		' its name equals strJK.
		Dim atok As Integer

		OJJ = 0
		atok = 0

		fstrJSRH = ""
		strJK = ""
		strStatic = ""
		strTK = ""

		For ii = 1 To InNK.intNum(0)
			If ii > 1 Then
				' Trim drops the leading space that the first appended piece carries, then one
				' space separates entries; for example " A" becomes "A " before the second entry.
				fstrJSRH = Trim(fstrJSRH) & " "
			End If

			'クラス
			intTjgn = InNK.intNum(ii)
			' Values above 29 route the entry to the Sentaku slot list; anything else uses the
			' single JUGYO room.
			intFLG = InNK2.intHOPT(ii)
			'グループ番号
			iii = InNK2.intJnum(ii)

			OintS = InNK.intKnum(ii)

			' Each Sentaku lesson is expanded once, on its first occurrence in a run, since every
			' marked slot of the lesson is emitted together.
			If intFLG > 29 Then
				' ２－１）同一授業か？

				If intTjgn <> OJJ Then
					' 違う授業（時限・時間帯）に移った
					OJJ = intTjgn

					' ２－１－１）プリント作成

					Select Case gintSenflg
						' With gintSenflg 1, every marked slot of the lesson is listed; any other
						' value falls to the group filter below.
						Case 1
							' ２－１－１）授業（時間帯）の選択　ＯＮ
							' ２－１－１－１）出力方法選択
							Select Case gintprnRYAKU
								' gintprnRYAKU picks the name field: 0 uses strName, 1 uses
								' strName1, 2 uses strName2. The three cases are otherwise
								' identical.
								Case 0
									'　出力方法は　時間帯で行う
									If gintSenClsflg = 0 Then
										' Full form: each marked slot adds " name" passed through
										' fstrMoji with intLetters, skipping a slot whose trimmed
										' name equals the previous one.
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
												' Only consecutive repeats are suppressed. Rooms A,
												' A, B give " A B", while A, B, A give " A B A".
												If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName) Or atok = 2 Then
													'(1) # 部屋 を表示
													If gintRColorFlg = 1 Then
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, intLetters, 1)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, intLetters, 1))
													End If
													strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName)
													atok = 1
												End If
											End If
										Next jjj
									Else
										' Abbreviated form: the first room is written in full via
										' fstrMoji with gintLetters, and later rooms are shortened
										' by fstrHead against the shared separator strTK.
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" And (strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName) Or atok = 2) Then
												' The separator can only be set once a previous name
												' exists, so the very first room never triggers
												' fstrSepa.
												If strTK = "" And strJK <> "" Then strTK = fstrSepa(strJK, Room(Sentaku(intTjgn).CRLT(jjj).intR).strName)
												' Empty only before anything has been appended in
												' the whole call, because entries after the first
												' always leave at least a trailing space.
												If fstrJSRH = "" Then
													strStatic = fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, gintLetters, 1)
												Else
													strStatic = fstrHead(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, strTK)
													' If the same room index already appeared in an
													' earlier marked slot of this lesson, strStatic is cleared
													' so the room text is not repeated. strJK and atok
													' are still updated.
													For jj = 1 To jjj - 1
														If Sentaku(intTjgn).CRLT(jjj).intR = Sentaku(intTjgn).CRLT(jj).intR And Mid(Sentaku(intTjgn).CRLT(jj).jFlg, OintS, 1) = "○" Then
															strStatic = ""
															Exit For
														End If
													Next jj
												End If
												atok = 1
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName)
												If gintRColorFlg = 1 Then
													' When the shortened text starts with "、", that mark
													' is placed outside the font tag so only the room
													' name is coloured.
													If Left(strStatic, 1) = "、" Then
														fstrJSRH = fstrJSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(Mid(strStatic, 2)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(strStatic) & "</font>"
													End If
												Else
													' Without colour, pieces are joined with no space,
													' relying on whatever prefix fstrHead returned.
													fstrJSRH = fstrJSRH & Trim(strStatic)
												End If
											End If
										Next jjj
									End If
								' Same logic as the strName case, driven by strName1, including
								' the duplicate-slot clearing.
								Case 1
									'　出力方法は　講座略名１で行う
									If gintSenClsflg = 0 Then
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
												If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1) Or atok = 2 Then
													'(1) # 部屋 を表示
													If gintRColorFlg = 1 Then
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, intLetters, 1)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, intLetters, 1))
													End If
													strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1)
													atok = 1
												End If
											End If
										Next jjj
									Else
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" And (strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1) Or atok = 2) Then
												If strTK = "" And strJK <> "" Then strTK = fstrSepa(strJK, Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1)
												If fstrJSRH = "" Then
													strStatic = fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, gintLetters, 1)
												Else
													strStatic = fstrHead(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, strTK)
													For jj = 1 To jjj - 1
														If Sentaku(intTjgn).CRLT(jjj).intR = Sentaku(intTjgn).CRLT(jj).intR And Mid(Sentaku(intTjgn).CRLT(jj).jFlg, OintS, 1) = "○" Then
															strStatic = ""
															Exit For
														End If
													Next jj
												End If
												atok = 1
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1)
												If gintRColorFlg = 1 Then
													If Left(strStatic, 1) = "、" Then
														fstrJSRH = fstrJSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(Mid(strStatic, 2)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(strStatic) & "</font>"
													End If
												Else
													fstrJSRH = fstrJSRH & Trim(strStatic)
												End If
											End If
										Next jjj
									End If
								' Same logic again using strName2.
								Case 2
									'　出力方法は　講座略名２で行う
									If gintSenClsflg = 0 Then
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
												If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2) Or atok = 2 Then
													'(1) # 部屋 を表示
													If gintRColorFlg = 1 Then
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, intLetters, 1)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, intLetters, 1))
													End If
													strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2)
													atok = 1
												End If
											End If
										Next jjj
									Else
										For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
											If Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" And (strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2) Or atok = 2) Then
												If strTK = "" And strJK <> "" Then strTK = fstrSepa(strJK, Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2)
												If fstrJSRH = "" Then
													strStatic = fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, gintLetters, 1)
												Else
													strStatic = fstrHead(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, strTK)
													For jj = 1 To jjj - 1
														If Sentaku(intTjgn).CRLT(jjj).intR = Sentaku(intTjgn).CRLT(jj).intR And Mid(Sentaku(intTjgn).CRLT(jj).jFlg, OintS, 1) = "○" Then
															strStatic = ""
															Exit For
														End If
													Next jj
												End If
												atok = 1
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2)
												If gintRColorFlg = 1 Then
													If Left(strStatic, 1) = "、" Then
														fstrJSRH = fstrJSRH & "、 <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(Mid(strStatic, 2)) & "</font>"
													Else
														fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(strStatic) & "</font>"
													End If
												Else
													fstrJSRH = fstrJSRH & Trim(strStatic)
												End If
											End If
										Next jjj
									End If
							End Select
						' Group filter: only slots whose index selected by cntFLG equals cntT are
						' listed. For example, with cntFLG 2 and cntT 5, only marked slots whose
						' room index is 5 qualify.
						Case Else
							'２－１）授業の選択　ＯＦＦ

							'２－１－２）グループのプリント作成

							For jjj = 1 To Sentaku(intTjgn).intCRLTMAX
								OstrMoji = -1
								' 1 compares intC, 2 intR, 3 intL, 4 intT; any other cntFLG leaves
								' -1, so only a cntT of -1 could match.
								Select Case cntFLG
									Case 1
										OstrMoji = Sentaku(intTjgn).CRLT(jjj).intC
									Case 2
										OstrMoji = Sentaku(intTjgn).CRLT(jjj).intR
									Case 3
										OstrMoji = Sentaku(intTjgn).CRLT(jjj).intL
									Case 4
										OstrMoji = Sentaku(intTjgn).CRLT(jjj).intT
								End Select

								Select Case gintprnRYAKU
									Case 0
										' Both the cntT match and the "○" mark at OintS are
										' required; name de-duplication then works as in the full
										' form.
										If OstrMoji = cntT And Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
											If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName) Or atok = 2 Then
												' 同一の表記ですか ●

												'(1) # 部屋 を表示
												If gintRColorFlg = 1 Then
													fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, intLetters, 1)) & "</font>"
												Else
													fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName, intLetters, 1))
												End If
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName)
												atok = 1
											End If
										End If
									Case 1
										If OstrMoji = cntT And Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
											If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1) Or atok = 2 Then
												' 同一の表記ですか ●

												'(1) # 部屋 を表示
												If gintRColorFlg = 1 Then
													fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, intLetters, 1)) & "</font>"
												Else
													fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1, intLetters, 1))
												End If
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName1)
												atok = 1
											End If
										End If
									Case 2
										If OstrMoji = cntT And Mid(Sentaku(intTjgn).CRLT(jjj).jFlg, OintS, 1) = "○" Then
											If strJK <> Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2) Or atok = 2 Then
												' 同一の表記ですか ●

												'(1) # 部屋 を表示
												If gintRColorFlg = 1 Then
													fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(Sentaku(intTjgn).CRLT(jjj).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, intLetters, 1)) & "</font>"
												Else
													fstrJSRH = fstrJSRH & " " & Trim(fstrMoji(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2, intLetters, 1))
												End If
												strJK = Trim(Room(Sentaku(intTjgn).CRLT(jjj).intR).strName2)
												atok = 1
											End If
										End If
								End Select
							Next jjj
					End Select
				End If
			Else
				' ２－２）同一のグループに属する授業ですか　●（違うクラス）

				Select Case gintprnRYAKU
					' JUGYO entry: a single room taken from JUGYO(intTjgn).CRLT.intR, with the
					' name field chosen by gintprnRYAKU as above.
					Case 0
						'(1) # 部屋
						If Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName) <> strJK Or atok = 1 Then
							If gintRColorFlg = 1 Then
								' Unlike the Sentaku branch, the fstrMoji result is appended
								' without Trim, so any padding it returns stays inside the text.
								fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName, intLetters, 1) & "</font>"
							Else
								fstrJSRH = fstrJSRH & " " & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName, intLetters, 1)
							End If
							strJK = Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName)
						End If
					Case 1
						'出力方法は　講座略名１を出力する
						'(1) # 部屋
						If Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName1) <> strJK Or atok = 1 Then
							If gintRColorFlg = 1 Then
								fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName1, intLetters, 1) & "</font>"
							Else
								fstrJSRH = fstrJSRH & " " & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName1, intLetters, 1)
							End If
							strJK = Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName1)
						End If
					Case 2
						'出力方法は　講座略名２を出力する
						'(1) # 部屋
						If Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName2) <> strJK Or atok = 1 Then
							If gintRColorFlg = 1 Then
								fstrJSRH = fstrJSRH & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName2, intLetters, 1) & "</font>"
							Else
								fstrJSRH = fstrJSRH & " " & fstrMoji(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName2, intLetters, 1)
							End If
							strJK = Trim(Room(JUGYO(InNK.intNum(ii)).CRLT.intR).strName2)
						End If
				End Select
				' Set whether or not a room was written, so the next Sentaku slot is always
				' emitted even if its name matches strJK.
				atok = 2
			End If
		Next ii
	End Function
End Module
