' Provides the file and settings routines for the timetable program. fstrGetPathName drives the
' shared open and save dialogs. subGetNewFile loads a timetable from the path in gstrDESTPATH into
' the global class, lesson, teacher, elective and KOMA arrays, and calls subStarChg between
' sections to animate a progress picture. fstrAstrMake builds the 96-character slot grids that
' loading stores and maps, so gintDMAX and gintHMAX must be set before it runs. The other routines
' read and write print and user settings, open the help guide, and turn a 1-based slot number into
' day and period labels.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module fileout
	'
	'ファイル読み書き関係処理
	'

	Public gstrUserSuu As String '全教員数
	''' <summary>
	''' Path that subGetNewFile reads; it is reset to "" when reading the file fails, so callers can
	''' see that nothing was loaded.
	''' </summary>
	Public gstrDESTPATH As String
	Public gstrDataFileName As String
	Public gstrTEMP As String '処理用
	'
	Private tempKOMA() As LessonSlotId

	''' <summary>
	''' Selectors passed to fstrGetPathName; each one picks a dialog title, filter, default
	''' extension and dialog.
	''' </summary>
	Public Const gconstFileoutTypeV3 As Short = 0
	Public Const gconstFileoutOpen As Short = 1
	Public Const gconstFileoutTypeNe As Short = 2
	Public Const gconstFileoutSaveAs As Short = 11
	Public Const gconstFilePrint As Short = 19
	'
	Public Const gconstFileoutOk As Short = 101
	Public Const gconstFileoutCancel As Short = 102
	'
	Public Const gconstFileoutFilter0 As String = "すべてのファイル (*.*)|*.*"
	''' <summary>
	''' Filter strings in "description|pattern" form, as the dialogs' Filter property expects.
	''' </summary>
	Public Const gconstFileoutFilter1 As String = "時間割データ (*.idd)|*.idd"
	Public Const gconstFileoutFilter2 As String = "時間割データ (*.ide)|*.ide"
	Public Const gconstFileoutFilter3 As String = "年間実績データ (*.idj)|*.idj"
	Public Const gconstFileoutFilter4 As String = "テキスト(CSV)形式データ (*.txt)|*.txt"
	Public Const gconstFileoutFilter5 As String = "年間計画データ (*.idn)|*.idn"
	''' <summary>
	''' Advances a frame counter that persists between calls and draws that ImageList frame into the
	''' picture box. The bitmap is created on first use to match the box's client area.
	''' </summary>
	Public Sub subStarChg()
		If frmMsg.Pict1.Image Is Nothing Then
			frmMsg.Pict1.Image = New System.Drawing.Bitmap(frmMsg.Pict1.ClientRectangle.Width, frmMsg.Pict1.ClientRectangle.Height)
		End If
		' Static keeps the frame between calls; it runs 1 to 8 and then 0, giving nine frames in
		' turn.
		Static snum As Short = 0
		snum = snum + 1
		If (snum > 8) Then snum = 0
		Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(frmMsg.Pict1.Image)
			frmMsg.ImageList1.Draw(g, 0, 0, snum)
		End Using
		frmMsg.Refresh()
	End Sub
	''' <summary>
	''' Returns the chosen path, or "" when the dialog is cancelled or raises an error. intSEL
	''' values other than 0, 1, 11 and 19 return Nothing. The open and save dialogs are kept on the
	''' same file name.
	''' </summary>
	Public Function fstrGetPathName(ByRef intSEL As Short) As String
		Dim STRPATHfn As String
		Select Case intSEL
			Case gconstFileoutTypeV3
				MdiStartForm.cdlgMdiOpen.Title = "Ｖ３形式ファイル(CLASS001)を指定"
				MdiStartForm.cdlgMdiSave.Title = "Ｖ３形式ファイル(CLASS001)を指定"
				MdiStartForm.cdlgMdiOpen.FileName = "CLASS001"
				MdiStartForm.cdlgMdiSave.FileName = "CLASS001"
				MdiStartForm.cdlgMdiOpen.DefaultExt = ""
				MdiStartForm.cdlgMdiSave.DefaultExt = ""
				MdiStartForm.cdlgMdiOpen.Filter = gconstFileoutFilter0
				MdiStartForm.cdlgMdiSave.Filter = gconstFileoutFilter0
				MdiStartForm.cdlgMdiOpen.CheckFileExists = True
				MdiStartForm.cdlgMdiOpen.CheckPathExists = True
				MdiStartForm.cdlgMdiOpen.ShowReadOnly = False

				' Any exception raised while the dialog is shown jumps to the label, which clears
				' the handler and returns "".
				On Error GoTo VBTAOFLBL
				If MdiStartForm.cdlgMdiOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
					GoTo VBTAOFLBL
				End If
				' Keeps the save dialog on the same name, so a later save offers the file that was
				' just opened.
				MdiStartForm.cdlgMdiSave.FileName = MdiStartForm.cdlgMdiOpen.FileName
				'
				STRPATHfn = MdiStartForm.cdlgMdiOpen.FileName
				' Trims back to the last backslash so this case returns the folder, not the file:
				' "C:\data\CLASS001" becomes "C:\data\". The length guard stops at two characters
				' when there is no backslash.
				Do While Len(STRPATHfn) > 2 And Right(STRPATHfn, 1) <> "\"
					STRPATHfn = VB.Left(STRPATHfn, Len(STRPATHfn) - 1)
				Loop
				'mainly file input
			Case gconstFileoutOpen
				MdiStartForm.cdlgMdiOpen.Title = "時間割データファイルを指定してください"
				MdiStartForm.cdlgMdiSave.Title = "時間割データファイルを指定してください"
				MdiStartForm.cdlgMdiOpen.FileName = ""
				MdiStartForm.cdlgMdiSave.FileName = ""
				MdiStartForm.cdlgMdiOpen.DefaultExt = ".ide"
				MdiStartForm.cdlgMdiSave.DefaultExt = ".ide"
				MdiStartForm.cdlgMdiOpen.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd" '
				MdiStartForm.cdlgMdiSave.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
				MdiStartForm.cdlgMdiOpen.CheckFileExists = True
				MdiStartForm.cdlgMdiOpen.CheckPathExists = True
				MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
				On Error GoTo VBTAOFLBL
				MdiStartForm.cdlgMdiOpen.ShowDialog()
				MdiStartForm.cdlgMdiSave.FileName = MdiStartForm.cdlgMdiOpen.FileName
				STRPATHfn = MdiStartForm.cdlgMdiOpen.FileName
				'
			Case gconstFileoutSaveAs
				MdiStartForm.cdlgMdiOpen.Title = "保存先の時間割データファイル名を指定（入力）"
				MdiStartForm.cdlgMdiSave.Title = "保存先の時間割データファイル名を指定（入力）"
				MdiStartForm.cdlgMdiOpen.FileName = ""
				MdiStartForm.cdlgMdiSave.FileName = ""
				MdiStartForm.cdlgMdiOpen.DefaultExt = ".idd"
				MdiStartForm.cdlgMdiSave.DefaultExt = ".idd"
				MdiStartForm.cdlgMdiOpen.Filter = gconstFileoutFilter1 '
				MdiStartForm.cdlgMdiSave.Filter = gconstFileoutFilter1 '
				MdiStartForm.cdlgMdiOpen.CheckFileExists = False
				MdiStartForm.cdlgMdiOpen.CheckPathExists = False
				MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
				' Makes the save dialog ask before it replaces an existing file.
				MdiStartForm.cdlgMdiSave.OverwritePrompt = True
				'
				On Error GoTo VBTAOFLBL
				MdiStartForm.cdlgMdiSave.ShowDialog()
				MdiStartForm.cdlgMdiOpen.FileName = MdiStartForm.cdlgMdiSave.FileName
				STRPATHfn = MdiStartForm.cdlgMdiOpen.FileName
			Case gconstFilePrint
				MdiStartForm.cdlgMdiOpen.Title = "出力先のファイル名を指定（入力）"
				MdiStartForm.cdlgMdiSave.Title = "出力先のファイル名を指定（入力）"
				'
				MdiStartForm.cdlgMdiOpen.DefaultExt = ".txt"
				MdiStartForm.cdlgMdiSave.DefaultExt = ".txt"
				MdiStartForm.cdlgMdiOpen.Filter = gconstFileoutFilter4
				MdiStartForm.cdlgMdiSave.Filter = gconstFileoutFilter4
				'
				MdiStartForm.cdlgMdiOpen.CheckFileExists = False
				MdiStartForm.cdlgMdiOpen.CheckPathExists = False
				MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
				MdiStartForm.cdlgMdiSave.OverwritePrompt = True
				On Error GoTo VBTAOFLBL
				'
				If MdiStartForm.cdlgMdiSave.ShowDialog() = Windows.Forms.DialogResult.Cancel Then '
					GoTo VBTAOFLBL
				End If
				MdiStartForm.cdlgMdiOpen.FileName = MdiStartForm.cdlgMdiSave.FileName
				STRPATHfn = MdiStartForm.cdlgMdiOpen.FileName
				'
		End Select
		' Clears the handler before the normal return so later errors are not routed to the label.
		On Error GoTo 0
		Return STRPATHfn
