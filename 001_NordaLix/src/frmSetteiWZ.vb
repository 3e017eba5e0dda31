' Runs a three-page wizard for classes with their rooms, subjects and teachers. On each page the
' user chooses to generate the names, read them from a timetable file, read them from a text file,
' or leave them for later. The Next and Back buttons switch which page frame is shown and record
' each choice in pintClassSEL, pintLessonSEL and pintTeachSEL, while most check box changes are
' written to the registry as they happen. Nothing is built until the form closes: FormClosing
' calls sMakeKantan, which fills the shared global arrays, colors the entries and assigns
' homerooms, and then either offers the lesson setup forms or asks about existing lessons. Load
' must fill the control arrays before any handler indexes them, and SFin marks that point.
Option Strict Off
Option Explicit On

Friend Class frmSetteiWZ
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Control arrays that Load fills from the designer's numbered controls; until then they are
	''' Nothing. Handlers index them with the sender's Tag, so each control's Tag must equal its
	''' position in its array.
	''' </summary>
	Public CheckCLS() As System.Windows.Forms.CheckBox
	Public CheckKamoku() As System.Windows.Forms.CheckBox
	Public CheckNen() As System.Windows.Forms.CheckBox
	Public Checkh() As System.Windows.Forms.CheckBox
	Public ComCSVFile() As System.Windows.Forms.Button
	Public ComJikanFile() As System.Windows.Forms.Button
	Public ComMae() As System.Windows.Forms.Button
	Public ComTUGI() As System.Windows.Forms.Button
	Public OptClass() As System.Windows.Forms.RadioButton
	Public OptLesson() As System.Windows.Forms.RadioButton
	Public OptTeach() As System.Windows.Forms.RadioButton
	Public Text1() As System.Windows.Forms.TextBox
	Public TextCSVFile() As System.Windows.Forms.TextBox
	Public TextJikanFile() As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Records how the form is closing. It is 1 while the form is open, 0 after Next on the teacher
	''' page and 2 after Back on the class page; FormClosing may overwrite it with a message box
	''' answer.
	''' </summary>
	Private modeFLG As Integer
	''' <summary>
	''' Bits set by sMakeKantan for each kind left for later: 1 for classes, 2 for subjects, 4 for
	''' teachers. Example: deferring classes and teachers gives 1 + 4 = 5. Any nonzero value makes
	''' FormClosing skip the offer to continue with lesson setup.
	''' </summary>
	Private AtodeFLG As Integer
	''' <summary>
	''' Choice per page, taken from the radio button Tag: 0 generate or use a preset, 1 timetable
	''' file, 2 text file, 3 later. Load starts all three at 3.
	''' </summary>
	Private pintClassSEL As Integer
	Private pintLessonSEL As Integer
	Private pintTeachSEL As Integer
	''' <summary>
	''' False until Load has filled the control arrays. The check box handlers, Resize and the
	''' OptLesson and OptTeach handlers return at once while it is False.
	''' </summary>
	Private SFin As Boolean
	
	''' <summary>
	''' Builds the class, room, subject and teacher lists in the shared global arrays from the three
	''' recorded choices, in that order, and then assigns homerooms. Each branch that loads data
	''' first sets the matching global count to zero. A "later" choice only adds its bit to AtodeFLG
	''' and leaves the existing data untouched. Within this form it is called only from FormClosing,
	''' after the user confirms.
	''' </summary>
	Private Sub sMakeKantan()
		Dim pintWK As Integer
        Dim pintWK2, i, ii As Integer
		Dim pstrWK As String
		
		
		'   クラス（ホームルーム）の設定
        Select Case pintClassSEL
            Case 0 'クラス自動設定
                gintClass = 0
                gintRoom = 0
                sMakeClassRoom()
                subColCRset()
            Case 1 '時間割ファイルから読込む
                gintClass = 0
                gintRoom = 0
                ' The file type comes from the last three characters of the name, ignoring case. A
                ' name ending in ide goes to funGetIdeFile2; any other name goes to subGetiddFILE,
                ' and only that branch recolors here. The selector string passed differs per kind
                ' and per reader.
                If LCase(Strings.Right(TextJikanFile(0).Text, 3)) = "ide" Then
                    funGetIdeFile2(TextJikanFile(0).Text, " CR   ")
                Else
                    pintWK = subGetiddFILE(TextJikanFile(0).Text, " C    ")
                    subColCRset()
                End If
            Case 2 'テキストファイルから読込む
                gintClass = 0
                gintRoom = 0
                subClassGet(TextCSVFile(0).Text, 1)
                ' The room file in TextCSVFile(3) is read only while Checkroom is ticked;
                ' otherwise gintRoom stays at 0 after the reset above.
                If Checkroom.CheckState = 1 Then
                    subRoomGet(TextCSVFile(3).Text)
                End If
                subColCRset()
            Case 3 'あとで入力
                ' Assigned rather than added, because this is the first of the three steps to
                ' touch AtodeFLG since Load set it to 0.
                AtodeFLG = 1
        End Select

        '   科目（教科）の設定
        Select Case pintLessonSEL
            Case 0 '科目名セットを読込む
                gintLesson = 0
                ' gintLesson is reset once before the loop, not once per set. Each ticked set is
                ' read from the application folder, using its check box caption plus .dat as the
                ' file name, across the sixteen boxes 0 to 15.
                For i = 0 To 15
                    If CheckKamoku(i).CheckState = 1 Then
                        subKamGet(gstrAplPath & (CheckKamoku(i).Text) & ".dat")
                    End If
                Next
                subColLset()
            Case 1 '時間割データから読込む
                gintLesson = 0
                If LCase(Strings.Right(TextJikanFile(1).Text, 3)) = "ide" Then
                    funGetIdeFile2(TextJikanFile(1).Text, "   L  ")
                Else
                    pintWK = subGetiddFILE(TextJikanFile(1).Text, "  L   ")
                    subColLset()
                End If
            Case 2 'テキストファイルから読込む
                gintLesson = 0
                subKamGet(TextCSVFile(1).Text)
                subColLset()
            Case 3 'あとで入力
                AtodeFLG = AtodeFLG + &H2
        End Select

        '   先生の設定
        Select Case pintTeachSEL
            ' The teacher page has no option 0 button, since OptTeach(0) is Nothing, so this case
            ' does nothing and gintTeach is not reset.
            Case 0 '先生自動生成
            Case 1 '時間割ファイルから読込む
                gintTeach = 0
                If LCase(Strings.Right(TextJikanFile(2).Text, 3)) = "ide" Then
                    funGetIdeFile2(TextJikanFile(2).Text, "    T ")
                Else
                    pintWK = subGetiddFILE(TextJikanFile(2).Text, "   T  ")
                    subColTset()
                End If
            Case 2 'テキストファイルから読込む
                gintTeach = 0
                subTeachGet(TextCSVFile(2).Text)
                subColTset()
            Case 3 'あとで入力
                AtodeFLG = AtodeFLG + &H4
        End Select

        '   担任の設定
        If gintClass > 0 Then
            pintWK2 = gintClass
            For i = 1 To pintWK2
                sTanninSet(i)
            Next
        End If

    End Sub
	
	''' <summary>
	''' Generates class and room names from the class page settings. The grade count and the classes
	''' per grade come from Text1 through Val, so an empty or non-numeric box gives 0. The two
	''' grade-style boxes and the three class-style boxes are packed into bit masks. Example:
	''' CheckNen(0) alone with CheckCLS(0) and CheckCLS(2) gives pintSEQMode 1 and pintCLSMode 1 + 4
	''' = 5. On Error Resume Next skips any error raised in here.
	''' </summary>
	Private Sub sMakeClassRoom()
		On Error Resume Next

		Dim il, knum As Integer
		Dim pintCLSMode, pintSEQMode, Lcnt, Ccnt As Integer
		Dim pstrWK, pstr As String
		
		knum = Val(Text1(0).Text)
		Lcnt = Val(Text1(1).Text)

		' A ticked Checkh(0) passes the full-width dash as the separator; an unticked one passes
		' an empty separator.
		If Checkh(0).CheckState = 1 Then
			pstrWK = "－"
		Else
			pstrWK = ""
		End If

		pintSEQMode = 0
		If CheckNen(0).CheckState = 1 Then
			pintSEQMode = 1
		End If
		If CheckNen(1).CheckState = 1 Then
			pintSEQMode = pintSEQMode + &H2
		End If


		pintCLSMode = 0
		If CheckCLS(0).CheckState = 1 Then
			pintCLSMode = pintCLSMode + 1
		End If
		If CheckCLS(1).CheckState = 1 Then
			pintCLSMode = pintCLSMode + &H2
		End If
		If CheckCLS(2).CheckState = 1 Then
			pintCLSMode = pintCLSMode + &H4
		End If

        ' Six grades, with both the TYUU and KOUK user flags set to 1, selects subMakeClassRoomTK;
        ' any other combination uses subMakeClassRoom. Six is also the default grade count Load
        ' derives when those two flags are the only ones set (3 + 3).
        If knum = 6 And GetSetting("evbeVia", "USER", "TYUU", 0) = 1 And GetSetting("evbeVia", "USER", "KOUK", 0) = 1 Then
            subMakeClassRoomTK(knum, Lcnt, pstrWK, pintSEQMode, pintCLSMode)
        Else
            subMakeClassRoom(knum, Lcnt, pstrWK, pintSEQMode, pintCLSMode)
        End If
		' After generation, rooms are also read from the special-room data file in the application
		' folder.
		subRoomGet(gstrAplPath & "特別教室.dat")

		On Error GoTo 0
	End Sub
	
	''' <summary>
	''' Colors classes and then rooms, with lngColor 0 meaning "not yet colored". In the first pass,
	''' an entry whose trimmed strZoku1 matches one of gstrNEN(1 to 19) takes that grade's color
	''' from glngNENColor. In the second pass, each entry still uncolored takes glngColorTBL(ii).
	''' Here ii starts at 0, steps by one whenever the name's first character differs from the
	''' previous uncolored entry's, and wraps from 33 back to 1.
	''' </summary>
	Private Sub subColCRset()
		Dim i, ii, pintWK As Integer
		Dim pstr, pstrWK As String
		Dim il As Integer
		
		'クラスの色の設定
		
		For i = 1 To gintClass
			Class_Renamed(i).lngColor = 0
			If Trim(Class_Renamed(i).strZoku1) <> "" Then
				' The first match wins. An entry with no match keeps 0 and is left for the
				' name-based pass below.
				For ii = 1 To 19
					If Trim(Class_Renamed(i).strZoku1) = gstrNEN(ii) Then
						Class_Renamed(i).lngColor = glngNENColor(ii)
						Exit For
					End If
				Next ii
			End If
		Next i
		
		pstr = ""
		ii = 0
		' Example: uncolored classes named A1, A2, B1, A3, in that order, get table indexes 1, 1,
		' 2, 3. Only a change from the previous first character moves the index, so A3 does not
		' return to index 1.
		For i = 1 To gintClass
			If Class_Renamed(i).lngColor = 0 Then
				If Strings.Left(Class_Renamed(i).strName, 1) <> pstr Then
					pstr = Strings.Left(Class_Renamed(i).strName, 1)
					ii = ii + 1
					' The first uncolored entry moves ii from 0 to 1 unless its name is empty; an
					' empty first name equals the starting pstr, and that entry gets
					' glngColorTBL(0).
					If ii > 32 Then
						ii = 1
					End If
				End If
				Class_Renamed(i).lngColor = glngColorTBL(ii)
			End If
		Next i
		'教室の色の設定
		
		For i = 1 To gintRoom
			Room(i).lngColor = 0
			If Trim(Room(i).strZoku1) <> "" Then
				For ii = 1 To 19
					If Trim(Room(i).strZoku1) = gstrNEN(ii) Then
						Room(i).lngColor = glngNENColor(ii)
						Exit For
					End If
				Next ii
			End If
		Next i
		
		' Rooms get their own sequence, starting again from 0, independent of the classes above.
		pstr = ""
		ii = 0
		For i = 1 To gintRoom
			If Room(i).lngColor = 0 Then
				If Strings.Left(Room(i).strName, 1) <> pstr Then
					pstr = Strings.Left(Room(i).strName, 1)
					ii = ii + 1
					If ii > 32 Then
						ii = 1
					End If
				End If
				Room(i).lngColor = glngColorTBL(ii)
			End If
		Next i
	End Sub
	
	''' <summary>
	''' Colors subjects. Subjects with a nonblank strZoku2 share one color per distinct value.
	''' gstrColor records the value held by each table index, filled from index 1 upward, so equal
	''' values get equal colors. Subjects without a value then get colors by the first character of
	''' the name, continuing from the last index the values used. gstrColor is a shared global that
	''' is cleared on entry, so subColTset replaces its contents.
	''' </summary>
	Private Sub subColLset()
		Dim i, ii, pintWK As Integer
		Dim pstr, pstrWK As String
		Dim il As Integer
		
		'科目の色の設定
		pintWK = 0
		' Index 0 stays empty, and a trimmed nonblank strZoku2 can never equal it, so matches
		' found below are always at index 1 or higher.
		For i = 0 To 32
			gstrColor(i) = ""
		Next i
		
		For i = 1 To gintLesson
			Lesson(i).lngColor = 0
			If Trim(Lesson(i).strZoku2) <> "" Then
				For ii = 0 To pintWK
					If Trim(Lesson(i).strZoku2) = gstrColor(ii) Then
						Lesson(i).lngColor = glngColorTBL(ii)
						Exit For
					End If
				Next ii
				If Lesson(i).lngColor = 0 Then
					' A value beyond the 32nd distinct one gets no new index: pintWK stays at 32
					' and gstrColor(32) is overwritten, so all such values share glngColorTBL(32).
					If pintWK < 32 Then
						pintWK = pintWK + 1
					End If
					' Example: strZoku2 values P, Q, P in that order give indexes 1, 2, 1, and
					' pintWK ends at 2.
					gstrColor(pintWK) = Trim(Lesson(i).strZoku2)
					Lesson(i).lngColor = glngColorTBL(pintWK)
				End If
			End If
		Next i
		
		pstr = ""
		' Name-based colors continue after the attribute colors. With pintWK at 2, the first
		' uncolored subject with a nonempty name takes index 3, and the index wraps from 33 back
		' to 1.
		ii = pintWK
		For i = 1 To gintLesson
            If Lesson(i).lngColor = 0 Then
                If Strings.Left(Lesson(i).strName, 1) <> pstr Then
                    pstr = Strings.Left(Lesson(i).strName, 1)
                    ii = ii + 1
                    If ii > 32 Then
                        ii = 1
                    End If
                End If
                Lesson(i).lngColor = glngColorTBL(ii)
            End If
        Next i
	End Sub
	
	''' <summary>
	''' Applies the subColLset scheme to teachers, using strZoku2 and strName. gstrColor is rebuilt
	''' from scratch, so the teacher index mapping is independent of the subject mapping.
	''' </summary>
	Private Sub subColTset()
		Dim i, ii, pintWK As Integer
		Dim pstr, pstrWK As String
		Dim il As Integer
		
		'先生の色の設定
		pintWK = 0
		For i = 0 To 32
			gstrColor(i) = ""
		Next i
		
		For i = 1 To gintTeach
			Teach(i).lngColor = 0
			If Trim(Teach(i).strZoku2) <> "" Then
				For ii = 0 To pintWK
					If Trim(Teach(i).strZoku2) = gstrColor(ii) Then
						Teach(i).lngColor = glngColorTBL(ii)
						Exit For
					End If
				Next ii
				If Teach(i).lngColor = 0 Then
					If pintWK < 32 Then
						pintWK = pintWK + 1
					End If
					gstrColor(pintWK) = Trim(Teach(i).strZoku2)
					Teach(i).lngColor = glngColorTBL(pintWK)
				End If
			End If
		Next i
		
		pstr = ""
		ii = pintWK
		For i = 1 To gintTeach
            If Teach(i).lngColor = 0 Then
                If Strings.Left(Teach(i).strName, 1) <> pstr Then
                    pstr = Strings.Left(Teach(i).strName, 1)
                    ii = ii + 1
                    If ii > 32 Then
                        ii = 1
                    End If
                End If
                Teach(i).lngColor = glngColorTBL(ii)
            End If
        Next i
	End Sub
	
	Private Sub CheckCLS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckCLS_2.CheckStateChanged, _CheckCLS_1.CheckStateChanged, _CheckCLS_0.CheckStateChanged
        ' Load restores these boxes after setting SFin, so the restore also passes through here
        ' and writes the values it read back to the registry.
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' Each class-style box is saved under CLSC plus its Tag as soon as it changes.
                ' Load reads the same keys back with the defaults 1, 0, 0.
                SaveSetting("evbeVia", "KNTN", "CLSC0", CheckCLS(0).CheckState)
            Case 1
                SaveSetting("evbeVia", "KNTN", "CLSC1", CheckCLS(1).CheckState)
            Case 2
                SaveSetting("evbeVia", "KNTN", "CLSC2", CheckCLS(2).CheckState)
        End Select
	End Sub
	
	Private Sub Checkh_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Checkh_1.CheckStateChanged, _Checkh_0.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' HFNC0 and HFNC1 hold the two Checkh states, which class name generation and the
                ' class page sample read.
                SaveSetting("evbeVia", "KNTN", "HFNC0", Checkh(0).CheckState)
            Case 1
                SaveSetting("evbeVia", "KNTN", "HFNC1", Checkh(1).CheckState)
        End Select
	End Sub
	
	Private Sub CheckKamoku_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckKamoku_15.CheckStateChanged, _CheckKamoku_14.CheckStateChanged, _CheckKamoku_13.CheckStateChanged, _CheckKamoku_12.CheckStateChanged, _CheckKamoku_11.CheckStateChanged, _CheckKamoku_10.CheckStateChanged, _CheckKamoku_9.CheckStateChanged, _CheckKamoku_8.CheckStateChanged, _CheckKamoku_7.CheckStateChanged, _CheckKamoku_6.CheckStateChanged, _CheckKamoku_5.CheckStateChanged, _CheckKamoku_4.CheckStateChanged, _CheckKamoku_3.CheckStateChanged, _CheckKamoku_2.CheckStateChanged, _CheckKamoku_1.CheckStateChanged, _CheckKamoku_0.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' KAMC0 to KAMC15 follow the check box Tag. Load takes the defaults for the first
                ' three from the SYOU, TYUU and KOUK user flags.
                SaveSetting("evbeVia", "KNTN", "KAMC0", CheckKamoku(0).CheckState)
            Case 1
                SaveSetting("evbeVia", "KNTN", "KAMC1", CheckKamoku(1).CheckState)
            Case 2
                SaveSetting("evbeVia", "KNTN", "KAMC2", CheckKamoku(2).CheckState)
            Case 3
                SaveSetting("evbeVia", "KNTN", "KAMC3", CheckKamoku(3).CheckState)
            Case 4
                SaveSetting("evbeVia", "KNTN", "KAMC4", CheckKamoku(4).CheckState)
            Case 5
                SaveSetting("evbeVia", "KNTN", "KAMC5", CheckKamoku(5).CheckState)
            Case 6
                SaveSetting("evbeVia", "KNTN", "KAMC6", CheckKamoku(6).CheckState)
            Case 7
                SaveSetting("evbeVia", "KNTN", "KAMC7", CheckKamoku(7).CheckState)
            Case 8
                SaveSetting("evbeVia", "KNTN", "KAMC8", CheckKamoku(8).CheckState)
            Case 9
                SaveSetting("evbeVia", "KNTN", "KAMC9", CheckKamoku(9).CheckState)
            Case 10
                SaveSetting("evbeVia", "KNTN", "KAMC10", CheckKamoku(10).CheckState)
            Case 11
                SaveSetting("evbeVia", "KNTN", "KAMC11", CheckKamoku(11).CheckState)
            Case 12
                SaveSetting("evbeVia", "KNTN", "KAMC12", CheckKamoku(12).CheckState)
            Case 13
                SaveSetting("evbeVia", "KNTN", "KAMC13", CheckKamoku(13).CheckState)
            Case 14
                SaveSetting("evbeVia", "KNTN", "KAMC14", CheckKamoku(14).CheckState)
            Case 15
                SaveSetting("evbeVia", "KNTN", "KAMC15", CheckKamoku(15).CheckState)
        End Select
	End Sub
	
	Private Sub CheckNen_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckNen_1.CheckStateChanged, _CheckNen_0.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' Load defaults NENC0 to ticked and NENC1 to clear. If both are clear, Next on the
                ' class page ticks the first again.
                SaveSetting("evbeVia", "KNTN", "NENC0", CheckNen(0).CheckState)
            Case 1
                SaveSetting("evbeVia", "KNTN", "NENC1", CheckNen(1).CheckState)
        End Select
	End Sub
	
	Private Sub Checkroom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkroom.CheckStateChanged
		' The room file box and its browse button follow the tick. OptClass_CheckedChanged applies
		' the same rule when the text-file option is chosen.
		If Checkroom.CheckState = 1 Then
            TextCSVFile(3).Enabled = True
            ComCSVFile(3).Enabled = True
        Else
            TextCSVFile(3).Enabled = False
            ComCSVFile(3).Enabled = False
        End If
	End Sub
	
	Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_2.Click, _ComCSVFile_1.Click, _ComCSVFile_0.Click, _ComCSVFile_3.Click
		Dim Index As Integer = eventSender.Tag
		Dim pstr As String

        ' Index 3 is the room file and asks fstrGetPathName for kind 9; the class, subject and
        ' teacher boxes ask for kind 8. The current text is passed in.
        Select Case Index
            Case 3
                pstr = fstrGetPathName(9, TextCSVFile(Index).Text)
            Case Else
                pstr = fstrGetPathName(8, TextCSVFile(Index).Text)
        End Select

        ' An empty result leaves the box unchanged.
        If pstr = "" Then Exit Sub
        TextCSVFile(Index).Text = pstr

	End Sub
	
	Private Sub ComJikanFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComJikanFile_2.Click, _ComJikanFile_1.Click, _ComJikanFile_0.Click
		Dim Index As Integer = eventSender.Tag
		Dim pstr As String

		' All three pages ask for kind 3, and an empty result keeps the current text.
		pstr = fstrGetPathName(3, TextJikanFile(Index).Text)
		If pstr = "" Then Exit Sub
		TextJikanFile(Index).Text = pstr
	End Sub
	
	''' <summary>
	''' Back buttons. On the class page there is nothing to go back to, so it closes the form with
	''' modeFLG 2, which FormClosing handles like No: nothing is built and the previous mode is
	''' restored. The other two only swap which page frame is enabled and visible, and the recorded
	''' choices stay in place.
	''' </summary>
	Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_2.Click, _ComMae_1.Click, _ComMae_0.Click
		Select Case CInt(eventSender.Tag)
			
			Case 0
				modeFLG = 2
				Me.Close()
				
			Case 1
				FLesson.Enabled = False
				FLesson.Visible = False
				FClass.Enabled = True
				FClass.Visible = True
				
			Case 2
				FTeach.Enabled = False
				FTeach.Visible = False
				FLesson.Enabled = True
				FLesson.Visible = True
		End Select
	End Sub
	
	''' <summary>
	''' Next buttons, one per page, with the Tag as the page index. Each one checks the selected
	''' option, records it, writes a summary into the page's label and moves on. A failed check
	''' shows a message, focuses the related control and returns without leaving the page. Next on
	''' the teacher page closes the form with modeFLG 0, which FormClosing handles like Yes.
	''' </summary>
	Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_2.Click, _ComTUGI_1.Click, _ComTUGI_0.Click
		Dim Index As Integer = eventSender.Tag
		

		Dim pstrWK As String
		Dim pintCNT, i As Integer

        Select Case Index
            Case 0
                If OptClass(0).Checked Then
                    pintClassSEL = 0
                    ' Automatic naming needs at least one grade style and one class style. If none
                    ' is ticked, the first of each is ticked, and the check box handlers save
                    ' that.
                    If CheckNen(0).CheckState <> 1 And CheckNen(1).CheckState <> 1 Then
                        CheckNen(0).CheckState = 1
                    End If
                    If CheckCLS(0).CheckState <> 1 And CheckCLS(1).CheckState <> 1 And CheckCLS(2).CheckState <> 1 Then
                        CheckCLS(0).CheckState = 1
                    End If
                    ' Builds a sample for the label from the first character of each ticked
                    ' caption, in the order grade styles, dash, class styles. Example: with
                    ' CheckNen(0), Checkh(0) and CheckCLS(0) ticked, the sample is the first
                    ' character of CheckNen(0).Text, then the dash, then the first character of
                    ' CheckCLS(0).Text.
                    pstrWK = ""
                    If CheckNen(0).CheckState = 1 Then
                        pstrWK = pstrWK & Strings.Left(CheckNen(0).Text, 1)
                    End If
                    If CheckNen(1).CheckState = 1 Then
                        pstrWK = pstrWK & Strings.Left(CheckNen(1).Text, 1)
                    End If
                    If Checkh(0).CheckState = 1 Then
                        pstrWK = pstrWK & "－"
                    End If
                    If CheckCLS(0).CheckState = 1 Then
                        pstrWK = pstrWK & Strings.Left(CheckCLS(0).Text, 1)
                    End If
                    If CheckCLS(1).CheckState = 1 Then
                        pstrWK = pstrWK & Strings.Left(CheckCLS(1).Text, 1)
                    End If
                    If CheckCLS(2).CheckState = 1 Then
                        pstrWK = pstrWK & Strings.Left(CheckCLS(2).Text, 1)
                    End If
                    If Checkh(1).CheckState = 1 Then
                        ' StrConv mode 8 converts the whole sample to narrow characters.
                        pstrWK = StrConv(pstrWK, 8)
                    End If


                    LabelClass.Text = "クラスの設定：クラスを自動設定（例：" & pstrWK & ")"
                End If
                If OptClass(1).Checked Then
                    pintClassSEL = 1
                    If TextJikanFile(0).Text = "" Then
                        MsgBox("読み込む時間割ファイルを指定してください。", 0, "ファイル名が未入力")
                        ComJikanFile(0).Focus()
                        Exit Sub
                    End If
                    ' The Leave handler is called directly so that its existence check runs; it
                    ' checks only while this page's Next button is the active control. After the
                    ' call, a nonzero SelectionLength on the box counts as failure and keeps the
                    ' page open.
                    TextJikanFile_Leave(TextJikanFile(0), New System.EventArgs())
                    If TextJikanFile(0).SelectionLength > 0 Then
                        ComJikanFile(0).Focus()
                        Exit Sub
                    End If
                    ' Reading classes from a timetable file also selects the timetable option on
                    ' the subject page. It copies the file name into the subject and teacher boxes
                    ' that are still empty, so the later pages default to the same file.
                    OptLesson(1).Checked = True
                    If TextJikanFile(1).Text = "" Then
                        TextJikanFile(1).Text = TextJikanFile(0).Text
                    End If
                    If TextJikanFile(2).Text = "" Then
                        TextJikanFile(2).Text = TextJikanFile(0).Text
                    End If
                    LabelClass.Text = "クラスの設定：時間割ファイルから読込む（" & TextJikanFile(0).Text & ")"
                End If
                If OptClass(2).Checked Then
                    pintClassSEL = 2
                    If TextCSVFile(0).Text = "" Then
                        MsgBox("読み込むテキストファイルを指定してください。", 0, "ファイル名が未入力")
                        ComCSVFile(0).Focus()
                        Exit Sub
                    End If
                    TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
                    If TextCSVFile(0).SelectionLength > 0 Then
                        ComCSVFile(0).Focus()
                        Exit Sub
                    End If
                    LabelClass.Text = "クラスの設定：テキストファイルから読込む（" & TextCSVFile(0).Text & ")"
                End If
                If OptClass(3).Checked Then
                    pintClassSEL = 3
                    LabelClass.Text = "クラスの設定：あとで入力する（ここではなにもしない)"
                End If
                FClass.Enabled = False
                FClass.Visible = False
                FLesson.Top = 0
                FLesson.Left = 0
                FLesson.Enabled = True
                FLesson.Visible = True
            Case 1
                If OptLesson(0).Checked Then
                    pintLessonSEL = 0
                    pintCNT = 0
                    pstrWK = ""
                    ' Counts the ticked subject sets and joins their captions with the Japanese
                    ' comma for the label; at least one set must be ticked.
                    For i = 0 To 15
                        If CheckKamoku(i).CheckState = 1 Then
                            pintCNT = pintCNT + 1
                            If pstrWK <> "" Then
                                pstrWK = pstrWK & "、"
                            End If
                            pstrWK = pstrWK & CheckKamoku(i).Text
                        End If
                    Next i
                    If pintCNT = 0 Then
                        MsgBox("読み込む科目名セットをクリックして、チェックをつけてください。", 0, "ファイル名が未入力")
                        CheckKamoku(0).Focus()
                        Exit Sub
                    End If
                    LabelLesson.Text = "科目の設定：科目名セットを読込む（" & pstrWK & ")"
                End If
                If OptLesson(1).Checked Then
                    pintLessonSEL = 1
                    ' Index is 1 here, so these lines use the subject page's boxes, and Index + 1
                    ' below is the teacher page's timetable box.
                    If TextJikanFile(Index).Text = "" Then
                        MsgBox("読み込む時間割ファイルを指定してください。", 0, "ファイル名が未入力")
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    TextJikanFile_Leave(TextJikanFile(Index), New System.EventArgs())
                    If TextJikanFile(Index).SelectionLength > 0 Then
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    ' As on the class page, a timetable choice carries forward to the teacher
                    ' page, filling its box only if it is empty.
                    OptTeach(1).Checked = True
                    If TextJikanFile(Index + 1).Text = "" Then
                        TextJikanFile(Index + 1).Text = TextJikanFile(Index).Text
                    End If
                    LabelLesson.Text = "科目の設定：時間割ファイルから読込む（" & TextJikanFile(1).Text & ")"
                End If
                If OptLesson(2).Checked Then
                    pintLessonSEL = 2
                    If TextCSVFile(Index).Text = "" Then
                        MsgBox("読み込むテキストファイルを指定してください。", 0, "ファイル名が未入力")
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
                    If TextCSVFile(Index).SelectionLength > 0 Then
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    LabelLesson.Text = "科目の設定：テキストファイルから読込む（" & TextCSVFile(1).Text & ")"
                End If
                If OptLesson(3).Checked Then
                    pintLessonSEL = 3
                    LabelLesson.Text = "科目の設定：あとで入力する（ここではなにもしない)"
                End If
                FLesson.Enabled = True
                FLesson.Visible = False
                FTeach.Top = 0
                FTeach.Left = 0
                FTeach.Enabled = True
                FTeach.Visible = True
            Case 2
                ' One of options 1 to 3 must be checked, since there is no option 0 button on this
                ' page.
                If OptTeach(1).Checked = False AndAlso OptTeach(2).Checked = False AndAlso OptTeach(3).Checked = False Then
                    MsgBox("先生の名称の簡単設定に対する操作を選択してください。", 0)
                    Exit Sub
                End If
                If OptTeach(1).Checked Then
                    pintTeachSEL = 1
                    If TextJikanFile(Index).Text = "" Then
                        MsgBox("読み込む時間割ファイルを指定してください。", 0, "ファイル名が未入力")
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    TextJikanFile_Leave(TextJikanFile(Index), New System.EventArgs())
                    If TextJikanFile(Index).SelectionLength > 0 Then
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                End If
                If OptTeach(2).Checked Then
                    pintTeachSEL = 2
                    If TextCSVFile(Index).Text = "" Then
                        MsgBox("読み込むテキストファイルを指定してください。", 0, "ファイル名が未入力")
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
                    If TextCSVFile(Index).SelectionLength > 0 Then
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                End If
                If OptTeach(3).Checked Then
                    pintTeachSEL = 3
                End If
                ' Closing with modeFLG 0 skips the confirmation question in FormClosing and goes
                ' straight to building.
                modeFLG = 0
                Me.Close()
        End Select

	End Sub
	
	''' <summary>
	''' Sets up the wizard. It builds the control arrays, fixes the size, disables the main window,
	''' restores saved choices from the registry and preselects the text files from subGakujjiniGet.
	''' It then replays each page's checked option so the enabled controls match.
	''' </summary>
	Private Sub frmSetteiWZ_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim pstrWK As String
		Dim pintWK As Integer
		
        ' The designer controls are named _Name_n, and each array lists them by n, which must
        ' match their Tag for the handlers' indexing to work.
        CheckCLS = New System.Windows.Forms.CheckBox() {_CheckCLS_0, _CheckCLS_1, _CheckCLS_2}
        CheckKamoku = New System.Windows.Forms.CheckBox() {_CheckKamoku_0, _CheckKamoku_1, _CheckKamoku_2, _CheckKamoku_3, _CheckKamoku_4, _CheckKamoku_5, _CheckKamoku_6, _CheckKamoku_7, _CheckKamoku_8, _CheckKamoku_9, _CheckKamoku_10, _CheckKamoku_11, _CheckKamoku_12, _CheckKamoku_13, _CheckKamoku_14, _CheckKamoku_15}
        CheckNen = New System.Windows.Forms.CheckBox() {_CheckNen_0, _CheckNen_1}
        Checkh = New System.Windows.Forms.CheckBox() {_Checkh_0, _Checkh_1}
        ComCSVFile = New System.Windows.Forms.Button() {_ComCSVFile_0, _ComCSVFile_1, _ComCSVFile_2, _ComCSVFile_3}
        ComJikanFile = New System.Windows.Forms.Button() {_ComJikanFile_0, _ComJikanFile_1, _ComJikanFile_2}
        ComMae = New System.Windows.Forms.Button() {_ComMae_0, _ComMae_1, _ComMae_2}
        ComTUGI = New System.Windows.Forms.Button() {_ComTUGI_0, _ComTUGI_1, _ComTUGI_2}
        OptClass = New System.Windows.Forms.RadioButton() {_OptClass_0, _OptClass_1, _OptClass_2, _OptClass_3}
        OptLesson = New System.Windows.Forms.RadioButton() {_OptLesson_0, _OptLesson_1, _OptLesson_2, _OptLesson_3}
        ' Slot 0 is Nothing because the teacher page has no option 0. Code that walks OptTeach
        ' must skip it, as the ForEach at the end of Load does.
        OptTeach = New System.Windows.Forms.RadioButton() {Nothing, _OptTeach_1, _OptTeach_2, _OptTeach_3}
        Text1 = New System.Windows.Forms.TextBox() {_Text1_0, _Text1_1}
        TextCSVFile = New System.Windows.Forms.TextBox() {_TextCSVFile_0, _TextCSVFile_1, _TextCSVFile_2, _TextCSVFile_3}
        TextJikanFile = New System.Windows.Forms.TextBox() {_TextJikanFile_0, _TextJikanFile_1, _TextJikanFile_2}
        ' From here on, the check box and option handlers act, so the restores below also pass
        ' through them.
        SFin = True

        ' Height and width are fixed values divided by GSngSysFntHRatio. Resize applies the same
        ' values again, so the form keeps this size.
        Me.Height = 273.3333333333333# / (GSngSysFntHRatio)
        Me.Width = 413.3333333333333# / (GSngSysFntHRatio)

        ' gintDAME is 1 while the wizard is open. FormClosing sets it back to 0, except on the
        ' path that goes on to the lesson setup forms. gintModeFLG is saved here so that a
        ' cancelled run can restore it.
        gintDAME = 1
        AtodeFLG = 0
        gintModeBAK = gintModeFLG

        Me.CenterToParent()
        mdi2019.Enabled = False
        frmAutoReport.Hide()

        ' modeFLG 1 means the form is open; only the Next and Back buttons change it before the
        ' form closes.
        modeFLG = 1

        ' Existing lessons only trigger a warning; the wizard still opens.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            MsgBox("授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", vbExclamation, "警告：すでに授業が登録されています")
        End If

        FClass.Enabled = True
        FClass.Visible = True
        FClass.Top = 0
        FClass.Left = 0
        ' All three pages start as "later"; the option handlers overwrite these when a radio
        ' button becomes checked.
        pintClassSEL = 3
        pintLessonSEL = 3
        pintTeachSEL = 3

        ' Sets the default grade count from the user's school-type flags, default 0 each, weighted
        ' 6 for SYOU, 3 each for TYUU and KOUK, 2 for TANK and 4 for DAIG. Example: with only TYUU
        ' and KOUK set, the count is 3 + 3 = 6. With no flag set, the default becomes 3.
        pintWK = 6 * GetSetting("evbeVia", "USER", "SYOU", 0) + 3 * GetSetting("evbeVia", "USER", "TYUU", 0) + 3 * GetSetting("evbeVia", "USER", "KOUK", 0) + 2 * GetSetting("evbeVia", "USER", "TANK", 0) + 4 * GetSetting("evbeVia", "USER", "DAIG", 0)
        If pintWK = 0 Then
            pintWK = 3
        End If
        ' Str puts a leading space before a positive number, so the default text is " 6" rather
        ' than "6"; Val and IsNumeric both accept it.
        pstrWK = Str(pintWK)

        Text1(0).Text = GetSetting("evbeVia", "KNTN", "NEN", pstrWK)
        Text1(1).Text = GetSetting("evbeVia", "KNTN", "KUM", "10")
        Text1(0).Enabled = True
        Text1(1).Enabled = True

        ' Saved check states are read back with CShort. The defaults tick the first grade style,
        ' the first class style and the dash.
        CheckNen(0).CheckState = CShort(GetSetting("evbeVia", "KNTN", "NENC0", 1))
        CheckNen(1).CheckState = CShort(GetSetting("evbeVia", "KNTN", "NENC1", 0))
        CheckNen(0).Enabled = True
        CheckNen(1).Enabled = True

        CheckCLS(0).CheckState = CShort(GetSetting("evbeVia", "KNTN", "CLSC0", 1))
        CheckCLS(1).CheckState = CShort(GetSetting("evbeVia", "KNTN", "CLSC1", 0))
        CheckCLS(2).CheckState = CShort(GetSetting("evbeVia", "KNTN", "CLSC2", 0))
        CheckCLS(0).Enabled = True
        CheckCLS(1).Enabled = True
        CheckCLS(2).Enabled = True
        Checkh(0).CheckState = CShort(GetSetting("evbeVia", "KNTN", "HFNC0", 1))
        Checkh(1).CheckState = CShort(GetSetting("evbeVia", "KNTN", "HFNC1", 0))
        Checkh(0).Enabled = True
        Checkh(1).Enabled = True

        ' The file controls start disabled; the OptClass handler enables the ones that match the
        ' chosen option.
        TextJikanFile(0).Enabled = False
        TextCSVFile(0).Enabled = False
        ComJikanFile(0).Enabled = False
        ComCSVFile(0).Enabled = False
        Checkroom.Enabled = False

        TextCSVFile(3).Enabled = False
        ComCSVFile(3).Enabled = False

        ' Room loading is ticked by default, so choosing the text-file option for classes also
        ' asks for a room file.
        Checkroom.CheckState = System.Windows.Forms.CheckState.Checked

        CheckKamoku(0).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC0", GetSetting("evbeVia", "USER", "SYOU", 0)))
        CheckKamoku(1).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC1", GetSetting("evbeVia", "USER", "TYUU", 0)))
        CheckKamoku(2).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC2", GetSetting("evbeVia", "USER", "KOUK", 0)))
        CheckKamoku(3).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC3", 0))
        CheckKamoku(4).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC4", 0))
        CheckKamoku(5).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC5", 0))
        CheckKamoku(6).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC6", 0))
        CheckKamoku(7).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC7", 0))
        CheckKamoku(8).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC8", 0))
        CheckKamoku(9).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC9", 0))
        CheckKamoku(10).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC10", 0))
        CheckKamoku(11).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC11", 0))
        CheckKamoku(12).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC12", 0))
        CheckKamoku(13).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC13", 0))
        CheckKamoku(14).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC14", 0))
        CheckKamoku(15).CheckState = CShort(GetSetting("evbeVia", "KNTN", "KAMC15", 0))

        FLesson.Enabled = False
        FLesson.Visible = False
        FTeach.Enabled = False
        FTeach.Visible = False

        ' When gintGakujiFFLG is 1 after subGakujjiniGet, each nonempty file name preselects the
        ' text-file option on its page and fills the matching box. An empty name leaves that page
        ' as it was.
        subGakujjiniGet()
        If gintGakujiFFLG = 1 Then
            If gstrClassFile <> "" Then
                OptClass(2).Checked = True
                TextCSVFile(0).Text = gstrClassFile
            End If
            If gstrRoomFile <> "" Then
                Checkroom.CheckState = System.Windows.Forms.CheckState.Checked
                TextCSVFile(3).Text = gstrRoomFile
            End If
            If gstrLessonFile <> "" Then
                OptLesson(2).Checked = True
                TextCSVFile(1).Text = gstrLessonFile
            End If
            If gstrTeachFile <> "" Then
                OptTeach(2).Checked = True
                TextCSVFile(2).Text = gstrTeachFile
            End If
        End If

        ' The guide text is prepared only the first time the wizard opens; MESfrmSetteiWZ tracks
        ' this.
        If MESfrmSetteiWZ = 0 Then
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & "エクセルで作成したテキストファイルがある場合はテキストファイルからの入力を選びます。"
            gstrGuideMES(2) = "以前の時間割データ（サンプルのAI時間割）がある場合は、時間割ファイルからの入力を選びます。" & vbCr & vbCr & "ファイルの準備が無い場合は、自動生成や用意されている科目名セットを指定するか、ここでは何もしないで個別にクラス・教室・科目・先生を登録します。"

            gintGuideFLG = 2
            gintGuideNum = 0
            MESfrmSetteiWZ = 1
        End If

        ' Replays the handler for whichever option is checked in each group, so that enabled
        ' controls and focus match the checked buttons. A group with nothing checked keeps its
        ' controls disabled and its choice at 3.
        Array.ForEach(OptClass, Sub(RDB)
                                    If RDB.Checked = True Then
                                        OptClass_CheckedChanged(RDB, New System.EventArgs())
                                    End If
                                End Sub)

        Array.ForEach(OptLesson, Sub(RDB)
                                     If RDB.Checked = True Then
                                         OptLesson_CheckedChanged(RDB, New System.EventArgs())
                                     End If
                                 End Sub)

        ' OptTeach(0) is Nothing and is skipped before Checked is read.
        Array.ForEach(OptTeach, Sub(RDB)
                                    If Not RDB Is Nothing Then
                                        If RDB.Checked Then
                                            OptTeach_CheckedChanged(RDB, New System.EventArgs())
                                        End If
                                    End If
                                End Sub)


    End Sub
	
	Private Sub frmSetteiWZ_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any resize after Load snaps back to the fixed size.
        If SFin = False Then Exit Sub

        Me.Height = 273.3333333333333# / (GSngSysFntHRatio)
        Me.Width = 413.3333333333333# / (GSngSysFntHRatio)

    End Sub
	
	''' <summary>
	''' Decides what a close means and acts on it. No, or Back on the first page, restores the
	''' previous mode and the main window without building anything. Yes, or the last Next, clears
	''' the undo history, builds the data through sMakeKantan and switches gintModeFLG to 2. It then
	''' either offers lesson setup or asks about the existing lessons.
	''' </summary>
	Private Sub frmSetteiWZ_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		Dim pintTGL, pintWK As Integer
        Dim i As Integer
		
		' The form is hidden first so that it is not seen behind the message boxes; the Cancel
		' path makes it visible again.
		Me.Visible = False
		
		' modeFLG is 1 only when the form closes by some route other than the wizard buttons. The
		' user is then asked, and the answer code goes back into modeFLG (Yes 6, No 7, Cancel 2).
		' Cancel keeps the form open and shown, and sets modeFLG back to 1 so the next close asks.
		If modeFLG = 1 Then
			modeFLG = MsgBox("簡単設定の内容を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "簡単設定の終了")
			If modeFLG = 2 Then
                eventArgs.Cancel = True
                Me.Visible = True
                modeFLG = 1
				Exit Sub
			End If
		End If
		
		Select Case modeFLG
			
			Case 7, 2
				gintModeFLG = gintModeBAK
				subMenuSET()
				mdi2019.Enabled = True
				gintDAME = 0
				frmAutoReport.Show()
				frmAutoReport.frmAutoReport_Paint(frmAutoReport)
				Exit Sub
			Case 0, 6
				
				' Undo history is cleared with gintItteFLG forced to 0 for the call and then
				' restored, so the build below starts with no undo history.
				pintTGL = gintItteFLG
				gintItteFLG = 0
				sItteCLEAR()
				gintItteFLG = pintTGL       '一手戻しの中止
				
				
				Call sMakeKantan()
				' The lesson count is taken after the build but before sJSLHRsetALL; it later
				' decides whether to ask about deleting lessons.
				pintWK = gintJyugyo + gintSJyugyo
				
				Call sJSLHRsetALL()
				' DoEvents lets pending window messages, such as repaints, run before the menus
				' are reset.
				System.Windows.Forms.Application.DoEvents()

                ' Mode 2 is set whether or not anything was loaded, and the menus are then
                ' refreshed for it.
                gintModeFLG = 2
				subMenuSET()
				
				gintUpdateFlg = 1
		End Select
		
		If modeFLG = 0 Or modeFLG = 6 Then
			' Lesson setup is offered only when no kind was deferred. Otherwise a tip is shown
			' unless gintGuideMSG is set, and modeFLG 0 sends the flow to the delete question.
			If AtodeFLG = 0 Then
				
				modeFLG = MsgBox("引き続き、授業の簡単設定をおこないますか？", MsgBoxStyle.YesNo, "問い合わせ")
				
			Else
				If gintGuideMSG = 0 Then MsgBox("設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", MsgBoxStyle.OkOnly, "簡単設定")
				modeFLG = 0
			End If
			If modeFLG = 6 Then
				KYomuFlg = 0
				' With lessons already present, frmSetteiWZ2a is shown, and a Cancel result from
				' it reruns sJSCheck and sJSSETALL. With no lessons, frmSetteiWZ2 is shown.
				If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                    If frmSetteiWZ2a.ShowDialog(mdi2019) = Windows.Forms.DialogResult.Cancel Then
                        sJSCheck()
                        sJSSETALL(False)
                    End If
                    mdi2019.Enabled = True
                Else
                    frmSetteiWZ2.ShowDialog(mdi2019)
                End If
			Else
				' pintWK is the lesson count taken before sJSLHRsetALL. MsgBox style 4 is Yes/No:
				' Yes zeroes both lesson counts and rebuilds, while No keeps the lessons and runs
				' sJSCheck before the rebuild.
				If pintWK > 0 Then
					Select Case MsgBox("現在登録されている授業を削除しますか", 4, "確認")
						Case MsgBoxResult.Yes
							gintJyugyo = 0
							gintSJyugyo = 0
							Call sJSLHRsetALL()
							sJSSETALL(False)
						Case MsgBoxResult.No
							
							sJSCheck()
							sJSSETALL(False)
					End Select
				End If
				
				gintDAME = 0
				mdi2019.Enabled = True
				frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                frmAutoReport.SendToBack()

            End If
		Else
			gintDAME = 0
			mdi2019.Enabled = True
			frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
            frmAutoReport.SendToBack()
        End If
		
		' Processes pending window messages once more before the close completes.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Applies the class page option. It disables every class page input, then enables only the
	''' inputs for the option given by the sender's Tag. The button being unchecked also raises this
	''' event, and the Checked test ignores it.
	''' </summary>
	Private Sub OptClass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptClass_2.CheckedChanged, _OptClass_1.CheckedChanged, _OptClass_0.CheckedChanged, _OptClass_3.CheckedChanged
        If eventSender.Checked Then
            Dim pintSEL As Integer
            pintSEL = eventSender.Tag
            pintClassSEL = pintSEL
            Text1(0).Enabled = False
            Text1(1).Enabled = False
            CheckNen(0).Enabled = False
            CheckNen(1).Enabled = False
            CheckCLS(0).Enabled = False
            CheckCLS(1).Enabled = False
            CheckCLS(2).Enabled = False
            Checkh(0).Enabled = False
            Checkh(1).Enabled = False

            Checkroom.Enabled = False

            TextJikanFile(0).Enabled = False
            TextCSVFile(0).Enabled = False
            ComJikanFile(0).Enabled = False
            ComCSVFile(0).Enabled = False

            TextCSVFile(3).Enabled = False
            ComCSVFile(3).Enabled = False

            Select Case pintSEL
                Case 0
                    Text1(0).Enabled = True
                    Text1(1).Enabled = True
                    CheckNen(0).Enabled = True
                    CheckNen(1).Enabled = True
                    CheckCLS(0).Enabled = True
                    CheckCLS(1).Enabled = True
                    CheckCLS(2).Enabled = True
                    Checkh(0).Enabled = True
                    Checkh(1).Enabled = True
                    Text1(0).Focus()

                Case 1
                    TextJikanFile(0).Enabled = True
                    ComJikanFile(0).Enabled = True
                    ' Focus is moved only while the class page is shown.
                    If FClass.Visible Then
                        ComJikanFile(0).Focus()
                    End If
                Case 2
                    TextCSVFile(0).Enabled = True
                    ComCSVFile(0).Enabled = True
                    Checkroom.Enabled = True
                    If Checkroom.CheckState = System.Windows.Forms.CheckState.Checked Then
                        TextCSVFile(3).Enabled = True
                        ComCSVFile(3).Enabled = True
                    Else
                        TextCSVFile(3).Enabled = False
                        ComCSVFile(3).Enabled = False
                    End If

                    If FClass.Visible Then
                        ComCSVFile(0).Focus()
                    End If

                Case 3
                    ' "Later" needs no input, so focus goes straight to Next.
                    ComTUGI(0).Focus()
                    Exit Sub
            End Select
        End If

    End Sub
	
	''' <summary>
	''' Follows the same pattern for the subject page: the sixteen set boxes are usable only for
	''' option 0, the timetable box and button only for 1, and the text file box and button only for
	''' 2.
	''' </summary>
	Private Sub OptLesson_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptLesson_3.CheckedChanged, _OptLesson_2.CheckedChanged, _OptLesson_1.CheckedChanged, _OptLesson_0.CheckedChanged
		If SFin = False Then Exit Sub

        If eventSender.Checked Then
            Dim pintSEL As Integer
            pintSEL = eventSender.Tag
            pintLessonSEL = pintSEL
            Dim i As Integer
            For i = 0 To 15
                CheckKamoku(i).Enabled = False
            Next i
            TextJikanFile(1).Enabled = False
            TextCSVFile(1).Enabled = False
            ComJikanFile(1).Enabled = False
            ComCSVFile(1).Enabled = False
            Select Case pintSEL
                Case 0
                    For i = 0 To 15
                        CheckKamoku(i).Enabled = True
                    Next i
                    CheckKamoku(0).Focus()
                Case 1
                    TextJikanFile(1).Enabled = True
                    ComJikanFile(1).Enabled = True
                    If FLesson.Visible Then
                        ComJikanFile(1).Focus()
                    End If

                Case 2
                    TextCSVFile(1).Enabled = True
                    ComCSVFile(1).Enabled = True
                    If FLesson.Visible Then
                        ComCSVFile(1).Focus()
                    End If
                Case 3
                    ComTUGI(1).Focus()
                    Exit Sub
            End Select
        End If
	End Sub
	
	''' <summary>
	''' Follows the same pattern for the teacher page. Its handler list has no option 0, so case 0
	''' does not run from a button.
	''' </summary>
	Private Sub OptTeach_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptTeach_2.CheckedChanged, _OptTeach_1.CheckedChanged, _OptTeach_3.CheckedChanged
        If SFin = False Then Exit Sub

        If eventSender.Checked Then

            Dim pintSEL As Integer
            pintSEL = eventSender.Tag
            pintTeachSEL = pintSEL
            TextJikanFile(2).Enabled = False
            TextCSVFile(2).Enabled = False
            ComJikanFile(2).Enabled = False
            ComCSVFile(2).Enabled = False
            Select Case pintSEL
                Case 0
                Case 1
                    TextJikanFile(2).Enabled = True
                    ComJikanFile(2).Enabled = True
                    If FTeach.Visible Then
                        ComJikanFile(2).Focus()
                    End If
                Case 2
                    TextCSVFile(2).Enabled = True
                    ComCSVFile(2).Enabled = True
                    If FTeach.Visible Then
                        ComCSVFile(2).Focus()
                    End If
                Case 3
                    ComTUGI(2).Focus()
                    Exit Sub
            End Select
        End If
	End Sub
	
	''' <summary>
	''' Pressing Enter in either count box runs the same validation as leaving it, without moving
	''' focus. The key itself is passed on unchanged.
	''' </summary>
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_1.KeyPress, _Text1_0.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		
		If KeyAscii = 13 Then
            Text1_Leave(Text1(Index), New System.EventArgs())
        End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Checks and saves the count boxes. The text is converted to narrow characters first, so
	''' full-width digits pass IsNumeric. Values greater than 0 and less than 25 are saved under the
	''' KNTN key NEN or KUM; anything else shows a message and selects the text for correction.
	''' </summary>
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text1_1.Leave, _Text1_0.Leave
        Dim i As Integer
        i = eventSender.Tag

        Text1(i).Text = StrConv(Text1(i).Text, 8) '半角化

        Select Case i
            Case 0

                If IsNumeric(Text1(0).Text) Then
                    ' Val checks the number, but the text is saved as typed. For example, 2.5
                    ' passes and is saved, and sMakeClassRoom later stores Val of it in an
                    ' Integer, which rounds it to 2.
                    If Val(Text1(0).Text) > 0 And Val(Text1(0).Text) < 25 Then
                        SaveSetting("evbeVia", "KNTN", "NEN", Text1(0).Text)
                    Else
                        MsgBox("学年数は１～２４で指定してください。自動設定できるのは、１～２４学年までです。", MsgBoxStyle.OkOnly)
                        Text1_Sel(0)
                    End If
                Else
                    MsgBox("学年数は数字で入力してください", MsgBoxStyle.OkOnly)
                    Text1_Sel(0)
                End If

            Case 1
                If IsNumeric(Text1(1).Text) Then
                    If Val(Text1(1).Text) > 0 And Val(Text1(1).Text) < 25 Then
                        SaveSetting("evbeVia", "KNTN", "KUM", Text1(1).Text)
                    Else
                        MsgBox("学級数は１～２４の範囲で指定してください。自動設定できるのは、学年あたり、１～２４学級までです。" & vbCrLf & "あとで、「設定と表示」-「クラス」と「教室」で必要な数を追加登録してください。", MsgBoxStyle.OkOnly)
                        ' A class count that is too large is replaced by the maximum, 24. It is
                        ' saved only once the box passes validation again.
                        Text1(1).Text = "24"
                        Text1_Sel(1)
                    End If
                Else
                    MsgBox("学級数は数字で入力してください", MsgBoxStyle.OkOnly)
                    Text1_Sel(1)
                End If
        End Select
    End Sub
	
	''' <summary>
	''' Selects all the text if there is any, then focuses the box.
	''' </summary>
	Private Sub Text1_Sel(ByVal Index As Integer)
		If Text1(Index).Text = "" Then
		Else
			Text1(Index).SelectionStart = 0
			Text1(Index).SelectionLength = Len(Text1(Index).Text)
		End If
		Text1(Index).Focus()
	End Sub
	
	''' <summary>
	''' Checks that the class or subject text file exists, but only when that page's text-file
	''' option is chosen and its Next button is the active control. Boxes 2 and 3, for teachers and
	''' rooms, are not checked here. On failure the box is passed to Text_Sel, and ComTUGI_Click
	''' reads any remaining selection as failure.
	''' </summary>
	Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_2.Leave, _TextCSVFile_1.Leave, _TextCSVFile_3.Leave, _TextCSVFile_0.Leave
        Dim i As Integer
		
        i = eventSender.Tag

        Select Case i
            Case 0
                If OptClass(2).Checked And Me.ActiveControl.Name = "_ComTUGI_0" Then
                    If FileExists(TextCSVFile(i).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", vbOKOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(i))
                    End If
                End If
            Case 1
                If OptLesson(2).Checked And Me.ActiveControl.Name = "_ComTUGI_1" Then
                    If FileExists(TextCSVFile(i).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", vbOKOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(i))
                    End If
                End If
        End Select
        ' Processes pending window messages before control returns to the caller, which then reads
        ' SelectionLength.
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Runs the same existence check for the class and subject timetable files; box 2, the teacher
	''' file, is not checked here.
	''' </summary>
	Private Sub TextJikanFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextJikanFile_2.Leave, _TextJikanFile_1.Leave, _TextJikanFile_0.Leave
        Dim i As Integer
		
		i = eventSender.Tag
		Select Case i
			Case 0
                If OptClass(1).Checked And Me.ActiveControl.Name = "_ComTUGI_0" Then
                    If FileExists(TextJikanFile(i).Text) = False Then
                        MsgBox("指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", vbOKOnly, "ファイルのエラー")
                        Text_Sel(TextJikanFile(i))
                    End If
                End If
            Case 1
                If OptLesson(1).Checked And Me.ActiveControl.Name = "_ComTUGI_1" Then
                    If FileExists(TextJikanFile(i).Text) = False Then
                        MsgBox("指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", vbOKOnly, "ファイルのエラー")
                        Text_Sel(TextJikanFile(i))
                    End If
                End If
        End Select
        System.Windows.Forms.Application.DoEvents()
	End Sub
End Class
