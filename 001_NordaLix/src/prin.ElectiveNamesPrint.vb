' Builds one text line of teacher, lesson, class or room names for the entries of a Sentaku record
' and draws it at PrintXY with the shared PFont and PBrush. A loop over the record's CRLT entries
' filters them, drops repeats of the previous id and joins names in s1. Then prnSColorSet runs on
' the page graphics, and the text is drawn either as-is or in a shrunken font over up to two
' lines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin
	
	
	
	Public Sub subSenPRN(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByVal Ysize As Integer, ByVal SS As Integer, ByVal SFlg As Integer, ByVal JNKoma As Integer, ByVal iCRLTFlg As Integer, ByVal iCRLT As Integer)
		
		Dim g As Graphics
		' Id of the last name added to s1, starting at 0. A new name is added only when its id
		' differs from this one.
		Dim Flg As Integer
		Dim x, Y As Integer
		Dim s1, s2, s3, s4 As String
		Dim scnt As Integer
		
		
		g = PPEV.Graphics
		
		PBrush = Brushes.Black
		
		
		Flg = 0
		
		
		s1 = ""
		s3 = ""
		s2 = ""
		' Upper bound of the CRLT loop. When it is 0 the loop does not run, and an empty s1 is
		' drawn.
		scnt = Sentaku(SS).intCRLTMAX
		
		For x = 1 To scnt
			' With gintSenMeiflg set, an entry is skipped unless the field picked by iCRLTFlg
			' equals iCRLT: 1 picks intT, 2 intL, 3 intC and 4 intR. Any other iCRLTFlg value
			' filters nothing.
			If gintSenMeiflg Then
				Select Case iCRLTFlg
					Case 1
						If iCRLT <> Sentaku(SS).CRLT(x).intT Then GoTo nextx
					Case 2
						If iCRLT <> Sentaku(SS).CRLT(x).intL Then GoTo nextx
					Case 3
						If iCRLT <> Sentaku(SS).CRLT(x).intC Then GoTo nextx
					Case 4
						If iCRLT <> Sentaku(SS).CRLT(x).intR Then GoTo nextx
				End Select
			End If
			
			' Only entries whose jFlg holds "○" at the 1-based position JNKoma are used. A jFlg
			' shorter than JNKoma makes Mid return an empty string, so the entry is dropped.
			If Mid(Sentaku(SS).CRLT(x).jFlg, JNKoma, 1) = "○" Then
				
				Select Case SFlg
					Case 1
						' Only back-to-back repeats are removed. For example, ids 3, 3, 5, 3 give
						' the names for 3, 5 and 3.
						If Flg <> Sentaku(SS).CRLT(x).intT Then
							
							Flg = Sentaku(SS).CRLT(x).intT
							
							If s1 <> "" Then s1 = s1 & "、"
							
							' gintprnRYAKU picks which of the three name fields is printed. A
							' value outside 0 to 2 adds nothing, though Flg has already moved on.
							Select Case gintprnRYAKU
								Case 0 : s1 = s1 & fstrMoji(Teach(Sentaku(SS).CRLT(x).intT).strName, gintLetters, 1)
								Case 1 : s1 = s1 & fstrMoji(Teach(Sentaku(SS).CRLT(x).intT).strName1, gintLetters, 1)
								Case 2 : s1 = s1 & fstrMoji(Teach(Sentaku(SS).CRLT(x).intT).strName2, gintLetters, 1)
							End Select
							
						End If
						
					Case 2
						If Flg <> Sentaku(SS).CRLT(x).intL Then
							
							Flg = Sentaku(SS).CRLT(x).intL
							
							
							If s1 <> "" Then s1 = s1 & "、"
							
							Select Case gintprnRYAKU
								Case 0 : s1 = s1 & fstrMoji(Lesson(Sentaku(SS).CRLT(x).intL).strName, gintLetters, 1)
								Case 1 : s1 = s1 & fstrMoji(Lesson(Sentaku(SS).CRLT(x).intL).strName1, gintLetters, 1)
								Case 2 : s1 = s1 & fstrMoji(Lesson(Sentaku(SS).CRLT(x).intL).strName2, gintLetters, 1)
							End Select
							
						End If
						
					Case 3
						If Flg <> Sentaku(SS).CRLT(x).intC Then
							' When gintSenClsflg is nonzero, class names are joined without "、".
							' From the second name on, each is passed through fstrHead together
							' with s2.
							If gintSenClsflg = 0 Then
								
								Flg = Sentaku(SS).CRLT(x).intC
								
								If s1 <> "" Then s1 = s1 & "、"
								
								Select Case gintprnRYAKU
									Case 0 : s1 = s1 & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName, gintLetters, 1)
									Case 1 : s1 = s1 & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName1, gintLetters, 1)
									Case 2 : s1 = s1 & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName2, gintLetters, 1)
								End Select
								
							Else
								
								' s2 is set once, from the first two different class ids seen (the
								' previous one in Flg and the current one). It is then reused for
								' every later name.
								If s2 = "" And Flg <> 0 Then
									Select Case gintprnRYAKU
										Case 0 : s2 = fstrSepa(Class_Renamed(Flg).strName, Class_Renamed(Sentaku(SS).CRLT(x).intC).strName)
										Case 1 : s2 = fstrSepa(Class_Renamed(Flg).strName1, Class_Renamed(Sentaku(SS).CRLT(x).intC).strName1)
										Case 2 : s2 = fstrSepa(Class_Renamed(Flg).strName2, Class_Renamed(Sentaku(SS).CRLT(x).intC).strName2)
									End Select
								End If
								
								' The first class name goes through fstrMoji. Later ones go
								' through fstrHead, which is the only path where the back-scan
								' below can blank the name.
								If s1 = "" Then
									Select Case gintprnRYAKU
										Case 0 : s3 = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName, gintLetters, 1)
										Case 1 : s3 = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName1, gintLetters, 1)
										Case 2 : s3 = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName2, gintLetters, 1)
									End Select
								Else
									Select Case gintprnRYAKU
										Case 0 : s3 = fstrHead(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName, s2)
										Case 1 : s3 = fstrHead(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName1, s2)
										Case 2 : s3 = fstrHead(Class_Renamed(Sentaku(SS).CRLT(x).intC).strName2, s2)
									End Select
									
									' An earlier entry of this period with the same id whose field,
									' chosen by iCRLTFlg, matches iCRLT blanks this name.
									For Y = 1 To x - 1
										If Sentaku(SS).CRLT(x).intC = Sentaku(SS).CRLT(Y).intC And Mid(Sentaku(SS).CRLT(Y).jFlg, JNKoma, 1) = "○" Then
											' Here iCRLTFlg 1 compares intC, 2 intR, 3 intL and 4
											' intT, which is a different mapping from the filter
											' at the top of the loop.
											Select Case iCRLTFlg
												Case 4
													If iCRLT = Sentaku(SS).CRLT(Y).intT Then s3 = ""
												Case 3
													If iCRLT = Sentaku(SS).CRLT(Y).intL Then s3 = ""
												Case 1
													If iCRLT = Sentaku(SS).CRLT(Y).intC Then s3 = ""
												Case 2
													If iCRLT = Sentaku(SS).CRLT(Y).intR Then s3 = ""
											End Select
										End If
									Next 
								End If
								
								' Flg moves to this id even when s3 was blanked, so a repeat right
								' after it is still skipped.
								Flg = Sentaku(SS).CRLT(x).intC
								
								' Trim removes surrounding spaces from the fstrMoji or fstrHead
								' result. An s3 blanked by the back-scan adds nothing.
								s1 = s1 & Trim(s3)
								
								
							End If
						End If
						
						
					Case 4
						If Flg <> Sentaku(SS).CRLT(x).intR Then
							If gintSenClsflg = 0 Then
								
								Flg = Sentaku(SS).CRLT(x).intR
								
								If s1 <> "" Then s1 = s1 & "、"
								
								Select Case gintprnRYAKU
									Case 0 : s1 = s1 & fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName, gintLetters, 1)
									Case 1 : s1 = s1 & fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName1, gintLetters, 1)
									Case 2 : s1 = s1 & fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName2, gintLetters, 1)
								End Select
								
							Else
								
								' The room branch follows the class branch step for step, using
								' Room ids and intR.
								If s2 = "" And Flg <> 0 Then
									Select Case gintprnRYAKU
										Case 0 : s2 = fstrSepa(Room(Flg).strName, Room(Sentaku(SS).CRLT(x).intR).strName)
										Case 1 : s2 = fstrSepa(Room(Flg).strName1, Room(Sentaku(SS).CRLT(x).intR).strName1)
										Case 2 : s2 = fstrSepa(Room(Flg).strName2, Room(Sentaku(SS).CRLT(x).intR).strName2)
									End Select
								End If
								
								If s1 = "" Then
									Select Case gintprnRYAKU
										Case 0 : s3 = fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName, gintLetters, 1)
										Case 1 : s3 = fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName1, gintLetters, 1)
										Case 2 : s3 = fstrMoji(Room(Sentaku(SS).CRLT(x).intR).strName2, gintLetters, 1)
									End Select
								Else
									Select Case gintprnRYAKU
										Case 0 : s3 = fstrHead(Room(Sentaku(SS).CRLT(x).intR).strName, s2)
										Case 1 : s3 = fstrHead(Room(Sentaku(SS).CRLT(x).intR).strName1, s2)
										Case 2 : s3 = fstrHead(Room(Sentaku(SS).CRLT(x).intR).strName2, s2)
									End Select
									
									For Y = 1 To x - 1
										If Sentaku(SS).CRLT(x).intR = Sentaku(SS).CRLT(Y).intR And Mid(Sentaku(SS).CRLT(Y).jFlg, JNKoma, 1) = "○" Then
											Select Case iCRLTFlg
												Case 4
													If iCRLT = Sentaku(SS).CRLT(Y).intT Then s3 = ""
												Case 3
													If iCRLT = Sentaku(SS).CRLT(Y).intL Then s3 = ""
												Case 1
													If iCRLT = Sentaku(SS).CRLT(Y).intC Then s3 = ""
												Case 2
													If iCRLT = Sentaku(SS).CRLT(Y).intR Then s3 = ""
											End Select
										End If
									Next 
								End If
								
								
								
								Flg = Sentaku(SS).CRLT(x).intR
								
								s1 = s1 & Trim(s3)
								
								
							End If
							
						End If
						
				End Select
				
			End If
