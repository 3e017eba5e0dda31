' Handles mouse presses and movement over the Pic3 strip, which shows NOKORI entries in
' equal-width columns starting at Nstart. A press decodes the column under the pointer into the
' TeDDS selection, rejects out-of-range or invalid entries, and draws a cursor-sized icon with
' teacher, lesson or Sentaku name and class text. Movement drags that selection once the pointer
' travels more than 10 pixels from the press, repainting guide rows in Pic1. Otherwise movement
' shows a tooltip and calls subSDisp. The move handler relies on curNokMX/curNokMY and TeDDS,
' which the press handler sets.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form

	Private Sub Pic3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseDown
		' MouseButtons.Left is &H100000, Right &H200000 and Middle &H400000, so integer division
		' gives 1, 2 or 4; Button = 2 below means the right button.
		Dim Button As Integer = eventArgs.Button \ &H100000
		' CInt(True) is -1 in VB, so Abs turns a held Shift key into 1 and no Shift into 0.
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		' Every exit below resets this flag, so it is still True on entry only if a press arrives
		' before an earlier one has finished. That press is routed to Pic3_DoubleClick instead.
		Static DobClick As Boolean = False
		Dim i As Integer
		Dim SJFlg As Integer
		Dim DclsFont As System.Drawing.Font
		Dim ForeColor As System.Drawing.Color
		
		If DobClick = True Then
			Pic3_DoubleClick(eventSender, eventArgs)
			DobClick = False
			Exit Sub
		End If
		
		DobClick = True
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Middle OrElse IsRestrictedWindow Then
			OnActivated(New System.EventArgs)
			DobClick = False
		Else
			
			sTeTCRTClear(TeDDS)
			sTeTCRTClear(TeDDD)
			TeDDS.sSJ = 0
			TeMigi = TenaDDSClones(TeDDS)
			' From here on, a statement that raises an error is skipped and execution continues
			' with the next one.
			On Error Resume Next
			' Column under the pointer: with Pic3.Width 500 and iNokoriDisp 10 each column is 50
			' wide, so X = 123 gives Int(2.46) = 2.
			curOptLesxN = Int(X / (Pic3.Width / iNokoriDisp))
			curNokMX = X
			curNokMY = Y
			If curOptLesxN < 0 Then curOptLesxN = 0
			TeDDS.sDD = 0
			TeDDS.sHH = 0
			TeDDS.Shift = Shift
			
			' NOKORI(0).intNum holds the entry count. With Nstart 5 and column 2 the index is 7,
			' so a count of 6 clears the selection and stops.
			If Nstart + curOptLesxN > NOKORI(0).intNum Then
				TeDDS.sCC = 0
				TeDDS.sTT = 0
				TeDDS.sLL = 0
				TeDDS.sRR = 0
				TeDDS.sTC = 0
				TeMigi = TenaDDSClones(TeDDS)
				DobClick = False
				Exit Sub
			End If
			i = Nstart + curOptLesxN
			
			TeDDS.sTC = 9
			TeDDS.sTT = NOKORI(i).intT
			TeDDS.sCC = NOKORI(i).intC
			' -(gintUsers = 1) is 1 when gintUsers is 1 (True is -1) and 0 otherwise, so teacher
			' index 0 is accepted only for other user settings.
			If TeDDS.sCC < 1 OrElse TeDDS.sCC > gintClass OrElse TeDDS.sTT < -(gintUsers = 1) OrElse TeDDS.sTT > gintTeach Then
				TeDDS.sCC = 0
				TeDDS.sTT = 0
				TeDDS.sLL = 0
				TeDDS.sRR = 0
				TeDDS.sTC = 0
				TeMigi = TenaDDSClones(TeDDS)
				DobClick = False
				Exit Sub
			End If
			
			TeDDS.sJJ = NOKORI(i).intNum
			TeDDS.sjNUM = NOKORI(i).intJnum
			TeDDS.sKnum = NOKORI(i).intKnum
			TeDDS.sCC = NOKORI(i).intC
			TeDDS.sRR = NOKORI(i).intR
			TeDDS.sLL = NOKORI(i).intL
			TeDDS.sTT = NOKORI(i).intT
			TeDDS.sSJ = NOKORI(i).Ktype + 1
			TeDDS.sLEN = NOKORI(i).intLEN
			' For a multi-length entry whose jNUM is ahead of Knum, sHH moves by the gap and is
			' floored at 0. For example, sHH 0, jNUM 3 and Knum 1 give sHH 2, and Knum becomes 3.
			If (TeDDS.sLEN > 1) And (TeDDS.sjNUM <> TeDDS.sKnum) Then
				TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
				If TeDDS.sHH < 0 Then TeDDS.sHH = 0
				TeDDS.sKnum = TeDDS.sjNUM
			End If
			TeMigi = TenaDDSClones(TeDDS)
			
			' Right press: fill TEACHTeNA from the selection and call sTeianGO with gintSIKO
			' forced to 1. The old value is restored afterwards.
			If Button = 2 Then
				TeachTeNaMode = 2
				TEACHTeNA.intTEIAN = 0
				TEACHTeNA.intSJ = TeDDS.sSJ
				TEACHTeNA.intNum = TeDDS.sJJ
				TEACHTeNA.intJnum = TeDDS.sjNUM
				TEACHTeNA.intKnum = TeDDS.sKnum
				TEACHTeNA.intLEN = TeDDS.sLEN
				TEACHTeNA.intSDD = TeDDS.sDD
				TEACHTeNA.intSHH = TeDDS.sHH
				TEACHTeNA.intDDD = 0
				TEACHTeNA.intDHH = 0
				Dim siko As Integer
				siko = gintSIKO
				gintSIKO = 1
				Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = siko
			End If
			TeBlue = TenaDDSClones(TeDDS)
			
			' The icon is drawn on a bitmap the size of the system cursor; all later text
			' positions and sizes scale from it.
			DispIcn = New System.Drawing.Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
			GRPICN = System.Drawing.Graphics.FromImage(DispIcn)
			
			GRPICN.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
			
			DclsFont = Pic3.Font.Clone
			ForeColor = Pic3.ForeColor
			
			i = curOptLesxN + Nstart
			
			' SJFlg is 10 for Ktype 0 and 30 otherwise, plus 2 for length above 1. That gives 10,
			' 12, 30 or 32, passed to GnumSort and used to index ClsO.
			SJFlg = 0
			'SJFlg 10= SJ1 30=Sj2
			If NOKORI(i).Ktype = 0 Then
				SJFlg = 10
				iSJ = 1
				iJJ = NOKORI(i).intNum
				iSS = 0
			Else
				SJFlg = 30
				iSJ = 2
				iJJ = 0
				iSS = NOKORI(i).intNum
			End If
			If NOKORI(i).intLEN > 1 Then SJFlg = SJFlg + 2
			Call GnumSort(SJFlg)
			
			
			' And evaluates every operand. The icon text is drawn only when the TeBlue fields
			' match entry i and sJJ is nonzero; otherwise only the border line is drawn.
			If i <= NOKORI(0).intNum And TeBlue.sJJ <> 0 And TeBlue.sJJ = NOKORI(i).intNum And TeBlue.sjNUM = NOKORI(i).intJnum Then
				
				If NOKORI(i).Ktype = 0 Then
					SJFlg = 10
					iSJ = 1
					iJJ = NOKORI(i).intNum
					iSS = 0
				Else
					SJFlg = 30
					iSJ = 2
					iJJ = 0
					iSS = NOKORI(i).intNum
				End If
				If NOKORI(i).intLEN > 1 Then SJFlg = SJFlg + 2
				iCC = NOKORI(i).intC
				iRR_Renamed = NOKORI(i).intR
				iLL = NOKORI(i).intL
				iTT = NOKORI(i).intT
				Call GnumSort(SJFlg)
				If SJFlg <> 0 Then PRcaMaker(ClsO(SJFlg), GRPICN, 0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
				
				
				If gintTColorFlg = 0 Then
					ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
				Else
					ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(iTT).lngColor)
				End If
				
				' Base size is CursorSize.Height / 58 * gintFontRatio. Teacher names of 4 or more
				' characters are scaled by 3/length, so a 6-character name gets half the size.
				DclsFont = CFontSize(DclsFont, SystemInformation.CursorSize.Height / 58 * gintFontRatio)
				If Teach(iTT).strName.Length < 4 Then
				Else
					DclsFont = NFontSize(DclsFont, DclsFont.SizeInPoints / Teach(iTT).strName.Length * 3)
				End If
				
				Call PSTRMaker(1, 1, DclsFont, ForeColor, GRPICN, Trim(Teach(iTT).strName))
				
				DclsFont = CFontSize(DclsFont, SystemInformation.CursorSize.Height / 58 * gintFontRatio)
				' The second text row, at a third of the height, shows the fstrSSName text when
				' iSJ is 2 and the Lesson name otherwise. Names of 5 or more characters are sized
				' to cursor width / length.
				If iSJ = 2 Then
					If gintSColorFlg = 0 Then
						ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
					Else
						ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(iSS).lngColor)
					End If
					Dim str2 As String
					str2 = fstrSSName(NOKORI(i).intNum, NOKORI(i).intJnum, NOKORI(i).intT, 0, 0)
					If str2.Length < 5 Then
					Else
						DclsFont = CFontSize(DclsFont, (SystemInformation.CursorSize.Width) / (str2.Length))
					End If
					Call PSTRMaker(1, SystemInformation.CursorSize.Height / 3, DclsFont, ForeColor, GRPICN, str2)
				Else
					If gintLColorFlg = 0 Then
						ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
					Else
						ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(iLL).lngColor)
					End If
					If Lesson(iLL).strName.Length < 5 Then
					Else
						DclsFont = CFontSize(DclsFont, (SystemInformation.CursorSize.Width) / (Lesson(iLL).strName.Length))
					End If
					
					Call PSTRMaker(1, SystemInformation.CursorSize.Height / 3, DclsFont, ForeColor, GRPICN, Trim(Lesson(iLL).strName))
				End If
				DclsFont = CFontSize(DclsFont, SystemInformation.CursorSize.Height / 58 * gintFontRatio)
				If gintCColorFlg = 0 Then
					ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
				Else
					ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(iCC).lngColor)
				End If
				' Class names longer than 4 characters shrink by length. Width 32, ratio 2 and 6
				' characters give 31/18/3*2*3/6, about 0.57.
				If Len(Trim(Class_Renamed(iCC).strName)) > 4 Then
					DclsFont = CFontSize(DclsFont, (SystemInformation.CursorSize.Width - 1) / 18 / 3 * gintFontRatio * 3 / Len(Trim(Class_Renamed(iCC).strName)))
				End If
				
				
				Call PSTRMaker(1, SystemInformation.CursorSize.Height / 3 * 2, DclsFont, ForeColor, GRPICN, Trim(Class_Renamed(iCC).strName))
				
				
				DclsFont = CFontSize(DclsFont, SystemInformation.CursorSize.Height / 58 * gintFontRatio)
			End If
			
			
			Call PRLNMaker(GRPICN, 0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Width, RGB(0, 0, 255), 2)
			
			Call IcnMakeT2(NewIcn, DispIcn, Me)
			GRPICN.Dispose()
			DobClick = False
			' A right press stops here, so only other presses repaint the form.
			If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub
			frmTenall2_Paint(Me)
		End If
	End Sub
	
	Private Sub Pic3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseMove
		' DobPictMM blocks re-entry, including re-entry through the DoEvents call at the end.
		If TimerP = True Then Exit Sub
		' Button comes from the current Control.MouseButtons state, not from the event, and is
		' decoded the same way as in Pic3_MouseDown.
		Dim Button As Integer = System.Windows.Forms.Control.MouseButtons \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		Static DobPictMM As Boolean = False
		
		Dim i As Integer
		Dim iT As Integer
		Dim ci As Integer
		Dim j As Integer
		Dim xg As System.Drawing.Graphics
		Dim jj As Integer
		Dim ci2 As Integer
		Dim JJJ As Integer
		Dim T As Integer
		Dim CRLTMAX As Integer
		
		If DobPictMM = True Then Exit Sub
		DobPictMM = True
		' Pic3 captures the mouse only while the pointer is strictly inside it and gintDAME is not
		' 1. Capture is released again when this form is not the active MDI child.
		If X > 0 And X < Pic3.Width And Y > 0 And Y < Pic3.Height And gintDAME <> 1 Then
			Pic3.Capture = True
		Else
			Pic3.Capture = False
			DobPictMM = False
			Exit Sub
		End If
		If Me Is mdi2019.ActiveMdiChild Then
		Else
			Pic3.Capture = False
		End If
		
		On Error Resume Next
		If Me.Enabled = False OrElse gintDAME = 1 Then
			DobPictMM = False
			Exit Sub
		End If
		
		If X <= 0 OrElse Y <= 0 Then
			ToolTip1.SetToolTip(Pic3, "")
			DobPictMM = False
			Exit Sub
		End If
		
		If Pic1.Image Is Nothing Then
			DobPictMM = False
			Exit Sub
		End If
		On Error Resume Next
		xg = System.Drawing.Graphics.FromImage(Pic1.Image)
		' Drag starts only with the left button held, a selection with nonzero class and lesson,
		' and a move of more than 10 pixels on either axis from the press point.
		If TeDDS.sCC <> 0 AndAlso TeDDS.sLL <> 0 AndAlso Button = 1 Then
			If (Math.Abs(curNokMX - X) > 10 OrElse Math.Abs(curNokMY - Y) > 10) Then
				Pic3DGI = New System.Windows.Forms.Cursor(PictIcnDrg.Handle)
				System.Windows.Forms.Cursor.Current = PictIcnDrg
				
				TeachTeNaMode = 2
				TEACHTeNA.intTEIAN = 0
				TEACHTeNA.intSJ = TeDDS.sSJ
				TEACHTeNA.intNum = TeDDS.sJJ
				TEACHTeNA.intJnum = TeDDS.sjNUM
				TEACHTeNA.intKnum = TeDDS.sKnum
				TEACHTeNA.intLEN = TeDDS.sLEN
				TEACHTeNA.intSDD = TeDDS.sDD
				TEACHTeNA.intSHH = TeDDS.sHH
				TEACHTeNA.intDDD = 0
				TEACHTeNA.intDHH = 0
				Dim siko As Integer
				
				siko = gintSIKO
				gintSIKO = 1
				Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = siko
				
				' For each column T, Disp1 repaints the row of the selection's teacher, class or
				' room, depending on the checked option. Rows are offset by Ystart, so index 5
				' with Ystart 3 is row 3. For sSJ 2, the rows of every CRLT entry are repainted as
				' well.
				For T = 0 To XMAX
					If _Option1_0.Checked Then
						Disp1(T, TeDDS.sTT - Ystart + 1, 0, xg)
						If TeDDS.sSJ = 2 Then
							For CRLTMAX = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								Disp1(T, Sentaku(TeDDS.sJJ).CRLT(CRLTMAX).intT - Ystart + 1, 0, xg)
							Next CRLTMAX
						End If
					ElseIf _Option1_1.Checked Then 
						Disp1(T, TeDDS.sCC - Ystart + 1, 0, xg)
						
						If TeDDS.sSJ = 2 Then
							For CRLTMAX = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								Disp1(T, Sentaku(TeDDS.sJJ).CRLT(CRLTMAX).intC - Ystart + 1, 0, xg)
							Next CRLTMAX
						End If
					ElseIf _Option1_2.Checked Then 
						' Finds the position j of sRR in vRoomNo row 1. If no match is found, j
						' ends at vRoomNo(0, 0) + 1.
						For j = 1 To vRoomNo(0, 0)
							If TeDDS.sRR = vRoomNo(1, j) Then
								Exit For
							End If
						Next j
						Disp1(T, j - Ystart + 1, 0, xg)
						If TeDDS.sSJ = 2 Then
							For CRLTMAX = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								For j = 1 To vRoomNo(0, 0)
									If Sentaku(TeDDS.sJJ).CRLT(CRLTMAX).intR = vRoomNo(1, j) Then
										Exit For
									End If
								Next j
								Disp1(T, j - Ystart + 1, 0, xg)
							Next CRLTMAX
						End If
						' With gSPFlgDG 5, every row 1 to YMAX of the column is repainted with the
						' fRGuide value for the selection.
						If gSPFlgDG = 5 Then
							For i = 1 To YMAX
								Disp1(T, i, fRGuide(T, i, TeDDS.sSJ, TeDDS.sJJ), xg)
							Next 
						End If
					End If
				Next T
				Pic1.Refresh()
				xg.Dispose()
				DobPictMM = False
				Exit Sub
			End If
		Else
			If TeDDS.sCC = 0 And TeDDS.sTT = 0 Then
				TeDDS.sCC = 0
				TeDDS.sTT = 0
				TeDDS.sTC = 0
				
				If gintOBIFLG > 0 Then
				Else
				End If
			End If
		End If
		
		If xg IsNot Nothing Then xg.Dispose()
		' Same column calculation as in Pic3_MouseDown. Positions past the entry count clear the
		' tooltip.
		i = Int(X / (Pic3.Width / iNokoriDisp))
		If Nstart + i > NOKORI(0).intNum Then
			ToolTip1.SetToolTip(Pic3, "")
			DobPictMM = False
			Exit Sub
		End If
		JJJ = Nstart + i
		iT = NOKORI(JJJ).intT
		ci = NOKORI(JJJ).intC
		j = NOKORI(JJJ).intL
		jj = NOKORI(JJJ).intR
		ci2 = NOKORI(JJJ).intNum
		' The tooltip lists teacher, class, subject and room. For Ktype 1 the subject is the
		' Sentaku name, with the Lesson name in parentheses.
		If NOKORI(JJJ).Ktype <> 1 Then
			ToolTip1.SetToolTip(Pic3, "先生:" & Trim(Teach(iT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(ci).strName) & "、科目:" & Trim(Lesson(j).strName) & "、教室:" & Trim(Room(jj).strName))
		Else
			ToolTip1.SetToolTip(Pic3, "先生:" & Trim(Teach(iT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(ci).strName) & "、科目:" & Trim(Sentaku(ci2).strName) & "(" & Trim(Lesson(j).strName) & ")" & "、教室:" & Trim(Room(jj).strName))
		End If
		
		' subSDisp gets the class index when _Option1_0 is checked and the teacher index
		' otherwise.
		If _Option1_0.Checked Then
			Call subSDisp(ci)
		Else
			Call subSDisp(iT)
		End If
		
		My.Application.DoEvents()
		
		DobPictMM = False
	End Sub
End Class
