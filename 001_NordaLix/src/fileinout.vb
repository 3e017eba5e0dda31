' Reads and writes a table of name pairs kept in the shared gstrAtoB array, with gintAtoBMAX as
' its count, and loads a class data file into the shared lesson, class and room tables. subJIDGet
' parses a chosen text file line by line into gstrAtoB and appends to the entries already there.
' subJIDPut writes each of those entries back out as one "left=right" line. subClassGet hands each
' line of the given file to subClassGetPP, then sizes and fills the InLesson, InClass and InRoom
' arrays. Each routine saves the current directory first and restores it after closing the file,
' on the error paths too.
Option Strict Off
Option Explicit On

Partial Module fileinout
	Public gstrClassFile As String
	Public gstrRoomFile As String
	Public gstrLessonFile As String
	Public gstrTeachFile As String
	Public gstrJKantanFile As String
	Public gstrGoutFile As String
	Public gintGakujiFFLG As Integer
	
	Public Sub subJIDGet()
		Dim sFileName As String
		Dim sCurPath As String
		Dim lngFT As Integer
		Dim i, j As Integer
		Dim sWork, sPathName As String
		sCurPath = CurDir()

		sWork = ""
		' An empty path from fstrGetPathName ends the routine before any file is opened, leaving
		' gstrAtoB unchanged.
		sPathName = fstrGetPathName(8, sWork)
		If sPathName = "" Then
			Exit Sub
		End If

		On Error GoTo file_lineinput_error
		sFileName = sPathName
		lngFT = FreeFile
		FileOpen(lngFT, sFileName, OpenMode.Input)

		On Error GoTo file_error
		j = 0
		i = 0