nextx: 
		Next 
		
		
		prnSColorSet(g, SS)
		
		' In this mode, text longer than gintLetters is drawn in a smaller font, and overflow goes
		' to a second line instead of being cut to gintLetters.
		If gintSenflg = 1 And Len(s1) > gintLetters Then
			Dim pf As Object
			Dim ax, ay As Object
			ax = PrintXY.X
			ay = PrintXY.Y
			pf = PFont.Size
			' Below twice the width, the size scales by gintLetters / Len(s1). For example,
			' gintLetters 6, a 9-character s1 and size 12 give 12 * 6 / 9 = 8. Otherwise the size
			' is halved.
			If gintLetters * 2 > Len(s1) Then
				PFont = New Font(PFont.FontFamily, CSng(pf * gintLetters / Len(s1)), PFont.Style)
			Else
				PFont = New Font(PFont.FontFamily, CSng(pf / 2), PFont.Style)
			End If
			g.DrawString(fstrMoji(s1, gintLetters * 2, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
			' Text longer than twice gintLetters is drawn as a second segment. It sits one line
			' lower, at about 4/3 of the reduced font size, and PrintXY.Y is left at that lower
			' position afterwards.
			If Len(s1) > gintLetters * 2 Then
				PrintXY.X = ax
				PrintXY.Y = PrintXY.Y + PFont.Size * 1.333F
				g.DrawString(fstrMoji(s1, gintLetters * 2, 2), PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
			' The shared font goes back to its original size for later drawing, while keeping its
			' family and style.
			PFont = New Font(PFont.FontFamily, CSng(pf), PFont.Style)
		Else
			g.DrawString(fstrMoji(s1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
		End If
		
	End Sub
End Module
