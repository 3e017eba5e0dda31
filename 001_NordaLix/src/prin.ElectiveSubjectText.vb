' Builds the subject-name text for one cell by joining names from the global Sentaku group rows or
' JUGYO entries, using the cell's indices held in a tblINDH (and, for the multi-entry forms, a
' tblINDH2). A row counts only when its jFlg string has "○" at the cell's position, and unless
' gintSenflg is 1 it must also carry a class, room, lesson or teacher id equal to cntT, with
' cntFLG choosing which id. fstrSS and fstrJJSS return plain space-separated names, while fstrSSH
' and fstrJJSSH wrap each name in an HTML font tag coloured per gintJColorFlg. fstrSS and fstrSSH
' read only the first entry of the cell, whereas fstrJJSS and fstrJJSSH walk every entry. All of
' them share the globals gintprnRYAKU, gintSenflg, intLetters and sPH, and pass each name through
' fstrMoji before appending it.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module prin
	
	'''' <summary>
	'''' 科目一覧用の文字列を作成する関数（ｘｘ制約時）
	'''' </summary>
	'''' <param name="InNK">tblINDH
	'''' </param>
	'''' <returns>科目一覧用の文字列（「数学 漢文」）</returns>
	'''' <remarks>講座名が１つの時、科目名を返す。</remarks>
	Public Function fstrSS(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim strSS As String
		Dim i As Integer
		Dim intDH As Integer
		Dim intDH_K As Integer
		Dim intI_Str As Integer

		' Only the first entry of InNK is used: intNum(1) picks the Sentaku group, and intKnum(1)
		' is the character position in each row's jFlg that must hold "○" for the row to count.
		intDH = InNK.intNum(1)
		intDH_K = InNK.intKnum(1)
		' strSS is seeded with sPH so that comparing against it later shows whether anything was
		' appended; the first name is then added with no leading space and later ones after a
		' single space.
		strSS = sPH
		Dim jName As String = ""
		Dim jName1 As String = ""
		Dim jName2 As String = ""
		
		'↓ 2014/06/02---------------------------
		If gintSenflg = 1 Then
			Select Case gintprnRYAKU
				Case 0, 1, 2
					For i = 1 To Sentaku(intDH).intCRLTMAX
						If Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							' jName holds the last name appended, so only consecutive repeats are
							' dropped: rows named A, A, B, A give "A B A".
							If jName <> VB.Trim(Sentaku(intDH).JName(i)) Then
								If strSS <> sPH Then
									strSS = strSS & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1))
								Else
									strSS = strSS & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1))
								End If
								jName = VB.Trim(Sentaku(intDH).JName(i))
							End If
						End If
					Next 
			End Select
			'このまま
		Else
			'FOR intDHの数だけまわす
			For i = 1 To Sentaku(intDH).intCRLTMAX
				' -1 stays when cntFLG is not 1 to 4, so no row then matches unless cntT is also
				' -1.
				intI_Str = - 1
				' cntFLG selects which id of the row is compared with cntT; for example, cntFLG =
				' 4 and cntT = 7 keep only rows whose intT is 7.
				Select Case cntFLG
					Case 1 '学級
						intI_Str = Sentaku(intDH).CRLT(i).intC
					Case 2 '教室
						intI_Str = Sentaku(intDH).CRLT(i).intR
					Case 3 '講座
						intI_Str = Sentaku(intDH).CRLT(i).intL
					Case 4 '教師
						intI_Str = Sentaku(intDH).CRLT(i).intT
				End Select
				
				
				' gintprnRYAKU picks the name column (0 reads JName, 1 JName1, 2 JName2), and the
				' repeat check compares against the same column that is appended.
				Select Case gintprnRYAKU
					Case 0 '正式
						'漢文に講座があるか？ Yes
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName(i)) Then
								If strSS <> sPH Then
									'２回目以降
									strSS = strSS & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1))
								Else
									'１回目
									strSS = strSS & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1))
								End If
								jName = VB.Trim(Sentaku(intDH).JName(i))
							End If
						End If
					Case 1 '略称０
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName1(i)) Then
								If strSS <> sPH Then
									strSS = strSS & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName1(i), intLetters, 1))
								Else
									strSS = strSS & VB.Trim(fstrMoji(Sentaku(intDH).JName1(i), intLetters, 1))
								End If
								jName = VB.Trim(Sentaku(intDH).JName1(i))
							End If
						End If
					Case 2 '略称１
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName2(i)) Then
								If strSS <> sPH Then
									strSS = strSS & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName2(i), intLetters, 1))
								Else
									strSS = strSS & VB.Trim(fstrMoji(Sentaku(intDH).JName2(i), intLetters, 1))
								End If
								jName = VB.Trim(Sentaku(intDH).JName2(i))
							End If
						End If
				End Select
			Next 
		End If
		'↑ 2014/06/02---------------------------
		If strSS = sPH Then
			fstrSS = ""
		Else
			fstrSS = strSS
		End If
	End Function
	
	
	'''' <summary>
	'''' 科目一覧用の文字列を作成する関数（ｘｘ制約時）
	'''' </summary>
	'''' <param name="InNK">tblINDH
	'''' </param>
	'''' <returns>科目一覧用の文字列（「数学 漢文」）</returns>
	'''' <remarks>講座名が１つの時、科目名を返す。</remarks>
	Public Function fstrSSH(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim strSS As String
		Dim i As Integer
		Dim intDH, intDH_K As Integer
		Dim intI_Str As Integer
		
		intDH = InNK.intNum(1)
		intDH_K = InNK.intKnum(1)
		' Unlike fstrSS there is no seed: the result is a run of fragments of the form " <font
		' color=C> name</font>", so it starts with a space and is empty when no row qualifies.
		strSS = ""
		Dim jName As String = ""
		Dim jName1 As String = ""
		Dim jName2 As String = ""
		Dim jClr As String
		Dim EndFont As String
		
		EndFont = "</font>"
		'↓ 2014/06/02---------------------------
		If gintSenflg = 1 Then
			Select Case gintprnRYAKU
				Case 0, 1, 2
					For i = 1 To Sentaku(intDH).intCRLTMAX
						If Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							' gintJColorFlg chooses the colour source for the row: 0 passes 0 to
							' fstrRGBbColor, while 1 to 4 use lngColor of the row's class, room,
							' lesson or teacher record.
							Select Case gintJColorFlg
								Case 0
									jClr = " <font color=" & fstrRGBbColor(0) & ">"
								Case 1
									jClr = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intDH).CRLT(i).intC).lngColor) & ">"
								Case 2
									jClr = " <font color=" & fstrRGBbColor(Room(Sentaku(intDH).CRLT(i).intR).lngColor) & ">"
								Case 3
									jClr = " <font color=" & fstrRGBbColor(Lesson(Sentaku(intDH).CRLT(i).intL).lngColor) & ">"
								Case 4
									jClr = " <font color=" & fstrRGBbColor(Teach(Sentaku(intDH).CRLT(i).intT).lngColor) & ">"
							End Select
							
							If jName <> VB.Trim(Sentaku(intDH).JName(i)) Then
								' The colour is chosen for every flagged row but is emitted only
								' when the name differs from the previous one, so a skipped repeat
								' leaves no tag.
								strSS = strSS & jClr & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1)) & EndFont
								jName = VB.Trim(Sentaku(intDH).JName(i))
							End If
						End If
					Next 
			End Select
			'このまま
		Else
			'FOR intDHの数だけまわす
			For i = 1 To Sentaku(intDH).intCRLTMAX
				intI_Str = - 1
				Select Case cntFLG
					Case 1 '学級
						intI_Str = Sentaku(intDH).CRLT(i).intC
					Case 2 '教室
						intI_Str = Sentaku(intDH).CRLT(i).intR
					Case 3 '講座
						intI_Str = Sentaku(intDH).CRLT(i).intL
					Case 4 '教師
						intI_Str = Sentaku(intDH).CRLT(i).intT
				End Select
				
				' The colour is computed before the cntT filter, for every row, including rows
				' that are then not appended.
				Select Case gintJColorFlg
					Case 0
						jClr = " <font color=" & fstrRGBbColor(0) & ">"
					Case 1
						jClr = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(intDH).CRLT(i).intC).lngColor) & ">"
					Case 2
						jClr = " <font color=" & fstrRGBbColor(Room(Sentaku(intDH).CRLT(i).intR).lngColor) & ">"
					Case 3
						jClr = " <font color=" & fstrRGBbColor(Lesson(Sentaku(intDH).CRLT(i).intL).lngColor) & ">"
					Case 4
						jClr = " <font color=" & fstrRGBbColor(Teach(Sentaku(intDH).CRLT(i).intT).lngColor) & ">"
				End Select
				
				' Same filter and name-column choice as in fstrSS, but each match adds its own
				' font tag and leading space instead of a separator.
				Select Case gintprnRYAKU
					Case 0 '正式
						'漢文に講座があるか？ Yes
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName(i)) Then
								strSS = strSS & jClr & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName(i), intLetters, 1)) & EndFont
								jName = VB.Trim(Sentaku(intDH).JName(i))
							End If
						End If
					Case 1 '略称０
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName1(i)) Then
								strSS = strSS & jClr & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName1(i), intLetters, 1)) & EndFont
								jName = VB.Trim(Sentaku(intDH).JName1(i))
							End If
						End If
					Case 2 '略称１
						If intI_Str = cntT And Mid(Sentaku(intDH).CRLT(i).jFlg, intDH_K, 1) = "○" Then
							If jName <> VB.Trim(Sentaku(intDH).JName2(i)) Then
								strSS = strSS & jClr & " " & VB.Trim(fstrMoji(Sentaku(intDH).JName2(i), intLetters, 1)) & EndFont
								jName = VB.Trim(Sentaku(intDH).JName2(i))
							End If
						End If
				End Select
				
			Next 
		End If
		'↑ 2014/06/02---------------------------
		fstrSSH = strSS
	End Function
	
	
	'''' <summary>
	'''' 科目一覧用の文字列を作成する関数
	'''' </summary>
	'''' <param name="InNK">tblINDH
	'''' </param>
	'''' <returns>科目一覧用の文字列（「数学 漢文」）</returns>
	'''' <remarks>講座名が１つの時、科目名を返す。</remarks>
	Public Function fstrJJSS(ByRef InNK As tblINDH, ByRef InNK2 As tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim sKamoku As String = ""
		Dim jName As String = ""
		Dim i, j As Integer, x As Integer
		Dim jName1 As String = ""
		Dim jName2 As String = ""
		Dim tmpK As Integer
		Dim tmpP As Integer
		Dim tmpSU_O As Integer
		Dim tmpSU_N As Integer
		Dim KAMOKUcnt As Integer 'STR共通項目の有無
		
		' Unlike the single-entry functions, this walks all InNK.intNum(0) entries of the cell,
		' and jName and tmpK carry over from one entry to the next.
		tmpK = 0
		KAMOKUcnt = 0
		'↓ 2014/06/02---------------------------
		For x = 1 To InNK.intNum(0)
			' For each entry after the first, trailing spaces are trimmed and one space is added
			' as a separator, and each name appended below adds its own leading space as well.
			If x > 1 Then
				sKamoku = VB.Trim(sKamoku) & " "
			End If
			' j is the group or lesson index, i is the jFlg position, and InNK2.intHOPT(x) decides
			' which of the two paths the entry takes.
			j = InNK.intNum(x)
			tmpSU_O = InNK2.intHOPT(x)
			tmpP = InNK2.intJnum(x)
			i = InNK.intKnum(x)
			'↑ 2014/06/02---------------------------
			'START 2004/02/26
			If tmpSU_O > 29 Then
				' Consecutive entries in the same group are expanded once, because tmpK remembers
				' the last group: groups 5, 5, 8 expand 5 and then 8.
				If j <> tmpK Then
					' tmpK must be set here because the For loops below reuse j as their counter
					' and overwrite the group index.
					tmpK = j
					If gintSenflg = 1 Then
						'↑ 2014/06/02---------------------------
						Select Case gintprnRYAKU
							Case 0, 1, 2
								For j = 1 To Sentaku(tmpK).intCRLTMAX
									If Mid(Sentaku(tmpK).CRLT(j).jFlg, i, 1) = "○" Then
										If jName <> VB.Trim(Sentaku(tmpK).JName(j)) Then
											sKamoku = sKamoku & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName(j), intLetters, 1))
											jName = VB.Trim(Sentaku(tmpK).JName(j))
											KAMOKUcnt = 1
										End If
									End If
								Next 
						End Select
					Else
						'FOR tmpKの数だけまわす
						'↓ 2014/06/02---------------------------
						For j = 1 To Sentaku(tmpK).intCRLTMAX
							' Same cntFLG-to-id choice as in fstrSS, where -1 matches nothing
							' unless cntT is -1.
							tmpSU_N = -1
							Select Case cntFLG
								Case 1 '学級
									tmpSU_N = Sentaku(tmpK).CRLT(j).intC
								Case 2 '教室
									tmpSU_N = Sentaku(tmpK).CRLT(j).intR
								Case 3 '講座
									tmpSU_N = Sentaku(tmpK).CRLT(j).intL
								Case 4 '教師
									tmpSU_N = Sentaku(tmpK).CRLT(j).intT
							End Select
							' All three gintprnRYAKU values read JName on this path.
							Select Case gintprnRYAKU
								Case 0, 1, 2
									'漢文に講座があるか？ Yes
									If tmpSU_N = cntT And Mid(Sentaku(tmpK).CRLT(j).jFlg, i, 1) = "○" Then
										If jName <> VB.Trim(Sentaku(tmpK).JName(j)) Then
											sKamoku = sKamoku & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName(j), intLetters, 1))
											jName = VB.Trim(Sentaku(tmpK).JName(j))
											KAMOKUcnt = 1
										End If
									End If
							End Select
						Next 
					End If
				End If
			Else
				Select Case gintprnRYAKU
					Case 0, 1, 2
						' jName is shared with the group path and across entries, so a name equal
						' to the last one appended anywhere in the cell is skipped; unlike the
						' group path, the fstrMoji result is appended without trimming.
						If Trim(JUGYO(InNK.intNum(x)).strName) <> jName Then
							sKamoku = sKamoku & " " & fstrMoji(JUGYO(InNK.intNum(x)).strName, intLetters, 1)
							jName = Trim(JUGYO(InNK.intNum(x)).strName)
						End If
				End Select
				KAMOKUcnt = 2
				'END 2004/02/26
			End If
			'↓ 2014/06/02---------------------------
		Next 
		
		' Nothing trims the finished text, so a non-empty result begins with a space.
		fstrJJSS = sKamoku
		'↑ 2014/06/02---------------------------
	End Function
	
	
	'''' <summary>
	'''' 科目一覧用の文字列を作成する関数
	'''' </summary>
	'''' <param name="InNK">tblINDH
	'''' </param>
	'''' <returns>科目一覧用の文字列（「数学 漢文」）</returns>
	'''' <remarks>講座名が１つの時、科目名を返す。</remarks>
	Public Function fstrJJSSH(ByRef InNK As tblINDH, ByRef InNK2 As tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim sKamoku As String = ""
		Dim jName As String = ""
		Dim i, j As Integer, x As Integer
		Dim jName1 As String = ""
		Dim jName2 As String = ""
		Dim tmpK As Integer
		Dim tmpP As Integer
		Dim tmpSU_O As Integer
		Dim tmpSU_N As Integer
		Dim KAMOKUcnt As Integer 'STR共通項目の有無
		Dim jClr As String
		Dim EndFont As String
		tmpK = 0
		KAMOKUcnt = 0
		' Same walk as fstrJJSS, but each appended name is wrapped in a font tag coloured
		' according to gintJColorFlg.
		EndFont = "</font>"
		
		'↓ 2014/06/02---------------------------
		For x = 1 To InNK.intNum(0)
			If x > 1 Then
				sKamoku = VB.Trim(sKamoku) & " "
			End If
			j = InNK.intNum(x)
			tmpSU_O = InNK2.intHOPT(x)
			tmpP = InNK2.intJnum(x)
			i = InNK.intKnum(x)
			'↑ 2014/06/02---------------------------
			
			'START 2004/02/26
			If tmpSU_O > 29 Then
				If j <> tmpK Then
					tmpK = j
					' Here, unlike fstrJJSS, gintprnRYAKU selects JName, JName1 or JName2 for
					' flagged rows, and a value outside 0 to 2 appends nothing.
					If gintSenflg = 1 Then
						'↑ 2014/06/02---------------------------
						For j = 1 To Sentaku(tmpK).intCRLTMAX
							If Mid(Sentaku(tmpK).CRLT(j).jFlg, i, 1) = "○" Then
								Select Case gintJColorFlg
									Case 0
										jClr = " <font color=" & fstrRGBbColor(0) & ">"
									Case 1
										jClr = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(tmpK).CRLT(j).intC).lngColor) & ">"
									Case 2
										jClr = " <font color=" & fstrRGBbColor(Room(Sentaku(tmpK).CRLT(j).intR).lngColor) & ">"
									Case 3
										jClr = " <font color=" & fstrRGBbColor(Lesson(Sentaku(tmpK).CRLT(j).intL).lngColor) & ">"
									Case 4
										jClr = " <font color=" & fstrRGBbColor(Teach(Sentaku(tmpK).CRLT(j).intT).lngColor) & ">"
								End Select
								Select Case gintprnRYAKU
									Case 0 '正式
										If jName <> VB.Trim(Sentaku(tmpK).JName(j)) Then
											sKamoku = sKamoku & jClr & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName(j), intLetters, 1)) & EndFont
											jName = VB.Trim(Sentaku(tmpK).JName(j))
											KAMOKUcnt = 1
										End If
									Case 1 '略称０
										If jName <> VB.Trim(Sentaku(tmpK).JName1(j)) Then
											sKamoku = sKamoku & jClr & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName1(j), intLetters, 1)) & EndFont
											jName = VB.Trim(Sentaku(tmpK).JName1(j))
											KAMOKUcnt = 1
										End If
									Case 2 '略称２
										If jName <> VB.Trim(Sentaku(tmpK).JName2(j)) Then
											sKamoku = sKamoku & jClr & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName2(j), intLetters, 1)) & EndFont
											jName = VB.Trim(Sentaku(tmpK).JName2(j))
											KAMOKUcnt = 1
										End If
								End Select
							End If
						Next 
					Else
						'FOR tmpKの数だけまわす
						'↓ 2014/06/02---------------------------
						For j = 1 To Sentaku(tmpK).intCRLTMAX
							tmpSU_N = -1
							Select Case cntFLG
								Case 1 '学級
									tmpSU_N = Sentaku(tmpK).CRLT(j).intC
								Case 2 '教室
									tmpSU_N = Sentaku(tmpK).CRLT(j).intR
								Case 3 '講座
									tmpSU_N = Sentaku(tmpK).CRLT(j).intL
								Case 4 '教師
									tmpSU_N = Sentaku(tmpK).CRLT(j).intT
							End Select
							Select Case gintJColorFlg
								Case 0
									jClr = " <font color=" & fstrRGBbColor(0) & ">"
								Case 1
									jClr = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(tmpK).CRLT(j).intC).lngColor) & ">"
								Case 2
									jClr = " <font color=" & fstrRGBbColor(Room(Sentaku(tmpK).CRLT(j).intR).lngColor) & ">"
								Case 3
									jClr = " <font color=" & fstrRGBbColor(Lesson(Sentaku(tmpK).CRLT(j).intL).lngColor) & ">"
								Case 4
									jClr = " <font color=" & fstrRGBbColor(Teach(Sentaku(tmpK).CRLT(j).intT).lngColor) & ">"
							End Select
							
							' On the cntT-filtered path all three gintprnRYAKU values read JName.
							Select Case gintprnRYAKU
								Case 0, 1, 2
									'漢文に講座があるか？ Yes
									If tmpSU_N = cntT And Mid(Sentaku(tmpK).CRLT(j).jFlg, i, 1) = "○" Then
										If jName <> VB.Trim(Sentaku(tmpK).JName(j)) Then
											sKamoku = sKamoku & jClr & " " & VB.Trim(fstrMoji(Sentaku(tmpK).JName(j), intLetters, 1)) & EndFont
											jName = VB.Trim(Sentaku(tmpK).JName(j))
											KAMOKUcnt = 1
										End If
									End If
							End Select
						Next 
					End If
				End If
			Else
				Select Case gintprnRYAKU
					Case 0, 1, 2
						' For a non-group entry the colour comes from the single CRLT record of
						' JUGYO(intNum(x)) rather than from a Sentaku row.
						Select Case gintJColorFlg
							Case 0
								jClr = " <font color=" & fstrRGBbColor(0) & ">"
							Case 1
								jClr = " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.intNum(x)).CRLT.intC).lngColor) & ">"
							Case 2
								jClr = " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.intNum(x)).CRLT.intR).lngColor) & ">"
							Case 3
								jClr = " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.intNum(x)).CRLT.intL).lngColor) & ">"
							Case 4
								jClr = " <font color=" & fstrRGBbColor(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).lngColor) & ">"
						End Select
						
						If Trim(JUGYO(InNK.intNum(x)).strName) <> jName Then
							sKamoku = sKamoku & jClr & " " & fstrMoji(JUGYO(InNK.intNum(x)).strName, intLetters, 1) & EndFont
							jName = Trim(JUGYO(InNK.intNum(x)).strName)
						End If
				End Select
				KAMOKUcnt = 2
				'END 2004/02/26
			End If
			'↓ 2014/06/02---------------------------
		Next 
		
		fstrJJSSH = sKamoku
		'↑ 2014/06/02---------------------------
	End Function
	
	Function fstrST(ByRef InNK As tblINDH, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim jSENCSV As String
		Dim intDH As Integer
		Dim intDH_K As Integer
		
		' Only the first entry of InNK is passed on, and fstrSenCSV receives the group, 1, the
		' jFlg position, cntFLG and cntT in that order.
		intDH = InNK.intNum(1)
		intDH_K = InNK.intKnum(1)
		jSENCSV = sPH
		Dim jName As String = ""
		Dim jName1 As String = ""
		Dim jName2 As String = ""
		
		
		jSENCSV = jSENCSV & fstrSenCSV(intDH, 1, intDH_K, cntFLG, cntT)
		' As in fstrSS, an unchanged sPH seed means fstrSenCSV added nothing, and the function
		' then returns an empty string.
		If jSENCSV = sPH Then
			fstrST = ""
		Else
			fstrST = jSENCSV
		End If
	End Function
	
	
End Module