READ_START:
		Dim tempRS As String = Nothing
		Dim sa As Object
		Do Until EOF(lngFT)
            tempRS = LineInput(lngFT)

            ' Each separator removed below is tabs, commas, colons, semicolons and quotes, in
            ' ASCII and full-width forms. Join with no delimiter puts a space in its place, so
            ' these marks become spaces. Only the full-width equals sign becomes "=", so "a＝b" and
            ' "a=b" read the same.
            tempRS = Trim(tempRS)
            sa = Split(tempRS, vbTab)
            tempRS = Trim(Join(sa))
            sa = Split(tempRS, ",")
            tempRS = Trim(Join(sa))
			sa = Split(tempRS, "、")
			tempRS = Trim(Join(sa))
			sa = Split(tempRS, ":")
			tempRS = Trim(Join(sa))
			sa = Split(tempRS, "：")
			tempRS = Trim(Join(sa))
			sa = Split(tempRS, ";")
			tempRS = Trim(Join(sa))
			sa = Split(tempRS, "；")
            tempRS = Trim(Join(sa))
            sa = Split(tempRS, """")
            tempRS = Trim(Join(sa))
            sa = Split(tempRS, ChrW(&H201D))
            tempRS = Trim(Join(sa))
            sa = Split(tempRS, ChrW(&H201C))
            tempRS = Trim(Join(sa))
			sa = Split(tempRS, "＝")
			tempRS = Trim(Join(sa, "="))
			' Blank lines are skipped without touching the table.
			If tempRS = "" Then Continue Do
			' The limit of 5 keeps at most five parts, and anything after a fifth equals sign
			' stays inside the last part.
			sa = Split(tempRS, "=", 5, CompareMethod.Text)
			Select Case UBound(sa)
				Case Is < 0    'bunkatuDAME
'DoNothing
				Case Else
					' Max(UBound, 1) is the number of entries this line adds, so the total never
					' passes 30. With 29 entries, "a=b=c" would reach 31 and is dropped, yet a
					' later "x=y" still fits and becomes entry 30. Flag j makes the message appear
					' only for the first dropped line.
					If gintAtoBMAX + Math.Max(UBound(sa), 1) > 30 Then
						If j = 0 Then
							MsgBox("読み込める上限は３０です。これ以降は無視されます", MsgBoxStyle.Information, "上限を超えました")
							j = 1
						End If
					Else
						gintAtoBMAX = gintAtoBMAX + 1
						Select Case UBound(sa)
							' A line with no equals sign fills only column 1, and column 2 of that
							' slot keeps whatever it held before.
							Case 0
								gstrAtoB(gintAtoBMAX, 1) = sa(0)
							Case Is > 0
								gstrAtoB(gintAtoBMAX, 1) = sa(0)
								gstrAtoB(gintAtoBMAX, 2) = sa(1)
								Select Case UBound(sa)
									Case 1
									' With more parts, every name except the last is paired with
									' the last part. "a=b=c=d" becomes (a,d), (b,d) and (c,d) and
									' raises the count by 3. The writes made at the shallower
									' levels are overwritten here.
									Case Is > 1
										gstrAtoB(gintAtoBMAX, 1) = sa(0)
										gstrAtoB(gintAtoBMAX + 1, 1) = sa(1)
										gstrAtoB(gintAtoBMAX, 2) = sa(2)
										gstrAtoB(gintAtoBMAX + 1, 2) = sa(2)
										gintAtoBMAX = gintAtoBMAX + 1
										Select Case UBound(sa)
											Case 2
											Case Is > 2
												gstrAtoB(gintAtoBMAX, 1) = sa(0)
												gstrAtoB(gintAtoBMAX + 1, 1) = sa(1)
												gstrAtoB(gintAtoBMAX + 2, 1) = sa(2)
												gstrAtoB(gintAtoBMAX, 2) = sa(3)
												gstrAtoB(gintAtoBMAX + 1, 2) = sa(3)
												gstrAtoB(gintAtoBMAX + 2, 2) = sa(3)
												gintAtoBMAX = gintAtoBMAX + 2
												Select Case UBound(sa)
													Case 3
													Case Is > 3
														gstrAtoB(gintAtoBMAX, 1) = sa(0)
														gstrAtoB(gintAtoBMAX + 1, 1) = sa(1)
														gstrAtoB(gintAtoBMAX + 2, 1) = sa(2)
														gstrAtoB(gintAtoBMAX + 3, 1) = sa(3)
														gstrAtoB(gintAtoBMAX, 2) = sa(4)
														gstrAtoB(gintAtoBMAX + 1, 2) = sa(4)
														gstrAtoB(gintAtoBMAX + 2, 2) = sa(4)
														gstrAtoB(gintAtoBMAX + 3, 2) = sa(4)
														gintAtoBMAX = gintAtoBMAX + 3
													Case Else
'OK,end
												End Select
											Case Else
										End Select
									Case Else
								End Select
							Case Else
						End Select
					End If
			End Select
		Loop

' Reached after the last line and also through Resume from either handler, so the file is closed
' and the saved directory restored in every case.
READ_ERR:
		FileClose(lngFT)
		ChDir(sCurPath)

		Exit Sub
file_error:
		Err.Clear()
		MsgBox("データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "クラスデータファイル読み込みエラー")
		Resume READ_ERR
file_lineinput_error:
		Err.Clear()
		MsgBox(sFileName & "ファイルが開けません。", MsgBoxStyle.Critical, "クラスファイルオープンエラー")
		Resume READ_ERR
	End Sub
	
	Public Sub subJIDPut()
		Dim sFileName As String
		Dim sCurPath As String
		Dim lngFT As Integer
		Dim i As Integer
		Dim sWork, sPathName As String
        Dim sa() As Object = Nothing
        Dim sb As String = Nothing
		sCurPath = CurDir()

		sWork = ""
		sPathName = fstrGetPathName(-8, sWork)
		If sPathName = "" Then
			Exit Sub
		End If

		On Error GoTo file_lineinput_error
		sFileName = sPathName
		lngFT = FreeFile
		FileOpen(lngFT, sFileName, OpenMode.Output)

		On Error GoTo file_error
		ReDim sa(1)
		' Entries 1 through gintAtoBMAX are written in order, so a line read as "a=b=c" is saved
		' as the two lines "a=c" and "b=c". An entry with no column 2 value is written as "a=".
		For i = 1 To gintAtoBMAX
			Array.Clear(sa, 0, sa.Length)
            sa(0) = gstrAtoB(i, 1)
            sa(1) = gstrAtoB(i, 2)


            sb = Trim(Join(sa, "="))
            PrintLine(lngFT, sb)

		Next 
		
READ_ERR:
		FileClose(lngFT)
		ChDir(sCurPath)
		
		Exit Sub
file_error: 
		Err.Clear()
		MsgBox("データファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "クラスデータファイル読み込みエラー")
		Resume READ_ERR
file_lineinput_error: 
		Err.Clear()
		MsgBox(sFileName & "ファイルが開けません。", MsgBoxStyle.Critical, "クラスファイルオープンエラー")
		Resume READ_ERR
	End Sub

    Private fl As Boolean
	Private getIdeFile3Running As Boolean
    Private getIdeFile2Running As Boolean

	Public Sub subClassGet(ByVal sFilename As String, ByVal iR As Integer)
		Dim lngFT As Integer
		Dim sCurPath As String
		Dim i As Integer
		
		sCurPath = CurDir()
		
		On Error GoTo file_lineinput_error
		
		lngFT = FreeFile
		FileOpen(lngFT, sFilename, OpenMode.Input)
		On Error GoTo file_error
		' Class_Renamed is grown to gintClass, keeping its existing entries, before the file's
		' lines are parsed.
		ReDim Preserve Class_Renamed(gintClass)
		
		Do While Not EOF(lngFT)
			Dim tempRS As String = LineInput(lngFT)
			subClassGetPP(tempRS, iR)
		Loop 
		
		' Each table is grown to one past its count as it stands after parsing, and Preserve keeps
		' the records already there. Only slots whose DDHH is still Nothing receive a fresh tblIN
		' or tblIN2, so loaded data is never replaced.
		ReDim Preserve InLesson(gintLesson + 1)
		ReDim Preserve InLesson2(gintLesson + 1)
		For i = 0 To InLesson2.Length - 1
            If InLesson2(i).DDHH Is Nothing Then

                InLesson2(i) = New tblIN2(True)
            End If
		Next 
		
		For i = 0 To InLesson.Length - 1
            If InLesson(i).DDHH Is Nothing Then

                InLesson(i) = New tblIN(True)
            End If
		Next 
		
		FileClose(lngFT)
		
		ChDir(sCurPath)
		
		ReDim Preserve InClass(gintClass + 1)
		ReDim Preserve InClass2(gintClass + 1)
        For i = 0 To InClass2.Length - 1


            If InClass2(i).DDHH Is Nothing Then

                InClass2(i) = New tblIN2(True)
            End If
		Next 

        For i = 0 To InClass.Length - 1
            If InClass(i).DDHH Is Nothing Then

                InClass(i) = New tblIN(True)
            End If
        Next

		ReDim Preserve InRoom(gintRoom + 1)
		ReDim Preserve InRoom2(gintRoom + 1)
        For i = 0 To InRoom2.Length - 1


            If InRoom2(i).DDHH Is Nothing Then

                InRoom2(i) = New tblIN2(True)
            End If
		Next
		
        For i = 0 To InRoom.Length - 1

			
            If InRoom(i).DDHH Is Nothing Then
                InRoom(i) = New tblIN(True)
            End If
		Next 

        System.GC.Collect()
		On Error GoTo 0
		Exit Sub
file_error: 
		Err.Clear()
		MsgBox("クラスデータファイルが読み込めません。ファイルの内容が壊れています", MsgBoxStyle.Critical, "クラスデータファイル読み込みエラー")
		Resume file_err
file_lineinput_error: 
		Err.Clear()
		MsgBox(sFilename & "ファイルが開けません。", MsgBoxStyle.Critical, "クラスファイルオープンエラー")
		Resume file_err
' Both handlers resume here to close the file and restore the directory saved at the start.
file_err: 
		FileClose(lngFT)
		
		ChDir(sCurPath)
	End Sub
	
End Module
