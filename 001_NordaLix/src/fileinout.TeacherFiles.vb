' Turns comma-separated teacher lines into records in the global Teach array, and writes selected
' records back out in the same field order. subTeachGetPP handles one line per call. It cleans the
' text, grows Teach by one slot indexed by gintTeach, and fills fields by position. subTeachPut
' writes only the teachers whose indices are listed in prin.WKintPrnOptTeach. Each becomes one
' line of twelve fields, and fields 0 to 10 line up with the positions subTeachGetPP reads.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module fileinout
	
	'*------------------------------------------------------------------------------*
	'*  名称    : Sub SubTeachGetPP()                                               *
	'*  機能    : 先生データファイルのチェックおよびデータの学年毎への格納          *
	'*  注釈    : なし                                                              *
	'*  機能説明: 与えられたデータが適切なら(６年定数法にしたがうなら)。このサブは *
	'*            正しくないデータを抜きだし、うまいことやって読めるようにする。   *
	'*  定数    : -- 定数定義 --                                                    *
	'*  履歴    : 1996.09.20 (WindowsVer)                                           *
	'*          : 1999.05.10 中高一貫６年用                                         *
	'*------------------------------------------------------------------------------*
	Public Sub subTeachGetPP(ByRef strAA As String)
		Dim strBB() As String
        Dim j As Integer
        Dim i As Integer
		
		' textboxはタブがエスケープシーケンスで表れるため
        strBB = VB.Split(strAA, vbTab)
        ' strAA is ByRef, so the caller also gets the cleaned text, with each tab turned into a
        ' space before the comma split.
        strAA = Trim(Join(strBB, " "))
		' textboxは文字列を「"」で括る仕様のため
        strBB = VB.Split(strAA, Chr(34))
        strAA = Trim(Join(strBB, " "))
        ' Curly double quotes are also replaced by spaces, so a field like “Sato” keeps only its
        ' inner text plus spaces, and Trim removes those only at the ends of the whole line.
        strBB = VB.Split(strAA, ChrW(&H201D)) '「
        strAA = Trim(Join(strBB, " "))
        strBB = VB.Split(strAA, ChrW(&H201C)) '」
        strAA = Trim(Join(strBB, " "))

        ' String.Split always returns at least one element, so even an empty line gives j = 0 and
        ' still appends a record whose strName is empty.
        strBB = strAA.Split(","c)
        j = UBound(strBB)

        If j >= 0 Then
            ' gintTeach counts records and is also the index of the newest one; ReDim Preserve
            ' grows Teach by exactly one slot per call and keeps earlier records.
            gintTeach = gintTeach + 1
            ReDim Preserve Teach(gintTeach)
            Teach(gintTeach) = New tblTeach(gintKihon)
            ' intNum stores the record's own position in Teach.
            Teach(gintTeach).intNum = gintTeach

            ' The attribute strings start empty so that fields missing from a short line leave
            ' them blank rather than Nothing.
            Teach(gintTeach).strZoku1 = ""
            Teach(gintTeach).strZoku2 = ""
            Teach(gintTeach).strZoku3 = ""
            Teach(gintTeach).strZoku4 = ""
            Teach(gintTeach).strZoku5 = ""
            Teach(gintTeach).strZoku6 = ""
            Teach(gintTeach).intRoom = 0    'Only Lrn

            If j >= 0 Then
                Teach(gintTeach).strName = strBB(0)
                If j >= 1 Then
                    Teach(gintTeach).strName1 = strBB(1)
                    If j >= 2 Then
                        Teach(gintTeach).strName2 = strBB(2)
                        If j >= 3 Then
                            Teach(gintTeach).strZoku2 = strBB(3)
                            If j >= 4 Then
                                ' Field 4 is trimmed and made full-width, for example " 1A "
                                ' becomes "１Ａ".
                                Teach(gintTeach).strZoku1 = StrConv(Trim(strBB(4)), VbStrConv.Wide)
                                If j >= 5 Then
                                    Teach(gintTeach).strZoku3 = strBB(5)
                                    If j >= 6 Then
                                        Teach(gintTeach).strZoku4 = strBB(6)
                                        If j >= 7 Then
                                            ' i records whether field 7 held any keyword. One
                                            ' field can set several options at once, e.g. "非常勤連続可"
                                            ' sets strZoku5 and optRENZOK. Only a field with no
                                            ' keyword becomes strZoku6.
                                            i = 0
                                            If InStr(strBB(7), "非常勤") <> 0 Then
                                                Teach(gintTeach).strZoku5 = "非常勤"
                                                i = 1
                                            End If
                                            If InStr(strBB(7), "連続可") <> 0 Then
                                                Teach(gintTeach).optRENZOK = 1
                                                i = 1
                                            End If
                                            If InStr(strBB(7), "休憩不要") <> 0 Then
                                                Teach(gintTeach).opt1JKN = 1
                                                i = 1
                                            End If
                                            If i = 0 Then
                                                ' Field 7 replaces strZoku6, while fields 8 and 9
                                                ' append to it, so non-keyword text from those three
                                                ' fields is concatenated with no separator.
                                                Teach(gintTeach).strZoku6 = strBB(7)
                                            End If
                                            If j >= 8 Then
                                                i = 0
                                                If InStr(strBB(8), "非常勤") <> 0 Then
                                                    Teach(gintTeach).strZoku5 = "非常勤"
                                                    i = 1
                                                End If
                                                If InStr(strBB(8), "連続可") <> 0 Then
                                                    Teach(gintTeach).optRENZOK = 1
                                                    i = 1
                                                End If
                                                If InStr(strBB(8), "休憩不要") <> 0 Then
                                                    Teach(gintTeach).opt1JKN = 1
                                                    i = 1
                                                End If
                                                If i = 0 Then
                                                    Teach(gintTeach).strZoku6 = Teach(gintTeach).strZoku6 & strBB(8)
                                                End If
                                                If j >= 9 Then
                                                    i = 0
                                                    If InStr(strBB(9), "非常勤") <> 0 Then
                                                        Teach(gintTeach).strZoku5 = "非常勤"
                                                        i = 1
                                                    End If
                                                    If InStr(strBB(9), "連続可") <> 0 Then
                                                        Teach(gintTeach).optRENZOK = 1
                                                        i = 1
                                                    End If
                                                    If InStr(strBB(9), "休憩不要") <> 0 Then
                                                        Teach(gintTeach).opt1JKN = 1
                                                        ' Only a keyword in field 9 also forces optNJKN to
                                                        ' zero or below; -Abs turns 3 into -3 and leaves -3
                                                        ' as it is.
                                                        Teach(gintTeach).optNJKN = -Math.Abs(Teach(gintTeach).optNJKN)
                                                        i = 1
                                                    End If
                                                    If i = 0 Then
                                                        Teach(gintTeach).strZoku6 = Teach(gintTeach).strZoku6 & strBB(9)
                                                    End If
                                                    If j >= 10 Then
                                                        ' numeric checked; TryParse sets 0 if not numeric
                                                        If Integer.TryParse(strBB(10), Teach(gintTeach).lngColor) = False Then
                                                            Teach(gintTeach).strZoku6 = strBB(10)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' These defaults run after parsing, whatever the number of fields.
            Teach(gintTeach).intLEN = 1
            Teach(gintTeach).strsCHOOL = gstrGakkoFLG
            ' Clone gives the record its own copy of the iNM values, so later edits to this
            ' teacher do not change the gintKihon template.
            Teach(gintTeach).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,)) 'Added 1999/05/10
            If Trim(Teach(gintTeach).strName1) = "" Then
                Teach(gintTeach).strName1 = Trim(Teach(gintTeach).strName)
            End If
            If Trim(Teach(gintTeach).strName2) = "" Then
                ' An empty short name falls back to the half-width form of the full name, e.g.
                ' "ＡＢ" becomes "AB".
                Teach(gintTeach).strName2 = StrConv(Trim(Teach(gintTeach).strName), VbStrConv.Narrow)
            End If
        End If
    End Sub

	'*------------------------------------------------------------------------------*
	'*  名称    : Sub SubTeachPut()                                                 *
	'*  機能    : 先生データファイルの書き込み                                      *
	'*  注釈    : なし                                                              *
	'*  機能説明: ファイルダイアログで指定されたファイルにデータを書き込む。       *
	'*            先生などのデータをファイルに出力する。                            *
	'*                                                                              *
	'*  定数    : -- 定数定義 --                                                    *
	'*  履歴    : 1996.11.05 (WindowsVer)                                           *
	'*          : 1999.03.27 中高一貫６年用                                         *
	'*------------------------------------------------------------------------------*
	Public Sub subTeachPut(ByVal sFilename As String)
		
		Dim sPath As String
		Dim iReturnFile As Integer
		Dim iTcRec, j As Integer
		Dim buff, sBuffDir As String
		
		' An empty path means nothing is opened or written.
		sPath = MainAndSub.fstrGetPathName(-8, sFilename)
		If sPath = "" Then
			Exit Sub
		End If
		
		' The current directory is saved so that both the normal path and the Done path can
		' restore it.
		sBuffDir = VB.CurDir
		' Failures up to and including the open go to ErrorFileCreat; once the file is open,
		' failures go to ErrorPutTeach.
		On Error GoTo ErrorFileCreat
		
		'------------- 先生データファイル書き込み -------------*
		buff = Dir(sPath)
		
		iReturnFile = FreeFile
		' Output mode creates the file or truncates an existing one.
		FileOpen(iReturnFile, sPath, OpenMode.Output)
		On Error GoTo ErrorPutTeach
		
		Dim sT() As String
		ReDim sT(11)
		' Entry 0 holds the count, and entries 1 to count hold Teach indices. Output follows that
		' list's order, not Teach order.
		If prin.WKintPrnOptTeach(0).iNum > 0 Then
			For j = 1 To prin.WKintPrnOptTeach(0).iNum 'Changed1999/05/10
				iTcRec = prin.WKintPrnOptTeach(j).iNum 'Changed1999/05/10
				' Clearing sets every slot to Nothing, which Join writes as an empty field.
				Array.Clear(sT, 0, sT.Length)
				sT(0) = Trim(Teach(iTcRec).strName)
				sT(1) = Trim(Teach(iTcRec).strName1)
				sT(2) = Trim(Teach(iTcRec).strName2)
				sT(3) = Trim(Teach(iTcRec).strZoku2)
				sT(4) = Trim(Teach(iTcRec).strZoku1)
				sT(5) = Trim(Teach(iTcRec).strZoku3)
				sT(6) = Trim(Teach(iTcRec).strZoku4)
				sT(7) = Trim(Teach(iTcRec).strZoku5)
                ' Field 11 repeats strZoku6 but lies beyond the last index, 10, that subTeachGetPP
                ' reads, so it has no effect when the file is read back.
                sT(11) = Trim(Teach(iTcRec).strZoku6)
				If sT(7) = "常勤" Then
					sT(7) = ""
				End If
				' On re-reading, field 7 is empty for 常勤, and field 8's text then becomes strZoku6
				' through the append path.
				sT(8) = Trim(Teach(iTcRec).strZoku6)
				' The keywords are written in the same words subTeachGetPP searches for, so
				' re-reading field 9 restores strZoku5, optRENZOK and opt1JKN.
				sT(9) = ""
				If Teach(iTcRec).strZoku5 = "非常勤" Then
					sT(9) = sT(9) & "非常勤"
				End If
				If Teach(iTcRec).optRENZOK = 1 Then
					sT(9) = sT(9) & "連続可"
				End If
				If Teach(iTcRec).opt1JKN = 1 Then
					sT(9) = sT(9) & "休憩不要"
				End If
                ' The colour is written as a decimal integer, the form TryParse accepts when the
                ' line is read back.
                sT(10) = CStr(Teach(iTcRec).lngColor)
                buff = Join(sT, ",")
                PrintLine(iReturnFile, buff)
            Next
        End If
        ' The file is closed before the directory is restored, and before the optional message.
        FileClose(iReturnFile)

        ChDir(sBuffDir)
        If prin.GBolTextFile = True Then
            ' The confirmation appears only when prin.GBolTextFile is True; the write itself
            ' happens either way.
            MsgBox("先生名などのデータを書き出しました", MsgBoxStyle.OkOnly, "先生名出力")
        End If

        On Error GoTo 0
        Exit Sub

ErrorPutTeach:
        Err.Clear()
        MsgBox("先生データファイルが書き込めません。", MsgBoxStyle.Critical, "先生データファイル書き込みエラー")
        ' Resume Done clears the error state and continues at cleanup, so the caller never sees
        ' the exception, only the message box.
        Resume Done
ErrorFileCreat:
        Err.Clear()
        MsgBox(sPath & "ファイルが開けません。", MsgBoxStyle.Critical, "先生ファイルオープンエラー")
        Resume Done
Done:
        ' Done is reached only from the two handlers, and it repeats the close and the directory
        ' restore.
        FileClose(iReturnFile)
        ChDir(sBuffDir)
        On Error GoTo 0
    End Sub


End Module
