' Paints the timetable grid in Pic1, a strip of recent rows in Pic2 and the pieces left to place
' in Pic3, and handles the buttons and check boxes that change what those pictures show.
' sNarabiSET must run first: it lists the active day and period pairs in intNarabiD and intNarabiH
' and counts them in Narabi. Disp1, Disp2 and fRGuide then turn a column number plus the scroll
' offset Xstart into an index in that list. subXDisp and subYDisp take Xstart and Ystart from the
' scroll bars and redraw every Pic1 cell, each with a guide value from fRGuide. subiCTNSet gathers
' teachers or classes through subiCTNINC and hands one to subSDisp, which redraws Pic2 column by
' column through Disp2. Several option handlers store their state with SaveSetting under the
' section "SIZE" & sAA and then call frmTenall2_Resize to redraw.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form

    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents _Command1_0 As System.Windows.Forms.Button

	' 予約室構成／施設名　の　２桁番号を，
	
	Private Property BSFLG() As Boolean
		Get
			BSFLG = BSFG
		End Get
		Set(ByVal Value As Boolean)
			' The setter writes the backing field BSFG and then sets Command7's caption from the
			' new value, so the label always follows the flag.
			BSFG = Value
			If BSFLG Then
				Command7.Text = "部分表示"
			Else
				Command7.Text = "全体表示"
			End If
		End Set
	End Property
	''' <summary>
	''' Returns the guide value for grid cell (i, j) of the room view, given lesson Js (a JUGYO
	''' entry when intSJ is 1, otherwise a Sentaku entry). It returns 0 unless gSPFlgDG is 5,
	''' _Option1_2 is checked and Js is nonzero.
	''' </summary>
	Private Function fRGuide(ByRef i As Integer, ByRef j As Integer, ByRef intSJ As Integer, ByRef Js As Integer) As Integer
		Dim HODTEN(40) As Integer
		Dim HOHTEN(40) As Integer
		Dim Jd, Jh As Integer
		Dim f As Integer
		Dim k, m, ss As Integer
		Dim LIMDG, X As Integer
		
		
		fRGuide = 0
		If gSPFlgDG <> 5 Or (_Option1_2.Checked = False) Or Js = 0 Then Exit Function
		
		' CBool(i) is -1 for any nonzero i, so m is the slot index i + Xstart - 1. For example, i
		' = 3 and Xstart = 5 gives (1 - 3 - 5) * -1 = 7; the name column (i = 0) gives 0.
		m = (1 - i - Xstart) * CBool(i)
		
		
		Jd = intNarabiD(m)
		Jh = intNarabiH(m)
		f = 0
		' f becomes 1 when the cell's day and period is one of the day and period pairs listed for
		' the lesson, counted by JYU.numMAX.
		If intSJ = 1 Then
			For LIMDG = 1 To JUGYO(Js).JYU.numMAX
				If Jd = JUGYO(Js).JYU.intDnum(LIMDG) And Jh = JUGYO(Js).JYU.intHnum(LIMDG) Then f = 1
				If JUGYO(Js).JYU.intDnum(LIMDG) > 0 And JUGYO(Js).JYU.intHnum(LIMDG) > 0 Then
					HODTEN(0) = HODTEN(0) + 1
					HODTEN(HODTEN(0)) = JUGYO(Js).JYU.intDnum(LIMDG)
					HOHTEN(HODTEN(0)) = JUGYO(Js).JYU.intHnum(LIMDG)
				End If
			Next 
		Else
			For LIMDG = 1 To Sentaku(Js).JYU.numMAX
				If Jd = Sentaku(Js).JYU.intDnum(LIMDG) And Jh = Sentaku(Js).JYU.intHnum(LIMDG) Then f = 1
				If Sentaku(Js).JYU.intDnum(LIMDG) > 0 And Sentaku(Js).JYU.intHnum(LIMDG) > 0 Then
					HODTEN(0) = HODTEN(0) + 1
					HODTEN(HODTEN(0)) = Sentaku(Js).JYU.intDnum(LIMDG)
					HOHTEN(HODTEN(0)) = Sentaku(Js).JYU.intHnum(LIMDG)
				End If
			Next 
		End If
		'授業があればガイド＝１
		If (Jd = TeDDS.sDD And Jh = TeDDS.sHH) Or CBool(f) Then
			
			'ガイド＝１のとき，表に書いてある授業内容を入れる
			k = (1 - j - Ystart) * CBool(j)
			' Rows past the room count kept in vRoomNo(0, 0) and slots above 224 return 0; ss is
			' the room shown on row k.
			If k <= vRoomNo(0, 0) And m <= 224 Then
				ss = vRoomNo(1, k)
				
				' The raw code is stored first, so any code with no Case below is returned
				' unchanged.
				X = TenaARI.iNM(Jd, Jh)
				
				Select Case TenaARI.iNM(Jd, Jh)
					Case 0
						X = 10
					Case 10 To 11
						X = 33
					Case 20, 22
						If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
							X = 18
						Else
							X = 26
						End If
					' These codes return 10 when the room still has places left (its InRoom count
					' is below Room.intLEN) and its option flag for that slot is 1, otherwise 25.
					' The row of room TeDDS.sRR always gets 0.
					Case 21, 62, 63
						'OPTで，約あり
						'OPTで，約なし
						'全あり
						If InRoom(ss).DDHH(Jd, Jh).intNum(0) < Room(ss).intLEN And (Room(ss).iOPT.iNM(Jd, Jh) = 1) Then
							X = 10
						Else
							X = 25
						End If
						
						If ss = TeDDS.sRR Then X = 0
                    Case 24
                        '合同，合わせ
                        If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                            X = 22
                        Else
                            ' Outside modes 2 and 5, this case also rewrites the slot's stored
                            ' code to 21, so later calls take the Case 21 branch instead.
                            TenaARI.iNM(Jd, Jh) = 21
                            X = 25
                        End If
                    Case 25
                        X = 6
                    Case 27
                        If (TeachTeNaMode = 2 Or TeachTeNaMode = 5) And gintOSIDASI = 0 Then
                            X = 18
                        Else
                            X = 3
                        End If
                    Case 30
                        If InRoom(ss).DDHH(Jd, Jh).intNum(0) < Room(ss).intLEN And (Room(ss).iOPT.iNM(Jd, Jh) = 1) Then
                            X = 10
                        Else
                            X = 25
                        End If
                    Case 31 To 33
                        X = 34
                    Case 35
                        X = 35 'Ｗ
                    Case 36
                        X = 34
                    Case 37
                        X = 34
                    Case 38 'Ａｇ
                        X = 34
                    Case 39 'Ｖ
                        X = 34
                    Case 40
                        X = 34
                    Case 42
                        X = 34
                    Case 51
                        X = 24
                    Case 52
                        X = 24
                    Case 53
                        X = 24
                    Case 99
                        X = 0
                End Select
				fRGuide = X
			End If
		End If
	End Function
	''' <summary>
	''' Walks the entries of inTCR from the last to the first; intNum(0) holds their count. Through
	''' the ByRef arguments, the caller gets back the C, R, L and T values of the last entry
	''' processed, with JJ set to a lesson number (and SS to 0) or SS set to an elective (and JJ to
	''' 0).
	''' </summary>
	Private Sub subiCTNSet(ByRef inTCR As tblINDH, ByRef inTCR2 As tblINDH2, ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, ByRef SS As Integer, ByRef TTa As Integer)
		'CRLT.剛なし，撤退なし　TOS資料OKデータ
		Dim CTN As Integer
		Dim i As Integer
		Dim K As Integer
		Dim r As Integer
		Dim T As Integer
		
		r = 1
		
		T = inTCR.intNum(0)
		For K = T To 1 Step -1
			
			' An intHOPT value below 29 marks a plain lesson, read from JUGYO; any other value
			' marks an elective, read from Sentaku.
			If inTCR2.intHOPT(K) < 29 Then
				JJ = inTCR.intNum(K)
				CC = JUGYO(JJ).CRLT.intC
				RR = JUGYO(JJ).CRLT.intR
				LL = JUGYO(JJ).CRLT.intL
				TT = JUGYO(JJ).CRLT.intT
				SS = 0
				
				
				' Mode 1 pushes the C value through subiCTNINC and modes 3 and 4 push T; mode 2
				' pushes nothing.
				Select Case iCRLTFlg
					Case 1 'C軸　TH112
						subiCTNINC(CC)
						CTN = CC
					Case 2 'R軸　"やらない
					Case 3 '3
						subiCTNINC(TT)
						CTN = TT
					Case 4 '3
						subiCTNINC(TT)
						CTN = TT
						r = vRoomNo(2, TTa)
				End Select
			Else
				SS = inTCR.intNum(K)
				For i = Sentaku(SS).intCRLTMAX To 1 Step -1
					' Only CRLT rows of the elective whose jFlg has "○" at the entry's intKnum
					' position are used.
					If (Mid(New String(Sentaku(SS).CRLT(i).jFlg), inTCR.intKnum(K), 1) = "○") Then
						JJ = 0
						Select Case iCRLTFlg
							Case 1 'C軸　TH112
								CC = Sentaku(SS).CRLT(i).intC
								RR = Sentaku(SS).CRLT(i).intR
								LL = Sentaku(SS).CRLT(i).intL
								JJ = 0
								subiCTNINC(CC)
								' Every matching row is pushed, but CTN takes a row's C value only
								' when its T equals the TT already held from an earlier entry.
								If TT = Sentaku(SS).CRLT(i).intT Then
									CTN = CC
								End If
							Case 2
							Case 3
								RR = Sentaku(SS).CRLT(i).intR
								LL = Sentaku(SS).CRLT(i).intL
								TT = Sentaku(SS).CRLT(i).intT
								JJ = 0
								subiCTNINC(TT)
								If CC = Sentaku(SS).CRLT(i).intC Then
									CTN = TT
								End If
							Case 4
								RR = Sentaku(SS).CRLT(i).intR
								LL = Sentaku(SS).CRLT(i).intL
								TT = Sentaku(SS).CRLT(i).intT
								JJ = 0
								subiCTNINC(TT)
								If CC = Sentaku(SS).CRLT(i).intC Then
									CTN = TT
								End If
						End Select
					End If
				Next 
			End If
		Next 
		' subSDisp runs only when some value was chosen, so a run that matches nothing leaves Pic2
		' as it was.
		If CTN > 0 Then subSDisp(CTN)
	End Sub
	''' <summary>
	''' Fills columns in day-major order and skips slots whose gintKihon code is 0. For example,
	''' with 5 days of 6 periods all active, Narabi is 30 and slot 7 is day 2, period 1.
	''' </summary>
	Sub sNarabiSET()
		Dim ss As Integer
		Dim Dd, Hh As Integer
		
		' ReDim clears the old lists; index 0 stays 0 for the name column, and indexes 1 to 225
		' limit the list to 225 slots.
		ReDim intNarabiD(225)
		ReDim intNarabiH(225)
		
		ss = 0
		For Dd = 1 To gintDay
			For Hh = 1 To gintHour
				If gintKihon.iNM(Dd, Hh) > 0 Then
					ss = ss + 1
					intNarabiD(ss) = Dd
					intNarabiH(ss) = Hh
				End If
			Next 
		Next 
		Narabi = ss
	End Sub
	''' <summary>
	''' j = 0 repeats the last value drawn, which the Static sD keeps between calls; if no value was
	''' drawn yet, the call does nothing. Because j is ByRef, the caller's 0 is replaced with that
	''' value.
	''' </summary>
	Private Sub subSDisp(ByRef j As Integer)
		Static sD As Integer
		Dim i As Integer
        Dim g As Graphics
		
		If sD = 0 And j = 0 Then Exit Sub
		If j = 0 And sD > 0 Then j = sD
		sD = j
		On Error Resume Next
		Xstart = Hbar.Value
		'UPGRADE_WARNING: オブジェクト Pic2.Font の既定プロパティに設定できます。
		Pic2.Font = CFontSize(Pic2.Font, Pic1.Font.SizeInPoints)
        g = Graphics.FromImage(Pic2.Image)
        ' Every visible column is redrawn, from the name column 0 up to XMAX.
        For i = 0 To XMAX
            Call Disp2(i, j, g)
        Next
        g.Dispose()
	End Sub
	''' <summary>
	''' Called after a horizontal scroll: only Xstart changes, and all cells are redrawn with fresh
	''' guide values.
	''' </summary>
	Private Sub subXDisp()
		Dim i, j As Integer
		
		Xstart = Hbar.Value
		Dim g As Graphics = Graphics.FromImage(Pic1.Image)

        For i = 0 To XMAX
            For j = 0 To YMAX
                Call Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), g)
            Next j
        Next i	
        g.Dispose()
	End Sub
	
	Private Sub subYDisp()
		Dim i, j As Integer
		
        ' Exits when Pic1 has no image yet, since there is nothing to draw on.
        If Pic1.Image Is Nothing Then
            Exit Sub
        End If         
        Dim g As Graphics = Graphics.FromImage(Pic1.Image)
        
        Ystart = Vbar.Value

        For i = 0 To XMAX
            For j = 0 To YMAX
                Call Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), g)
            Next j
        Next i
        g.Dispose()

        ' Refresh makes the new image appear at once.
        Pic1.Refresh()

    End Sub

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        Dim sBB As System.String

        ' Changes are ignored while sFin is False.
        If Not sFin Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        sBB = Trim(CStr(Index))
        ' Each checked box adds 1, so iLcnt is the number of checked boxes.
        iLcnt = CInt(_Check1_0.CheckState) + CInt(_Check1_1.CheckState) + CInt(_Check1_2.CheckState) + CInt(_Check1_3.CheckState)
        If iLcnt = 0 Then
            MsgBox("どれかひとつにチェックをつける必要があります", MsgBoxStyle.Information, "表示項目の選択")
            ' Checking the box again raises this handler once more, so the setting is saved with
            ' the box checked before this call saves it too.
            eventSender.CheckState = CheckState.Checked
        End If
        ' Each box's state is kept under the key "Chk1" followed by its Tag index.
        SaveSetting("nordaLixT", "SIZE" & sAA, "Chk1" & sBB, CStr(eventSender.CheckState))
        Call frmTenall2_Resize(Me, New System.EventArgs())
    End Sub
    Private Sub Check1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        'ミス避けのエレメントを外す
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub
    'キャンセル前にマウスを動かすと，キャラクタが戻ってしまうので，
    '前キャラクタを持っていく

    Private Sub Check1_DragOver(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        ' Both drag images are set back to Pic1MSI.
        Pic1DGI = Pic1MSI
        Pic3DGI = Pic1MSI
    End Sub

    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Esc (27) sets gintCHUDAN to 1 only while gintDAME is 1; the key itself goes on
        ' unchanged.
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ChkDisp2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkDisp2.CheckStateChanged
        If Not sFin Then Exit Sub

        ' gintDisp2 takes the raw CheckState, and Disp2 uses it to choose between one row and
        ' four.
        gintDisp2 = ChkDisp2.CheckState
        SaveSetting("nordaLixT", "SIZE" & sAA, "DISP2", CStr(gintDisp2))
        'UPGRADE_NOTE: オブジェクト ChkDisp2.Enabled の既定プロパティを解決できませんでした。
        If ChkDisp2.Enabled Then Call frmTenall2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        On Error Resume Next
        ' Any error raised while the form closes is ignored.
        Me.Close()
    End Sub
    Private Sub Com1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        'ミス避けのエレメントを外す
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Esc handling is the same as in Check1_KeyPress.
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '検討授業一覧へ行く
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Dim kaisuu As Integer = NokoItte()

        If kaisuu > 0 Then
            ' When the count is inside the visible window (Value to Value + LargeChange, for
            ' example 10 to 15), the scroll bar stays put.
            If kaisuu >= Hbar2.Value AndAlso kaisuu <= (Hbar2.Value + Hbar2.LargeChange) Then
                '何もしない
            Else
                ' Maximum must be raised first, because a ScrollBar rejects a Value above its
                ' Maximum.
                If Hbar2.Maximum < kaisuu Then Hbar2.Maximum = kaisuu
                Hbar2.Value = kaisuu
            End If
        End If
        
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Both buttons reset the vertical start and iYOKOFLG and store iYOKOFLG and BSFLG before
        ' acting.
        Ystart = 1
        iYOKOFLG = 0
        SaveSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(BSFLG))
        Select Case Index

            Case 0
                If Slider1.Value + 1 <= Slider1.Maximum Then Slider1.Value += 1

            Case 1
                If Slider1.Value - 1 >= 1 Then Slider1.Value -= 1
                ' At the slider's minimum, one more column is added while columns are fewer than
                ' the slots, and ReDesigner rebuilds the layout.
                If (Slider1.Value = Slider1.Minimum) AndAlso (XMAX < Narabi) Then

                    XMAX += 1
                    Call ReDesigner()
                End If
                ' Pulls the view back so the last column shows the last slot. For example, with
                ' Narabi 30, XMAX 10 and Xstart 25, Xstart becomes 21 and columns 1 to 10 show
                ' slots 21 to 30.
                If (Xstart + XMAX > Narabi) AndAlso (XMAX <= Narabi) Then
                    Xstart = Narabi - XMAX + 1
                    Hbar.Value = Xstart
                    Call frmTenall2_Resize(Me, New System.EventArgs())
                End If
        End Select
    End Sub
    Private Sub Command1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        'ミス避けのエレメントを外す
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Esc handling is the same as in Check1_KeyPress.
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        frmTenav2.Show()
    End Sub

    ''' <summary>
    ''' Draws cell (i, j) of the grid on GRP. Column i is slot i + Xstart - 1 of the day and period
    ''' list (0 the name column); row j is teacher, class or room j + Ystart - 1 as Option1 chooses
    ''' (0 the header row). rmgNum is a guide mark from fRGuide. With SplitFlg set the cell is drawn
    ''' at the origin, for the drag cursor.
    ''' </summary>
    Public Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)
        Dim iW, k, crlt, id, slot As Integer
        Dim x As Single = i * Xdiff, y As Single = j * Ydiff
        ' A drawing error leaves the cell partly drawn rather than stopping the repaint.
        On Error Resume Next
        If GRP Is Nothing Then Exit Sub
        If SplitFlg Then x = 0 : y = 0
        ' The font is reset only when P1FS is set and Pic1's size differs by more than 0.05 pt
        ' from P1FS scaled by GSngSysFntHRatio.
        If P1FS > 0.1 AndAlso Math.Abs(Pic1.Font.SizeInPoints - P1FS * GSngSysFntHRatio) > 0.05 Then Pic1.Font = CFontSize(Pic1.Font, P1FS)
        ' A true comparison is -1, so column or row 0 gives 0 and n gives n + start - 1.
        iW = (1 - i - Xstart) * (i <> 0)
        k = (1 - j - Ystart) * (j <> 0)
        slot = 1
        If j = 0 Then
            crlt = 0
        ElseIf _Option1_0.Checked Then
            crlt = 4
            If k <= gintTeach Then id = k
        ElseIf _Option1_1.Checked Then
            crlt = 1
            If k <= gintClass Then id = k
        ElseIf k <= vRoomNo(0, 0) Then
            crlt = 2 : id = vRoomNo(1, k) : slot = vRoomNo(2, k)
        End If
        ' Cells past the last row or column are left blank.
        If iW < 0 Or iW > Narabi Or (j > 0 And id < 1) Then
            ' QBColor(15) is white.
            PRFLMaker(GRP, x, y, x + Xdiff, y + Ydiff, QBColor(15))
            Exit Sub
        End If
        sTenaCell(GRP, x, y, Xdiff, Ydiff, aida, Pic1.Font, crlt, id, slot, iW, i, New CheckBox() {_Check1_0, _Check1_1, _Check1_2, _Check1_3}, rmgNum, IntDateOfGstrDay)
    End Sub

    ''' <summary>
    ''' Draws column i of the strip Pic2 after putting j at the front of the recent list iCTN: one
    ''' row per recent teacher (class and room view) or class (teacher view), newest first, four
    ''' rows with the four-row display (gintDisp2) on, else one. j = 0 clears the strip.
    ''' </summary>
    Sub Disp2(ByVal i As Integer, ByVal j As Integer, ByVal GRP As Graphics)
        Dim n, crlt, iW, id, dayMark As Integer
        On Error Resume Next
        If j = 0 Then
            Call ClsP(Pic2)
            Exit Sub
        End If
        Call subiCTNINC(j)
        ' The teacher view lists classes (crlt 1); the other views list teachers (crlt 4).
        crlt = If(_Option1_0.Checked, 1, 4)
        iW = (1 - i - Xstart) * (i <> 0)
        ' gintDisp2 = 1 gives rows 1 to 4, and 0 gives only row 1.
        For n = 1 To 1 + 3 * gintDisp2
            id = iCTN(n)
            If iW < 0 Or iW > Narabi Or id < 1 Or id > If(crlt = 4, gintTeach, gintClass) Then
                PRFLMaker(GRP, i * Xdiff, Ydiff * (n - 1), (i + 1) * Xdiff, Ydiff * n, QBColor(15))
            Else
                sTenaCell(GRP, i * Xdiff, Ydiff * (n - 1), Xdiff, Ydiff, aida, Pic2.Font, crlt, id, 1, iW, i, New CheckBox() {_Check1_0, _Check1_1, _Check1_2, _Check1_3}, 0, dayMark)
            End If
        Next n
        ' The strip is drawn on Pic2's image, so Invalidate is needed to show it.
        Pic2.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the pieces still to place (NOKORI) in Pic3: iNokoriDisp cells side by side, the first
    ''' being piece Nstart. A start above 0 (the Hbar2 value) moves Nstart there first; 0 keeps it.
    ''' Each cell shows the piece's mark with its teacher, subject and class as the drag cursor of
    ''' Pic3_MouseDown does, and the piece last picked up is framed blue.
    ''' </summary>
    Sub Disp0(ByVal newStart As Integer)
        Dim i, k, SJFlg As Integer
        Dim cw, ch, x As Single
        Dim fnt As Font
        Dim s As String
        Dim g As Graphics
        If newStart > 0 Then Nstart = newStart
        If Nstart < 1 Then Nstart = 1
        ' Returns before clearing Pic3 when no cells are set or the NOKORI list does not exist.
        If iNokoriDisp < 1 Or NOKORI Is Nothing Then Exit Sub
        If Not ClsP(Pic3) Then Exit Sub
        g = Graphics.FromImage(Pic3.Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' The width is split evenly, so each of the iNokoriDisp cells is cw wide and the full
        ' height tall.
        cw = Pic3.Width / iNokoriDisp
        ch = Pic3.Height
        For i = 0 To iNokoriDisp - 1
            k = Nstart + i
            x = i * cw
            ' Cells past the count in NOKORI(0).intNum get only the grey frame.
            If k <= NOKORI(0).intNum Then
                With NOKORI(k)
                    ' For example, Ktype 1 with intLEN 2 gives 30 + 2 = 32; GnumSort runs with
                    ' that code before ClsO picks the cell's look.
                    SJFlg = If(.Ktype = 0, 10, 30) + If(.intLEN > 1, 2, 0)
                    Call GnumSort(SJFlg)
                    PRcaMaker(ClsO(SJFlg), g, x, 0, cw, ch)
                    ' Teacher, subject (or elective) and class on three lines; long names are
                    ' drawn smaller so that they fit the cell.
                    fnt = CFontSize(Pic3.Font, ch / 58 * gintFontRatio)
                    s = Trim(Teach(.intT).strName)
                    ' For example, a 6-character teacher name at 12 pt is drawn at 12 / 6 * 3 = 6
                    ' pt.
                    If s.Length >= 4 Then fnt = NFontSize(fnt, fnt.SizeInPoints / s.Length * 3)
                    PSTRMaker(x + 1, 1, fnt, If(gintTColorFlg = 0, Color.Black, ColorTranslator.FromOle(Teach(.intT).lngColor)), g, s)
                    fnt = CFontSize(Pic3.Font, ch / 58 * gintFontRatio)
                    s = If(.Ktype = 0, Trim(Lesson(.intL).strName), fstrSSName(.intNum, .intJnum, .intT, 0, 0))
                    ' Subject or elective names of 5 or more characters get a size of cw divided
                    ' by their length.
                    If s.Length >= 5 Then fnt = CFontSize(fnt, cw / s.Length)
                    PSTRMaker(x + 1, ch / 3, fnt, If(.Ktype = 0, If(gintLColorFlg = 0, Color.Black, ColorTranslator.FromOle(Lesson(.intL).lngColor)), If(gintSColorFlg = 0, Color.Black, ColorTranslator.FromOle(Sentaku(.intNum).lngColor))), g, s)
                    fnt = CFontSize(Pic3.Font, ch / 58 * gintFontRatio)
                    s = Trim(Class_Renamed(.intC).strName)
                    If s.Length > 4 Then fnt = CFontSize(fnt, (cw - 1) / 18 * gintFontRatio / s.Length)
                    PSTRMaker(x + 1, ch / 3 * 2, fnt, If(gintCColorFlg = 0, Color.Black, ColorTranslator.FromOle(Class_Renamed(.intC).lngColor)), g, s)
                    ' The frame needs the same entry (sJJ and sjNUM) and kind: Ktype 0 matches sSJ
                    ' 1, and Ktype 1 matches sSJ 2.
                    If TeBlue.sJJ <> 0 And TeBlue.sJJ = .intNum And TeBlue.sjNUM = .intJnum And TeBlue.sSJ = .Ktype + 1 Then PRLNMaker(g, x + 1, 1, x + cw - 2, ch - 2, RGB(0, 0, 255), 2)
                End With
            End If
            ' Every cell gets a grey frame, whether or not it holds a piece.
            PRLNMaker(g, x, 0, x + cw, ch - 1, QBColor(8), 1)
        Next i
        g.Dispose()
        Pic3.Invalidate()
    End Sub
End Class