VBTAOFLBL:
		On Error GoTo 0
		Return ""
	End Function
	'対象ファイルが有る時、選択して読み込む
	Public Sub subGetNewFile()
		Dim intFreF As Short
		Dim intIOB, intIOBMAX As Short
		Dim intI, intK, intL, intS, intH, intD, intT, intJ, intC As Short
		Dim obi1 As String = ""
		Dim obi2 As String = ""
		Dim obi5 As String = ""
		Dim obi3 As String = ""

		Dim rprokyositu, rprosentaku As Short
		Call initWrk()
		'ファイル属性を調査、時間割データなら、データランプに時間割データを設定
		If StrComp(VB.Right("    " & gstrDESTPATH, 4), ".ide", CompareMethod.Text) = 0 Then
			IDEFLG = 1
			intIOBMAX = FunGetIdeFileJ(gstrDESTPATH)
			intIOB = 0
			' Builds two-way maps between the 96 grid positions and the running count of positions
			' marked "1" in class 0's grid. For "1101" the maps are gintobiNum = 1,2,0,3 and
			' gintNumobi(1..3) = 1,2,4. Clearing and filling in one pass works because the fill
			' index never passes the loop index.
			For intS = 1 To 96
				gintNumobi(intS) = 0
				If Mid(ClassCLTR(0).strOPT, intS, 1) = "1" Then
					intIOB = intIOB + 1
					gintobiNum(intS) = intIOB
					gintNumobi(intIOB) = intS
				Else
					gintobiNum(intS) = 0
				End If
			Next intS
			obiMAX = intIOB
			'
		Else
			'以前の版・特に３版のファイル
			IDEFLG = 0
			obi2 = gstrDESTPATH
			intFreF = FreeFile()
			'
			On Error GoTo NewFileErr
			FileOpen(intFreF, obi2, OpenMode.Input)
			'
			Input(intFreF, gintJIKAN)
			Input(intFreF, gintKEKKA)
			Input(intFreF, rprokyositu)
			Input(intFreF, rprosentaku)
			Input(intFreF, gintKMAX)
			Input(intFreF, gintNOKORI)
			Input(intFreF, obi1)
			Input(intFreF, gintCMAX)
			Input(intFreF, gintLMAX)
			Input(intFreF, gintTMAX)
			Input(intFreF, gintJMAX)
			Input(intFreF, gintSMAX)
			Input(intFreF, gintShiko)
			Input(intFreF, gintOption1)
			' Values from the file can only raise gintHMAX and gintDMAX, never lower them.
			If rprokyositu > gintHMAX Then gintHMAX = rprokyositu
			If rprosentaku > gintDMAX Then gintDMAX = rprosentaku
			ReDim KOMA(gintKMAX)
			' Rejects the file unless gintJIKAN is 0 and both maxima are nonzero; the raised error
			' ends in the message shown at NewFileErr.
			If (gintJIKAN <> 0) Or (gintDMAX = 0) Or (gintHMAX = 0) Then
				Err.Raise(vbObjectError + 1050, "時間割データの読み込み", "ファイルの形式が異なります", "help.Hlp")
			End If
			For intL = 1 To 20
				Input(intFreF, gintOptSetKamoku(1, intL))
				Input(intFreF, gintOptSetKamoku(2, intL))
			Next intL
			' Weekday codes are stored in pairs, so the reads go 1,7,2,8 … 6,12.
			For intL = 1 To 6
				Input(intFreF, gintYOBI(intL)) : Input(intFreF, gintYOBI(intL + 6))
			Next intL
			ReDim KOMA(16000)
			Input(intFreF, obi1)
			gintCNumMAX = 0
			' Entries run from 0 to gintCMAX inclusive. A blank or all-space grid is replaced with
			' the default grid from fstrAstrMake. gintCNumMAX keeps the highest class number so
			' later references can be checked against it.
			If gintCMAX > 0 Then
				For intI = 0 To gintCMAX
					Input(intFreF, ClassCLTR(intI).strName)
					Input(intFreF, obi2)
					Input(intFreF, ClassCLTR(intI).intNum) : Input(intFreF, ClassCLTR(intI).intEXR)
					Input(intFreF, ClassCLTR(intI).intCount)
					If obi2 = "" Or obi2 = "                                                                                                 " Then
						ClassCLTR(intI).strOPT = fstrAstrMake("")
					Else
						ClassCLTR(intI).strOPT = obi2
					End If
					If gintCNumMAX < ClassCLTR(intI).intNum Then gintCNumMAX = ClassCLTR(intI).intNum
				Next intI
			Else
				ClassCLTR(0).strOPT = fstrAstrMake("")
			End If
			Call subStarChg()
			Input(intFreF, obi1)
			' Skips tokens until the section marker or end of file, so extra fields before a
			' section are tolerated.
			Do Until obi1 = "LDATA:" Or EOF(intFreF)
				Input(intFreF, obi1)
			Loop

			gintLNumMAX = 0
			If gintLMAX > 0 Then
				For intK = 0 To gintLMAX
					Input(intFreF, LessonCLTR(intK).strName)
					Input(intFreF, obi2)
					Input(intFreF, LessonCLTR(intK).intNum) : Input(intFreF, LessonCLTR(intK).intEXR)
					Input(intFreF, LessonCLTR(intK).intCount)
					If obi2 = "" Or obi2 = "                                                                                                 " Then
						LessonCLTR(intK).strOPT = fstrAstrMake("")
					Else
						LessonCLTR(intK).strOPT = obi2
					End If
					' A lesson's intEXR that refers past the highest class number is reset to 0.
					If LessonCLTR(intK).intEXR > gintCNumMAX Then LessonCLTR(intK).intEXR = 0
					If gintLNumMAX < LessonCLTR(intK).intNum Then gintLNumMAX = LessonCLTR(intK).intNum
				Next intK
			Else
				LessonCLTR(0).strOPT = fstrAstrMake("")
			End If


			Call subStarChg()
			Input(intFreF, obi1)
			Do Until obi1 = "TDATA:" Or EOF(intFreF)
				Input(intFreF, obi1)
			Loop
			gintTNumMAX = 0
			If gintTMAX > 0 Then
				For intT = 0 To gintTMAX
					Input(intFreF, TeachCLTR(intT).strName)
					Input(intFreF, obi2)
					Input(intFreF, TeachCLTR(intT).intNum) : Input(intFreF, TeachCLTR(intT).intEXR)
					Input(intFreF, TeachCLTR(intT).intCount)
					If obi2 = "" Or obi2 = "                                                                                                 " Then
						TeachCLTR(intT).strOPT = fstrAstrMake("")
					Else
						TeachCLTR(intT).strOPT = obi2
					End If
					If gintTNumMAX < TeachCLTR(intT).intNum Then gintTNumMAX = TeachCLTR(intT).intNum
				Next intT
			Else
				TeachCLTR(0).strOPT = fstrAstrMake("")
			End If
			'
			Call subStarChg()
			Input(intFreF, obi1)
			Do Until obi1 = "SDATA:" Or EOF(intFreF)
				Input(intFreF, obi1)
			Loop
			gintSNumMAX = 0
			If gintSMAX > 0 Then
				For intJ = 0 To gintSMAX
					Input(intFreF, Sentakuidd(intJ).strName)
					Input(intFreF, Sentakuidd(intJ).strOPT)
					Input(intFreF, Sentakuidd(intJ).intNum)
					Input(intFreF, Sentakuidd(intJ).intCount)
					Input(intFreF, Sentakuidd(intJ).intTimes)
					Input(intFreF, Sentakuidd(intJ).intCLTMAX)
					If gintSNumMAX < Sentakuidd(intJ).intNum Then
						gintSNumMAX = Sentakuidd(intJ).intNum
					End If

					' Records the start position of each "S" block in the grid. Advancing past
					' intCount-1 characters counts a block once: with intCount 2 and S at 3 and 4,
					' intHnum(1)=3 and the scan resumes at 5.
					If Not (CStr(Sentakuidd(intJ).strOPT) = "") Then
						intH = 0
						For intS = 1 To 96
							If Mid(Sentakuidd(intJ).strOPT, intS, 1) = "S" Then
								intH = intH + 1
								Sentakuidd(intJ).intHnum(intH) = intS
								intS = intS + Sentakuidd(intJ).intCount - 1
							End If
						Next intS
					End If
					If Sentakuidd(intJ).intCLTMAX > 0 Then
						For intC = 1 To Sentakuidd(intJ).intCLTMAX
							Input(intFreF, Sentakuidd(intJ).intCnum(intC))
							Input(intFreF, Sentakuidd(intJ).intLnum(intC))
							Input(intFreF, Sentakuidd(intJ).intTnum(intC))
							' Class, lesson or teacher numbers above the highest seen are reset to
							' 0.
							If Sentakuidd(intJ).intCnum(intC) > gintCNumMAX Then Sentakuidd(intJ).intCnum(intC) = 0
							If Sentakuidd(intJ).intLnum(intC) > gintLNumMAX Then Sentakuidd(intJ).intLnum(intC) = 0
							If Sentakuidd(intJ).intTnum(intC) > gintTNumMAX Then Sentakuidd(intJ).intTnum(intC) = 0
							'
						Next intC
					End If
				Next intJ
			End If
			'
			Call subStarChg()
			Input(intFreF, obi1)
			Do Until obi1 = "KDATA:" Or EOF(intFreF)
				Input(intFreF, obi1)
			Loop
			'
			If gintKMAX > 0 Then
				intD = 1
				Do While Not EOF(intFreF)
					Input(intFreF, KOMA(intD).intType)
					Input(intFreF, KOMA(intD).intNum)
					Input(intFreF, KOMA(intD).intCount)
					Input(intFreF, KOMA(intD).intErrCNT)
					Input(intFreF, KOMA(intD).intCnum)
					Input(intFreF, KOMA(intD).intLnum)
					Input(intFreF, KOMA(intD).intTnum)
					Input(intFreF, KOMA(intD).intHnum)
					If KOMA(intD).intTnum <> 0 And KOMA(intD).intCnum <> 0 And KOMA(intD).intLnum <> 0 Then
						intD = intD + 1
						If intD > gintKMAX Then
							gintKMAX = gintKMAX + 100
							ReDim Preserve KOMA(gintKMAX)
						End If
					End If
				Loop
				gintKMAX = intD - 1
			End If
			Call subStarChg()
			FileClose(intFreF)
			'データランプに時間割データを設定
			intIOB = 0
			For intS = 1 To 96
				gintNumobi(intS) = 0
				If Mid(ClassCLTR(0).strOPT, intS, 1) = "1" Then
					intIOB = intIOB + 1
					gintobiNum(intS) = intIOB
					gintNumobi(intIOB) = intS
				Else
					gintobiNum(intS) = 0
				End If
			Next intS
			obiMAX = intIOB
			Call System.GC.Collect()
			Return
