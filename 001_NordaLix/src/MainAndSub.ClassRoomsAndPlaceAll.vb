' Builds paired class and room entries from numbered name parts, selects a text box's contents,
' renumbers the order of entries per lesson, and checks, clears or re-places all scheduled
' sessions held in JUGYO and the Sentaku groups. Everything works on module-level state. The
' counts gintClass, gintRoom, gintJyugyo, gintSJyugyo and gintLesson bound the arrays, while
' gintKOMA, gintNOKORI, errJUGYO and errSJUGYO collect totals. The placement routines share one
' pattern: a session's JYU slots are walked in order, an intHOPT above a threshold marks a slot as
' fixed, and a group of slots is handled only when its intJnum differs from the previous slot's.
' Problems found while checking are appended as text lines to fmLOG.Text1 rather than raised.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module MainAndSub
	
    
	'
	'                          +サブ　教室番号取り込み（別行入力）
	'
    Public Sub subMakeClassRoomTK(ByVal iNen As Integer, ByVal iCls As Integer, ByVal strH As String, ByVal istrN As Integer, ByVal istrC As Integer)
        
        ' Errors are not trapped here, so a failing statement is passed on to the caller.
        On Error GoTo 0

        ' Runs two passes of three groups each, and each group adds iCls classes and iCls rooms,
        ' so one call appends 6 × iCls entries to each table; with iCls = 4 and both counts at 0
        ' on entry, gintClass and gintRoom both end at 24. Each class name is prefix & strH &
        ' suffix, and the room built in the same step gets the identical name.
        Dim i As Integer, j As Integer
        Dim strTmp As String, s As String

        ' The class side tables, like the rooms, are reset only when none exist yet, so new
        ' classes and rooms are appended after existing ones.
        If gintClass = 0 Then
            ReDim InClass(1)
            ReDim InClass2(1)
            InitTbINand2(InClass, InClass2)
        End If
        If gintRoom = 0 Then
            ReDim Room(1)
            InitTbClass(Room)
            ReDim InRoom(1)
            ReDim InRoom2(1)
            InitTbINand2(InRoom, InRoom2)
        End If

        ' Class_Renamed is outside the gintClass = 0 block, so it is resized to the current count
        ' on every call; ReDim Preserve keeps any entries already built.
        ReDim Preserve Class_Renamed(gintClass)
        InitTbClass(Class_Renamed)

        For i = 1 To 3

            strTmp = ""
            ' The prefix depends on istrN. A value of 1 gives "M" plus gstrNumNM(i), 2 gives "M"
            ' plus gstrNumGN(i), and 3 gives gstrNumNM(i) alone. Any other value leaves the prefix
            ' empty.
            If istrN = 1 Then
                strTmp = "M" & gstrNumNM(i)
            End If
            If istrN = 2 Then
                strTmp = "M" & gstrNumGN(i)
            End If
            If istrN = 3 Then
                strTmp = gstrNumNM(i)
            End If

            For j = 1 To iCls

                s = ""
                ' istrC is read as a bit set: 1 adds gstrNumNM(j), 2 adds gstrNumGN(j) and 4 adds
                ' gstrNumAB(j), always in that order. So istrC = 5 gives gstrNumNM(j) &
                ' gstrNumAB(j), while istrC = 0 or a value above 7 gives an empty suffix.
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    s = s & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumAB(j)
                End If

                ' Each step grows all three class arrays by one with ReDim Preserve, so the new
                ' index gintClass exists while earlier entries keep their data; then only that new
                ' element is initialized.
                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass)
                InClass(gintClass).Initialize()
                ReDim Preserve InClass2(gintClass)
                InClass2(gintClass).Initialize()
                ReDim Preserve Class_Renamed(gintClass)
                Class_Renamed(gintClass).Initialize()
                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = strTmp & strH & s
                ' strName1 is the full name converted to narrow (half-width) characters; strName2
                ' drops strH and holds only prefix and suffix, also narrowed.
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, VbStrConv.Narrow, 0)
                Class_Renamed(gintClass).strName2 = StrConv(strTmp & s, VbStrConv.Narrow, 0)
                ' The class is linked to gintRoom + 1 before gintRoom is incremented below, which
                ' is exactly the index of the room created in this same step; e.g. with gintRoom =
                ' 10 the class gets room 11, and room 11 is built next.
                Class_Renamed(gintClass).intRoom = gintRoom + 1
                Class_Renamed(gintClass).intLEN = 1
                ' The first pass takes the attribute from gstrNEN(7) to gstrNEN(9), one per group
                ' i.
                Class_Renamed(gintClass).strZoku1 = gstrNEN(6 + i)
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""

                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                Room(gintRoom).Initialize()
                ReDim Preserve InRoom(gintRoom)
                InRoom(gintRoom).Initialize()
                ReDim Preserve InRoom2(gintRoom)
                InRoom2(gintRoom).Initialize()
                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName = strTmp & strH & s
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, VbStrConv.Narrow, 0)
                Room(gintRoom).strName2 = StrConv(strTmp & s, VbStrConv.Narrow, 0)
                ' A room's intRoom points at its own index.
                Room(gintRoom).intRoom = gintRoom
                Room(gintRoom).intLEN = 1
                Room(gintRoom).strZoku1 = gstrNEN(6 + i)
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""

                Class_Renamed(gintClass).strsCHOOL = "　中　　　　"
                ' Clone gives each class and room its own array copy of the default grid in
                ' gintKihon, so later writes to one entry's iOPT.iNM leave gintKihon and the other
                ' entries unchanged.
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone
                Room(gintRoom).strsCHOOL = "　中　　　　"
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone

            Next j

        Next i

        ' The second pass differs in three ways. Its prefix has no "M": istrN = 1 uses
        ' gstrNumNM(i), and 2 or 3 use gstrNumGN(i). It takes the attribute from gstrNEN(10) to
        ' gstrNEN(12). It stores a different strsCHOOL text.
        For i = 1 To 3

            strTmp = ""
            If istrN = 1 Then
                strTmp = gstrNumNM(i)
            End If
            If (istrN = 2 Or istrN = 3) Then
                strTmp = gstrNumGN(i)
            End If

            For j = 1 To iCls
                s = ""
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    s = s & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    s = s & gstrNumAB(j)
                End If

                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass)
                InClass(gintClass).Initialize()
                ReDim Preserve InClass2(gintClass)
                InClass2(gintClass).Initialize()
                ReDim Preserve Class_Renamed(gintClass)
                Class_Renamed(gintClass).Initialize()
                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = strTmp & strH & s
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, VbStrConv.Narrow, 0)
                Class_Renamed(gintClass).strName2 = StrConv(strTmp & s, VbStrConv.Narrow, 0)
                Class_Renamed(gintClass).intRoom = gintRoom + 1
                Class_Renamed(gintClass).intLEN = 1
                Class_Renamed(gintClass).strZoku1 = gstrNEN(9 + i)
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""

                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                Room(gintRoom).Initialize()
                ReDim Preserve InRoom(gintRoom)
                InRoom(gintRoom).Initialize()
                ReDim Preserve InRoom2(gintRoom)
                InRoom2(gintRoom).Initialize()
                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName = strTmp & strH & s
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, VbStrConv.Narrow, 0)
                Room(gintRoom).strName2 = StrConv(strTmp & s, VbStrConv.Narrow, 0)
                Room(gintRoom).intRoom = gintRoom
                Room(gintRoom).intLEN = 1
                Room(gintRoom).strZoku1 = gstrNEN(9 + i)
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""

                Class_Renamed(gintClass).strsCHOOL = "　　高　　　"
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone
                Room(gintRoom).strsCHOOL = "　　高　　　"
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone

            Next j

        Next i

        On Error GoTo 0
        
    End Sub

	'
	'                       +DblClick
	'
	Public Sub Text_Sel(ByRef TextA As System.Windows.Forms.TextBox) '指定のテキストボックスの文字列を選択

		' An empty box gets no selection change, but focus is still moved to it in every case.
		If TextA.Text <> "" Then
			TextA.SelectionStart = 0
			TextA.SelectionLength = Len(TextA.Text)
		End If
		TextA.Focus()

	End Sub
	
	'
	'                          +講座の並び順を再構築（２００８．０６．２２)
	'
    Public Sub sLessonSQSet()

        ' With no lessons there is nothing to number, so intSQ values are left as they are.
        If gintLesson <= 0 Then
            Exit Sub
        End If


        Dim i As Integer, j As Integer, k As Integer
        Dim iHandleS As Integer

        ' For each lesson number j, the counter k restarts at 0. It runs first over JUGYO entries
        ' whose intL is j, then continues over Sentaku rows with the same intL, so each lesson's
        ' entries get one unbroken 1-based sequence. E.g. lesson 2 used by JUGYO(3), JUGYO(7) and
        ' Sentaku(1).CRLT(2) yields intSQ 1, 2 and 3 in that order.
        For j = 1 To gintLesson

            k = 0

            ' Both loops here start at index 0, so element 0 of JUGYO and of Sentaku is numbered
            ' too, while the placement routines below start at 1.
            For i = 0 To gintJyugyo
                If JUGYO(i).CRLT.intL = j Then
                    k = k + 1
                    JUGYO(i).CRLT.intSQ = k
                End If
            Next i

            For iHandleS = 0 To gintSJyugyo
                For i = 1 To Sentaku(iHandleS).intCRLTMAX
                    If Sentaku(iHandleS).CRLT(i).intL = j Then
                        k = k + 1
                        Sentaku(iHandleS).CRLT(i).intSQ = k
                    End If
                Next i
            Next iHandleS

        Next j

    End Sub

    '
    '                          +授業配置　全授業　実行（統合版）　２０１２／１０／１１
    '
    Public Sub sJSoutALL()

        ' Counters are cleared first, so the totals reflect only the sessions this call checks.
        errJUGYO = 0
        errSJUGYO = 0
        gintKOMA = 0
        gintNOKORI = 0

        Dim i As Integer, j As Integer, s As Integer
        Dim strs As String, ss As String
        Dim imae As Integer

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' A session missing any of class, room, lesson or teacher (index 0) is counted as
                ' an error, logged, and stripped of its placement instead of being placed.
                If JUGYO(i).CRLT.intC = 0 Or JUGYO(i).CRLT.intR = 0 Or JUGYO(i).CRLT.intL = 0 Or JUGYO(i).CRLT.intT = 0 Then
                    errJUGYO = errJUGYO + 1
                    strs = ""
                    ss = ""
                    ' ss stays empty until the first missing field is written, so only later
                    ' missing fields get a "、" separator; strs collects the names of the fields
                    ' that are set, joined by "：". E.g. missing room and teacher logs "教室、先生"
                    ' before the message, followed by the class and lesson names.
                    If JUGYO(i).CRLT.intC = 0 Then
                        fmLOG.Text1.Text = fmLOG.Text1.Text & "クラス"
                        ss = "A"
                    Else
                        strs = "クラス=" & Trim(Class_Renamed(JUGYO(i).CRLT.intC).strName)
                    End If
                    If JUGYO(i).CRLT.intR = 0 Then
                        If ss = "" Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "教室"
                            ss = "A"
                        Else
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "、教室"
                        End If
                    Else
                        If strs = "" Then
                            strs = strs & "教室=" & Trim(Room(JUGYO(i).CRLT.intR).strName)
                        Else
                            strs = strs & "：教室=" & Trim(Room(JUGYO(i).CRLT.intR).strName)
                        End If
                    End If
                    If JUGYO(i).CRLT.intL = 0 Then
                        If ss = "" Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "科目"
                            ss = "A"
                        Else
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "、科目"
                        End If
                    Else
                        If strs = "" Then
                            strs = strs & "科目=" & Trim(Lesson(JUGYO(i).CRLT.intL).strName)
                        Else
                            strs = strs & "：科目=" & Trim(Lesson(JUGYO(i).CRLT.intL).strName)
                        End If
                    End If
                    If JUGYO(i).CRLT.intT = 0 Then
                        If ss = "" Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "先生"
                            ss = "A"
                        Else
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "、先生"
                        End If
                    Else
                        If strs = "" Then
                            strs = strs & "先生=" & Trim(Teach(JUGYO(i).CRLT.intT).strName)
                        Else
                            strs = strs & "：先生=" & Trim(Teach(JUGYO(i).CRLT.intT).strName)
                        End If
                    End If
                    fmLOG.Text1.Text = fmLOG.Text1.Text & "が未設定(空白)の授業があります（" & Str(i) & "行目： " & strs & "）" & vbCrLf

                    ' Both branches reset iOPT.iNM to the default grid. When slots exist, each
                    ' slot also loses its day and period and gets intHOPT 10, which is not above
                    ' the fixed threshold of 19 used further down.
                    If JUGYO(i).JYU.numMAX = 0 Then
                        JUGYO(i).iOPT.iNM = gintKihon.iNM.Clone
                    Else
                        JUGYO(i).iOPT.iNM = gintKihon.iNM.Clone
                        For j = 1 To JUGYO(i).JYU.numMAX
                            JUGYO(i).JYU.intDnum(j) = 0
                            JUGYO(i).JYU.intHnum(j) = 0
                            JUGYO(i).JYU.intHOPT(j) = 10
                        Next j
                    End If

                Else

                    If JUGYO(i).JYU.numMAX = 0 Then

                    Else
                        s = 0
                        ' s holds the previous slot's intJnum, so sJSetKakutei runs only for the
                        ' first slot of each run of equal intJnum. E.g. intJnum values 1, 1, 2,
                        ' all fixed, call it for slots 1 and 3 while gintKOMA still rises by 3.
                        For j = 1 To JUGYO(i).JYU.numMAX
                            ' An intHOPT above 19 marks a fixed slot, whose day and period are
                            ' kept and re-applied; other slots have their day and period cleared.
                            If (JUGYO(i).JYU.intHOPT(j)) > 19 Then
                                If s <> JUGYO(i).JYU.intJnum(j) Then
                                    sJSetKakutei(i, j, 0, JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j))
                                End If
                                s = JUGYO(i).JYU.intJnum(j)

                                gintKOMA = gintKOMA + 1

                            Else
                                JUGYO(i).JYU.intDnum(j) = 0
                                JUGYO(i).JYU.intHnum(j) = 0
                                s = JUGYO(i).JYU.intJnum(j)

                                ' A cleared slot adds to gintKOMA and gintNOKORI only when its
                                ' intKnum equals its intJnum.
                                If JUGYO(i).JYU.intKnum(j) = JUGYO(i).JYU.intJnum(j) Then
                                    gintKOMA = gintKOMA + 1

                                    gintNOKORI = gintNOKORI + 1

                                End If

                            End If
                        Next j
                    End If
                    ' When a session has more slots than gintDay and gintONAJI is positive, a
                    ' warning is logged; its slots have already been processed above either way.
                    If JUGYO(i).JYU.numMAX > gintDay And gintONAJI > 0 Then

                        strs = "クラス=" & Trim(Class_Renamed(JUGYO(i).CRLT.intC).strName)
                        strs = strs & "：教室=" & Trim(Room(JUGYO(i).CRLT.intR).strName)
                        strs = strs & "：科目=" & Trim(Lesson(JUGYO(i).CRLT.intL).strName)
                        strs = strs & "：先生=" & Trim(Teach(JUGYO(i).CRLT.intT).strName)

                        fmLOG.Text1.Text = fmLOG.Text1.Text & "授業時数が多いため、配置できない授業があります。配置するためにはオプションを変更してください（" & Str(i) & "行目： " & strs & "）" & vbCrLf

                    End If

                End If
            Next i

        End If

        Dim iHandleS As Integer

        If gintSJyugyo > 0 Then
            For iHandleS = 1 To gintSJyugyo
                ' imae becomes 1 at the first incomplete row of a group; errSJUGYO counts every
                ' incomplete row, but only that first one is written to the log.
                imae = 0

                If Sentaku(iHandleS).intCRLTMAX > 0 Then
                    For i = 1 To Sentaku(iHandleS).intCRLTMAX
                        If Sentaku(iHandleS).CRLT(i).intC = 0 Or Sentaku(iHandleS).CRLT(i).intR = 0 Or Sentaku(iHandleS).CRLT(i).intL = 0 Or Sentaku(iHandleS).CRLT(i).intT = 0 Then
                            errSJUGYO = errSJUGYO + 1
                            If imae = 0 Then
                                strs = ""
                                ss = ""
                                If Sentaku(iHandleS).CRLT(i).intC = 0 Then
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "クラス"
                                    ss = "B"
                                Else
                                    strs = "クラス=" & Trim(Class_Renamed(Sentaku(iHandleS).CRLT(i).intC).strName)
                                End If
                                If Sentaku(iHandleS).CRLT(i).intR = 0 Then
                                    If ss = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "教室"
                                        ss = "B"
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "、教室"
                                    End If
                                Else
                                    If strs = "" Then
                                        strs = strs & "教室=" & Trim(Room(Sentaku(iHandleS).CRLT(i).intR).strName)
                                    Else
                                        strs = strs & "：教室=" & Trim(Room(Sentaku(iHandleS).CRLT(i).intR).strName)
                                    End If
                                End If
                                If Sentaku(iHandleS).CRLT(i).intL = 0 Then
                                    If ss = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "科目"
                                        ss = "B"
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "、科目"
                                    End If
                                Else
                                    If strs = "" Then
                                        strs = strs & "科目=" & Trim(Lesson(Sentaku(iHandleS).CRLT(i).intL).strName)
                                    Else
                                        strs = strs & "：科目=" & Trim(Lesson(Sentaku(iHandleS).CRLT(i).intL).strName)
                                    End If
                                End If
                                If Sentaku(iHandleS).CRLT(i).intT = 0 Then
                                    If ss = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "先生"
                                        ss = "B"
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "、先生"
                                    End If
                                Else
                                    If strs = "" Then
                                        strs = strs & "先生=" & Trim(Teach(Sentaku(iHandleS).CRLT(i).intT).strName)
                                    Else
                                        strs = strs & "：先生=" & Trim(Teach(Sentaku(iHandleS).CRLT(i).intT).strName)
                                    End If
                                End If
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "が未設定(空白)の選択合同展開ＴＴ授業があります（" & Trim(Sentaku(iHandleS).strName) & "： " & strs & "）" & vbCrLf

                            End If

                            imae = 1
                        End If

                    Next i

                    ' A group is placed only when all of its rows are complete; any incomplete row
                    ' leaves the group's slots as they were.
                    If imae = 0 Then

                        If Sentaku(iHandleS).JYU.numMAX = 0 Then

                        Else

                            s = 0
                            For j = 1 To Sentaku(iHandleS).JYU.numMAX
                                ' Group slots use a fixed threshold of 39 rather than the 19 used
                                ' for single sessions, and call sJSetKakutei2 with the group
                                ' index.
                                If (Sentaku(iHandleS).JYU.intHOPT(j)) > 39 Then
                                    If s <> Sentaku(iHandleS).JYU.intJnum(j) Then
                                        sJSetKakutei2(iHandleS, j, 0, Sentaku(iHandleS).JYU.intDnum(j), Sentaku(iHandleS).JYU.intHnum(j))
                                    End If
                                    s = Sentaku(iHandleS).JYU.intJnum(j)

                                    gintKOMA = gintKOMA + 1
                                Else
                                    Sentaku(iHandleS).JYU.intDnum(j) = 0
                                    Sentaku(iHandleS).JYU.intHnum(j) = 0
                                    s = Sentaku(iHandleS).JYU.intJnum(j)

                                    If Sentaku(iHandleS).JYU.intKnum(j) = Sentaku(iHandleS).JYU.intJnum(j) Then
                                        gintKOMA = gintKOMA + 1

                                        gintNOKORI = gintNOKORI + 1

                                    End If


                                End If
                            Next j
                        End If
                    End If

                End If

            Next iHandleS

        End If


    End Sub

	'
	'                          +授業配置　全授業　実行（統合版）　２０１２／１０／１１
	'
	Public Sub sJSoutAllZ()
		' Clears every session's and group's placements by setting each slot's day, period and
		' intHOPT to 0 and numMAX to 0; the four counters are also reset to 0.
		Dim i As Integer, j As Integer, s As Integer
		Dim iHandleS As Integer
		Dim imae As Integer
		
		errJUGYO = 0
		errSJUGYO = 0
		gintKOMA = 0
		gintNOKORI = 0

        If gintJyugyo > 0 Then

            For i = 1 To gintJyugyo

                If JUGYO(i).JYU.numMAX = 0 Then

                Else
                    s = 0
                    For j = 1 To JUGYO(i).JYU.numMAX
                        JUGYO(i).JYU.intDnum(j) = 0
                        JUGYO(i).JYU.intHnum(j) = 0
                        JUGYO(i).JYU.intHOPT(j) = 0
                    Next j
                    JUGYO(i).JYU.numMAX = 0
                End If

            Next i

        End If

        If gintSJyugyo > 0 Then
            For iHandleS = 1 To gintSJyugyo
                imae = 0

                ' A group's slots are zeroed only when it has rows, but its numMAX is set to 0 in
                ' either case.
                If Sentaku(iHandleS).intCRLTMAX > 0 Then

                    s = 0
                    For j = 1 To Sentaku(iHandleS).JYU.numMAX
                        Sentaku(iHandleS).JYU.intDnum(j) = 0
                        Sentaku(iHandleS).JYU.intHnum(j) = 0
                        Sentaku(iHandleS).JYU.intHOPT(j) = 0
                    Next j

                End If
                Sentaku(iHandleS).JYU.numMAX = 0

            Next iHandleS

        End If
	End Sub
	
	'
	'                          +空き時間を参考にしての配置　全授業　（統合版）2007.09.24
	'
	Public Sub SETAllJUGYOSub()
		' Rebuilds each session's iOPT.iNM grid from the default and places its slots, handling
		' JUGYO entries only. gintKOMA and gintNOKORI are not reset here, so they add to whatever
		' values they hold on entry.
		Dim i As Integer, j As Integer, k As Integer, s As Integer
		Dim intD As Integer, intH As Integer, haitizumi As Integer
		
		
		'イニシャライズ
		If gintJyugyo > 0 Then
			For i = 1 To gintJyugyo
				JUGYO(i).iOPT.iNM = gintKihon.iNM.Clone
				' A session is handled only when class and lesson are set. A missing room is
				' tolerated when gSPFlg2 is 5 or more, and a missing teacher when gSPFlg is 5 or
				' more.
				If (JUGYO(i).CRLT.intC <> 0 And (JUGYO(i).CRLT.intR <> 0 Or gSPFlg2 >= 5) And JUGYO(i).CRLT.intL <> 0 And (JUGYO(i).CRLT.intT <> 0 Or gSPFlg >= 5)) Then
					If JUGYO(i).JYU.numMAX > 0 Then
						s = 0
						For j = 1 To JUGYO(i).JYU.numMAX
							'確定じゃないものは配置状況を見る
							If (JUGYO(i).JYU.intDnum(j) > 0 And JUGYO(i).JYU.intHnum(j) > 0) Then
								' Every slot with a day and period, fixed or not, writes its
								' intHOPT into the grid at that position before any placement
								' call.
								JUGYO(i).iOPT.iNM(JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j)) = JUGYO(i).JYU.intHOPT(j)
							End If
							' haitizumi counts all slots sharing this slot's intJnum, itself
							' included; e.g. intJnum values 1, 1, 2 give 2 for the first two slots
							' and 1 for the third.
							haitizumi = 0
							For k = 1 To JUGYO(i).JYU.numMAX
								If JUGYO(i).JYU.intJnum(j) = JUGYO(i).JYU.intJnum(k) Then
									haitizumi = haitizumi + 1
								End If
							Next k
							' As in sJSoutALL, s limits each call to the first slot of a run of
							' equal intJnum. Fixed slots go to sJSetKakutei and the rest to
							' sJSetTujyo, and both receive haitizumi.
							If JUGYO(i).JYU.intHOPT(j) > 19 Then
								intD = JUGYO(i).JYU.intDnum(j)
								intH = JUGYO(i).JYU.intHnum(j)
								If s <> JUGYO(i).JYU.intJnum(j) Then
									sJSetKakutei(i, j, haitizumi, intD, intH)
								End If
								s = JUGYO(i).JYU.intJnum(j)
								If JUGYO(i).JYU.intKnum(j) = JUGYO(i).JYU.intJnum(j) Then
									gintKOMA = gintKOMA + 1
								End If
							Else
								If s <> JUGYO(i).JYU.intJnum(j) Then
									sJSetTujyo(i, j, haitizumi, JUGYO(i).JYU.intDnum(j), JUGYO(i).JYU.intHnum(j), JUGYO(i).JYU.intKnum(j))
								End If
								s = JUGYO(i).JYU.intJnum(j)
								If JUGYO(i).JYU.intKnum(j) = JUGYO(i).JYU.intJnum(j) Then
									gintKOMA = gintKOMA + 1
									' This check reads the slot after sJSetTujyo has run for its
									' group, so gintNOKORI counts slots that still have no day and
									' period at that point.
									If JUGYO(i).JYU.intDnum(j) = 0 And JUGYO(i).JYU.intHnum(j) = 0 Then
										gintNOKORI = gintNOKORI + 1
									End If
								End If
							End If
						Next j
					End If
				End If
			Next i
			
		End If
		
	End Sub
End Module
