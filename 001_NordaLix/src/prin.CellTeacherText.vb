' Builds a space-separated string of names taken from Teach for a list of entries, and offers two
' helpers that find and strip a shared leading prefix. fstrJST walks the entries and takes names
' from either Sentaku groups or JUGYO records. It picks the name field set by gintprnRYAKU and
' cuts each name with fstrMoji to intLetters. fstrSepa returns the leading text two strings share,
' up to and including a hyphen. fstrHead removes such a prefix, adding a leading "、" when nothing
' is shared.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module prin
	
	''' <summary>
	''' The entry count is in InNK.intNum(0), and entries 1 to that count pair InNK with InNK2 by
	''' index. OLD holds the last name appended, so a repeated name is written once. flg records
	''' which branch wrote the last entry (1 Sentaku, 2 JUGYO), so a name is written again when the
	''' branch changes.
	''' </summary>
	Public Function fstrJST(ByRef InNK As tblINDH, ByRef InNK2 As tblINDH2, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim newJST As String
		Dim OLD As String
		Dim i As Integer
		Dim J As Integer
		Dim K As Integer
		Dim x As Integer
		Dim k1 As Integer
		Dim k2 As Integer
		Dim maeH As Integer
		Dim maeP As Integer
		Dim flg As Integer
		newJST = ""
		OLD = ""
		maeH = 0
		maeP = 0
		flg = 0
		For x = 1 To InNK.intNum(0)
			' Between entries, trailing spaces are trimmed and one space is added; each appended
			' name also carries its own leading space.
			If x > 1 Then newJST = VB.Trim(newJST) & " "
			
			K = InNK.intNum(x)
			k1 = InNK2.intHOPT(x)
			k2 = InNK2.intJnum(x)
			J = InNK.intKnum(x)
			
			' An intHOPT above 29 sends the entry to a Sentaku group. Consecutive entries with the
			' same K are handled only once, tracked in maeH.
			If k1 > 29 Then
				
				If K <> maeH Then
					maeH = K
					' With gintSenflg = 1, each CRLT of the group whose jFlg character at position
					' J is "○" contributes a name. Otherwise a CRLT must also have its
					' cntFLG-chosen field equal to cntT.
					If gintSenflg = 1 Then
						Select Case gintprnRYAKU
							Case 0
								For i = 1 To Sentaku(K).intCRLTMAX
									If Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName)
											flg = 1
										End If
									End If
								Next 
							Case 1
								For i = 1 To Sentaku(K).intCRLTMAX
									If Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName1) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName1, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName1)
											flg = 1
										End If
									End If
								Next 
							Case 2
								For i = 1 To Sentaku(K).intCRLTMAX
									If Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName2) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName2, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName2)
											flg = 1
										End If
									End If
								Next 
						End Select
					Else
						For i = 1 To Sentaku(K).intCRLTMAX
							' maeP stays -1 when cntFLG is not 1 to 4, so nothing matches unless
							' cntT is -1. Example: cntFLG = 4 and cntT = 7 keep only CRLT entries
							' whose intT is 7.
							maeP = -1
							Select Case cntFLG
								Case 1
									maeP = Sentaku(K).CRLT(i).intC
								Case 2
									maeP = Sentaku(K).CRLT(i).intR
								Case 3
									maeP = Sentaku(K).CRLT(i).intL
								Case 4
									maeP = Sentaku(K).CRLT(i).intT
							End Select
							
							Select Case gintprnRYAKU
								Case 0
									If maeP = cntT And Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName)
											flg = 1
										End If
									End If
								Case 1
									If maeP = cntT And Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName1) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName1, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName1)
											flg = 1
										End If
									End If
								Case 2
									If maeP = cntT And Mid(Sentaku(K).CRLT(i).jFlg, J, 1) = "○" Then
										If OLD <> VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName2) Or flg = 2 Then
											newJST = newJST & " " & VB.Trim(fstrMoji(Teach(Sentaku(K).CRLT(i).intT).strName2, intLetters, 1))
											OLD = VB.Trim(Teach(Sentaku(K).CRLT(i).intT).strName2)
											flg = 1
										End If
									End If
							End Select
						Next 
					End If
					
				End If
				
			Else
				
				' A JUGYO entry has one CRLT. Its name is skipped only when it equals OLD and the
				' previous entry was not from a Sentaku group.
				Select Case gintprnRYAKU
					Case 0
						If VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName) <> OLD Or flg = 1 Then
							newJST = newJST & " " & fstrMoji(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName, intLetters, 1)
							OLD = VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName)
						End If
					Case 1
						If VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName1) <> OLD Or flg = 1 Then
							newJST = newJST & " " & fstrMoji(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName1, intLetters, 1)
							OLD = VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName1)
						End If
					Case 2
						If VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName2) <> OLD Or flg = 1 Then
							newJST = newJST & " " & fstrMoji(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName2, intLetters, 1)
							OLD = VB.Trim(Teach(JUGYO(InNK.intNum(x)).CRLT.intT).strName2)
						End If
				End Select
				' Marks the last entry as JUGYO, so the next Sentaku entry writes its first name
				' even when it equals OLD.
				flg = 2
				
			End If
			
		Next 
		fstrJST = newJST
		Exit Function
	End Function
	''' <summary>
	''' Compares characters up to the shorter length, keeping the matching run and stopping after a
	''' hyphen (half- or full-width, via Narrow conversion). Example: "1-2A" and "1-3B" give "1-",
	''' and "12" and "13" give "1".
	''' </summary>
	Public Function fstrSepa(ByRef str1 As String, ByRef str2 As String) As String
		Dim newStr As String
		Dim i As Integer
		Dim J As Integer
		newStr = ""
		' With either string empty, the function exits before assigning a result, so it returns
		' Nothing.
		If str1 = "" Or str2 = "" Then Exit Function
		If Len(str1) > Len(str2) Then
			J = Len(str2)
		Else
			J = Len(str1)
		End If
		For i = 1 To J
			If Mid(str1, i, 1) = Mid(str2, i, 1) Then
				newStr = newStr & Mid(str1, i, 1)
				If StrConv(Mid(str1, i, 1), VbStrConv.Narrow) = "-" Then
					Exit For
				End If
			Else
				Exit For
			End If
		Next 
		fstrSepa = newStr
		Exit Function
	End Function
	''' <summary>
	''' Strips the prefix strSP from strIN. Example: strIN "1-2A" with strSP "1-" gives "2A".
	''' </summary>
	Public Function fstrHead(ByRef strIN As String, ByRef strSP As String) As String
		Dim i As Integer
		Dim J As Integer
		If strSP = "" Or strIN = "" Then
			fstrHead = "、" & strIN
			Exit Function
		End If
		' A string shorter than the prefix is returned unchanged.
		If Len(strIN) < Len(strSP) Then
			fstrHead = strIN
			Exit Function
		End If
		J = 0
		For i = 1 To Len(strSP)
			If Mid(strIN, i, 1) <> Mid(strSP, i, 1) Then
				' strSP is ByRef, so the caller's prefix is cut back to the part that matched.
				' Example: strIN "1-2" with strSP "1-3" sets strSP to "1-" and returns "2". strIN
				' "2-1" with strSP "1-" returns "、2-1".
				strSP = Mid(strIN, 1, i - 1)
				If strSP = "" Then
					fstrHead = "、" & Mid(strIN, i)
				Else
					fstrHead = Mid(strIN, i)
				End If
				Exit Function
			End If
		Next 
		' After a full match, i is Len(strSP) + 1, so this returns the text following the prefix.
		fstrHead = Mid(strIN, i)
		Exit Function
	End Function
End Module