' Clears the error, hides the progress form and reports the problem. It then resumes at
' NewFileEnd, which empties gstrDESTPATH and closes the file.
NewFileErr:
			Err.Clear()
			frmMsg.Hide()
			Call MsgBox("データファイルが読み込めません．時間割データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "時間割ファイル読み込みエラー")
			Resume NewFileEnd
NewFileEnd:
			gstrDESTPATH = ""
			FileClose(intFreF)
		End If
	End Sub

	'gfstrChangeChr(strINString, vbCr, vbLf)
	'Windowsの改行はvbcr+vblf
	Public Function gfstrChangeChr(ByRef strINString As String, ByRef strSrc As String, ByRef strDest As String) As String
		'文字の変換
		Dim WrkstrName As String
		Dim intSLen, i As Short
		'
		WrkstrName = ""
		' Replaces each non-overlapping match of strSrc from left to right. ("aXXb","XX","-")
		' gives "a-b". Input shorter than strSrc, or an empty strSrc, is returned unchanged.
		intSLen = Len(strSrc)
		If Len(strINString) < Len(strSrc) Or intSLen = 0 Then
			gfstrChangeChr = strINString
			Exit Function
		End If
		For i = 1 To VB.Len(strINString)
			If Mid(strINString, i, intSLen) = strSrc Then
				WrkstrName = WrkstrName & strDest
				' Jumps past the match; Next supplies the last step of 1.
				i = i + intSLen - 1
			Else
				WrkstrName = WrkstrName & Mid(strINString, i, 1)
			End If
		Next i
		'
		gfstrChangeChr = WrkstrName
	End Function

	Public Sub subGetReg()
		' Values are stored as text with defaults supplied, and are converted back with CShort or
		' CBool, so stored text must be acceptable to those conversions.
		gstrRFontName = GetSetting("cyvibex", "print", "FontName", "ＭＳ Ｐゴシック")

		gintRFontSize = CShort(GetSetting("cyvibex", "Print", "FontSize", CStr(10)))
		'
		gstrRFontBold = CBool(GetSetting("cyvibex", "Print", "FontBold", CStr(False)))

		gstrRFontItalic = CBool(GetSetting("cyvibex", "Print", "FontItalic", CStr(False)))
		gstrRFontStrike = CBool(GetSetting("cyvibex", "Print", "FontStrike", CStr(False)))
		gstrRFontLine = CBool(GetSetting("cyvibex", "Print", "FontLine", CStr(False)))
		gintRPriterTateyo = CShort(GetSetting("cyvibex", "Print", "YOffset", CStr(10)))
		gintRPriterYokoyo = CShort(GetSetting("cyvibex", "Print", "XOffset", CStr(15)))

		' The user ID is read under a different application key from the other settings.
		gstrUserID = GetSetting("nordalix", "User", "ID", "")
		gflgHyoji = CShort(GetSetting("cyvibex", "User", "Hyoji", CStr(0)))
		gflgKyositu = CShort(GetSetting("cyvibex", "User", "Kyositu", CStr(0)))
		gflgSentaku = CShort(GetSetting("cyvibex", "User", "Sentaku", CStr(0)))
		gintOption2 = CShort(GetSetting("cyvibex", "User", "onajiHi", CStr(0)))
		gintOption3 = CShort(GetSetting("cyvibex", "User", "itiniti", CStr(0)))
		gintOption4 = CShort(GetSetting("cyvibex", "User", "kankaku", CStr(0)))

		'
		gintTENA = CShort(GetSetting("cyvibex", "User", "Tena", CStr(2)))

		'3.00以降
		gintObiflg = CShort(GetSetting("cyvibex", "Print", "Obiflg", CStr(0)))
		gintSenflg = CShort(GetSetting("cyvibex", "Print", "Senflg", CStr(0)))
		gintTateFlg = CShort(GetSetting("cyvibex", "Print", "Tateflg", CStr(0)))
		gintLetters = CShort(GetSetting("cyvibex", "Print", "Letters", CStr(3)))
	End Sub
	'プリンター設定用のリージョンを設定する subGetReg
	Public Sub subSetPrinterReg()
		' Write failures are ignored. Only the font, offset and user flag settings are written
		' back here.
		On Error Resume Next
		SaveSetting("cyvibex", "print", "FontName", gstrRFontName)
		SaveSetting("cyvibex", "Print", "FontSize", CStr(gintRFontSize))
		SaveSetting("cyvibex", "Print", "FontBold", CStr(gstrRFontBold))
		SaveSetting("cyvibex", "Print", "FontItalic", CStr(gstrRFontItalic))
		SaveSetting("cyvibex", "Print", "FontStrike", CStr(gstrRFontStrike))
		SaveSetting("cyvibex", "Print", "FontLine", CStr(gstrRFontLine))
		SaveSetting("cyvibex", "Print", "YOffset", CStr(gintRPriterTateyo))
		SaveSetting("cyvibex", "Print", "XOffset", CStr(gintRPriterYokoyo))

		SaveSetting("cyvibex", "User", "Hyoji", CStr(gflgHyoji))
		SaveSetting("cyvibex", "User", "Kyositu", CStr(gflgKyositu))
		SaveSetting("cyvibex", "User", "Sentaku", CStr(gflgSentaku))

		SaveSetting("cyvibex", "User", "onajiHi", CStr(gintOption2))
		SaveSetting("cyvibex", "User", "itiniti", CStr(gintOption3))
		SaveSetting("cyvibex", "User", "kankaku", CStr(gintOption4))

		Err.Clear()
	End Sub

	'ヘルプファイルを開く subHELPOpen(Me, GIAO_GJISSEKI)
	Public Sub subHELPOpen(ByRef Cnt As Windows.Forms.Control, ByVal iD As Object)
		Try

			' The guide is looked up beside the application; without it the routine stops after a
			' message.
			If System.IO.File.Exists(gstrAplPath & "\詳細ガイド.pdf") = False Then
				MsgBox("ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。")
				Exit Sub
			End If

			' When a viewer name is known, an open window showing the guide is activated instead
			' of opening a second copy. An empty name skips this search.
			If GstrNameOfHelpP <> "" Then
				Dim prc() As System.Diagnostics.Process
				Dim i As Integer
				prc = System.Diagnostics.Process.GetProcessesByName(GstrNameOfHelpP)
				For i = 0 To prc.Length - 1
					If prc(i).MainWindowTitle.Contains("詳細ガイド.pdf") = True Then
						'既存のプロセスが見つかった場合
						AppActivate(prc(i).Id)
						Exit Sub
					End If
				Next
			End If

			' Opening the PDF path directly leaves the choice of program to the shell's file
			' association.
			PRCHelp = New System.Diagnostics.Process
			PINFHelp = New System.Diagnostics.ProcessStartInfo
			PINFHelp.FileName = gstrAplPath & "\詳細ガイド.pdf"
			PINFHelp.WindowStyle = ProcessWindowStyle.Normal
			PRCHelp.StartInfo = PINFHelp
			If PRCHelp.Start() Then
				' Stored so the next call can find this viewer by its process name. Start gives
				' False when a running viewer took the guide, and then no process name is read.
				GstrNameOfHelpP = PRCHelp.ProcessName

				' Also saves the viewer name under USER/NameOfHelp.
				Call SaveSetting("cyvibex", "USER",
								 "NameOfHelp",
								 GstrNameOfHelpP)
			End If

		Catch ex As Exception
			' Any failure drops the process reference and shows a message instead of raising an
			' error.
			PRCHelp = Nothing
			Call MsgBox("ヘルプを開けませんでした。実行中にエラーが発生しました。")
		End Try
	End Sub
	'前処理文字をchr$(46)=>bit列へ－掃正用に改作11/17
	Public Function fstrAstrMake(ByRef INpstr As String) As String
		Dim intX, intY, intZ As Short
		intZ = 0
		fstrAstrMake = ""
		' Pads or truncates the input to 96 characters, read as 12 rows of 8. Existing "0" and "1"
		' characters are kept. Any other position becomes "1" inside gintDMAX rows by gintHMAX
		' columns and "0" elsewhere. With 5 and 6 and empty input, rows 1 to 5 are "11111100" and
		' rows 6 to 12 are "00000000".
		Dim sigyo As String = Left(INpstr & "                                                                                                ", 96)
		For intY = 1 To 12
			For intX = 1 To 8
				intZ = intZ + 1
				If Mid(sigyo, intZ, 1) = "1" Or Mid(sigyo, intZ, 1) = "0" Then
					fstrAstrMake = fstrAstrMake & Mid(sigyo, intZ, 1)
				Else
					If intY <= gintDMAX And intX <= gintHMAX Then
						fstrAstrMake = fstrAstrMake & "1"
					Else
						fstrAstrMake = fstrAstrMake & "0"
					End If
				End If
			Next intX
		Next intY
	End Function

	Public Function FunstrYobi(ByVal hh As Short) As String
		Dim intko, intN As Short
		Dim rr As Short
		intko = 0
		' Slot hh gives row rr with 8 slots per row. For hh=20, Int(19/8)+1 = 3.
		rr = CShort(Int((hh - 1) / 8) + 1)
		' Counts rows 1 to rr that share rr's weekday code. A repeated weekday becomes the first
		' two characters plus its occurrence, so if rows 1 and 3 are both code 0, the result is
		' "月曜(2)".
		For intN = 1 To rr
			If gintYOBI(rr) = gintYOBI(intN) Then
				intko = intko + 1
			End If
		Next
		FunstrYobi = ""
		Select Case gintYOBI(rr)
			Case 0 : FunstrYobi = "月曜日"
			Case 1 : FunstrYobi = "火曜日"
			Case 2 : FunstrYobi = "水曜日"
			Case 3 : FunstrYobi = "木曜日"
			Case 4 : FunstrYobi = "金曜日"
			Case 5 : FunstrYobi = "土曜日"
			Case 6 : FunstrYobi = "日曜日"
			Case Else : FunstrYobi = "   "
		End Select
		If intko > 1 Then
			FunstrYobi = Left(FunstrYobi, 2) & "(" & Trim(Str(intko)) & ")"
		End If
	End Function

	Public Function FunstrJigen(ByVal hh As Short) As String
		' Period is hh Mod 8, so the remainder 0 means period 8: 16 gives "８時限" and 17 gives
		' "１時限". Case Else is reached only for negative hh, since Mod keeps the dividend's sign.
		Dim ss As Short = hh Mod 8
		FunstrJigen = ""
		Select Case ss
			Case 0 : FunstrJigen = "８時限"
			Case 1 : FunstrJigen = "１時限"
			Case 2 : FunstrJigen = "２時限"
			Case 3 : FunstrJigen = "３時限"
			Case 4 : FunstrJigen = "４時限"
			Case 5 : FunstrJigen = "５時限"
			Case 6 : FunstrJigen = "６時限"
			Case 7 : FunstrJigen = "７時限"
			Case Else : FunstrJigen = "－時限"
		End Select
	End Function
End Module
