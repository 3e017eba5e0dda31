' Draws the scrollable timetable grid and handles the buttons that change how much of the grid is
' shown. Columns are the day and period slots used in the base timetable, and rows are teachers,
' classes or rooms depending on the option buttons. sNarabiSET builds the slot list
' intNarabiD/intNarabiH and its count Narabi, which Disp1, fRGuide and the scroll logic use to
' turn a column into a day and period. subXDisp and subYDisp set Xstart or Ystart, then pass every
' visible cell to Disp1 with a guide mark from fRGuide, drawing into Pic1's image. The button
' handlers change XMAX, YMAX, Hiritu, Xdiff/Ydiff and Slider1, save iYOKOFLG or the check state
' with SaveSetting, and then call frmTenav2_Resize.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form

#Region "変数定義"

#End Region

#Region "部屋使用状況のチェック"
    '//部屋使用状況のチェック,日にちと時間を引き渡す
    Private Function fRGuide(ByRef i As Integer, ByRef j As Integer, ByRef intSJ As Integer, ByRef Js As Integer) As Integer
        Dim FLG, k, Rtn, RtnP, MM, NN, ZC As Integer
        Dim intND(40), intNH(40) As Integer
        fRGuide = 0
        ' A mark other than 0 is returned only when gSPFlgDG is 5, the room view _Option1_2 is
        ' selected and a lesson or selection Js is given.
        If (gSPFlgDG <> 5) Or (_Option1_2.Checked = False) Or (Js = 0) Then Exit Function
        ' MM is the slot index for column i, using the fact that a true comparison is -1: i = 3
        ' with Xstart = 2 gives (1 - 3 - 2) * -1 = 4, and i = 0 gives 0. NN and ZC are that slot's
        ' day and period.
        MM = (1 - i - Xstart) * (i <> 0)
        NN = intNarabiD(MM)
        ZC = intNarabiH(MM)
        FLG = 0
        Array.Clear(intND, 0, intND.Length)
        Array.Clear(intNH, 0, intNH.Length)
        '//校時が定期の時
        If intSJ = 1 Then
            '//Jsは事前登録したものに基づく
            For k = 1 To JUGYO(Js).JYU.numMAX
                ' FLG marks that this slot is one of the day and period pairs registered for the
                ' lesson JUGYO(Js).
                If (NN = JUGYO(Js).JYU.intDnum(k)) And (ZC = JUGYO(Js).JYU.intHnum(k)) Then
                    FLG = 1
                End If
                If (JUGYO(Js).JYU.intDnum(k) > 0) And (JUGYO(Js).JYU.intHnum(k) > 0) Then
                    intND(0) = intND(0) + 1
                    intND(intND(0)) = JUGYO(Js).JYU.intDnum(k)
                    intNH(intND(0)) = JUGYO(Js).JYU.intHnum(k)
                End If
            Next
        Else
            '//校時が非定期の時
            '//Jsは選択されている行（校時）
            For k = 1 To Sentaku(Js).JYU.numMAX
                If (NN = Sentaku(Js).JYU.intDnum(k)) And (ZC = Sentaku(Js).JYU.intHnum(k)) Then
                    FLG = 1
                End If
                If (Sentaku(Js).JYU.intDnum(k) > 0) And (Sentaku(Js).JYU.intHnum(k) > 0) Then
                    intND(0) = intND(0) + 1
                    intND(intND(0)) = Sentaku(Js).JYU.intDnum(k)
                    intNH(intND(0)) = Sentaku(Js).JYU.intHnum(k)
                End If
            Next
        End If
        ' A slot that is neither one of the lesson's pairs nor the current target TeDDS.sDD/sHH
        ' gets 0.
        If ((NN <> TeDDS.sDD) Or (ZC <> TeDDS.sHH)) And (FLG = 0) Then Exit Function
        ' Rtn first holds the row index, worked out from j with the same -1 trick. Rows past the
        ' room count vRoomNo(0, 0), and slots past 224, return 0; 224 keeps MM inside the
        ' 225-entry slot arrays.
        Rtn = (1 - j - Ystart) * (j <> 0)
        If (Rtn > vRoomNo(0, 0)) Or (MM > 224) Then Exit Function
        RtnP = vRoomNo(1, Rtn)
        ' Rtn is reset to the slot's status code. Any code without a Case below is returned
        ' unchanged as the mark.
        Rtn = TenaARI.iNM(NN, ZC)
        Select Case TenaARI.iNM(NN, ZC)
            '//時間割は無い，空き
            Case 0
                Rtn = 10
            '//定期試験
            Case 10, 11
                Rtn = 33
            '//授業
            Case 20, 22
                If (TeachTeNaMode = 2) Or (TeachTeNaMode = 5) Then
                    Rtn = 18
                Else
                    Rtn = 26
                End If
            Case 21, 62, 63
                ' Codes 21, 62 and 63 give 10 only while the room's count intNum(0) for this slot
                ' is below Room(RtnP).intLEN and the room's iOPT for the slot is 1. Otherwise they
                ' give 25.
                If (InRoom(RtnP).DDHH(NN, ZC).intNum(0) < Room(RtnP).intLEN) And (Room(RtnP).iOPT.iNM(NN, ZC) = 1) Then
                    Rtn = 10
                Else
                    Rtn = 25
                End If
            '//授業選択
            Case 24
                If (TeachTeNaMode = 2) Or (TeachTeNaMode = 5) Then
                    Rtn = 22
                Else
                    ' Outside modes 2 and 5, status 24 is written back as 21 in TenaARI itself, so
                    ' later calls for this slot take the code 21 branch.
                    TenaARI.iNM(NN, ZC) = 21
                    Rtn = 25
                End If
            Case 25
                Rtn = 6
            '//修正
            Case 27
                If ((TeachTeNaMode = 2) Or (TeachTeNaMode = 5)) And (gintOSIDASI = 0) Then
                    Rtn = 18
                Else
                    Rtn = 3
                End If
            '//TEXT
            Case 30
                If (InRoom(RtnP).DDHH(NN, ZC).intNum(0) < Room(RtnP).intLEN) And (Room(RtnP).iOPT.iNM(NN, ZC) = 1) Then
                    Rtn = 10
                Else
                    Rtn = 25
                End If
            Case 31, 32, 33
                Rtn = 34
            Case 35
                Rtn = 35
            Case 36
                Rtn = 34

            Case 37
                Rtn = 34

            Case 38
                Rtn = 34

            Case 39
                Rtn = 34

            Case 40
                Rtn = 34

            Case 42
                Rtn = 34

            Case 51
                Rtn = 24

            Case 52
                Rtn = 24

            Case 53
                Rtn = 24

            Case 54
                Rtn = 24


            ' Code 99 gives no mark at all.
            Case 99
                Rtn = 0
        End Select
        fRGuide = Rtn
    End Function

#End Region

#Region "科目再表示チェック"
    '//画面上で選択すると中に表示されている科目を警告無しで書き換える
    '//iCRLTFlg=1(上段の時間割を選択する時),2(未使用),
    '//※ 3 は時間割①②③が左から並んでいる場合（現状）
    '//     4 は時間割①②③が上から並んでいる場合
    Private Sub subiCTNSet(ByRef inTCR As tblINDH, ByRef inTCR2 As tblINDH2, ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, ByRef SS As Integer)
        ' Locals start at 0, so k stays 0 and subSDisp is not called unless a branch below sets
        ' it.
        Dim j, i, k, MaxI, mes, iGyoPlus As Integer
        iGyoPlus = 1
        ' mes keeps the TT passed in, because TT is overwritten inside the loop and case 4 needs
        ' the original value.
        mes = TT
        MaxI = inTCR.intNum(0)
        ' Entries are walked from last to first, so the ByRef outputs CC, RR, LL, TT, JJ and SS
        ' are left with the values of the last entry processed.
        For i = MaxI To 1 Step -1
            ' An intHOPT below 29 marks a fixed lesson, whose position is read from JUGYO. Other
            ' entries are Sentaku groups, whose CRLT entries are scanned.
            If inTCR2.intHOPT(i) < 29 Then
                JJ = inTCR.intNum(i)
                CC = JUGYO(JJ).CRLT.intC
                RR = JUGYO(JJ).CRLT.intR
                LL = JUGYO(JJ).CRLT.intL
                TT = JUGYO(JJ).CRLT.intT
                SS = 0
                Select Case iCRLTFlg
                    Case 1
                        subiCTNINC(CC)
                        k = CC
                    Case 2
                        '//未使用
                    Case 3
                        subiCTNINC(TT)
                        k = TT
                    Case 4
                        subiCTNINC(mes)
                        ' Case 4 example: mes = 3 with vRoomNo(2, 3) = 2 gives k = 4, the last of
                        ' that room's rows.
                        k = mes + vRoomNo(2, mes) - 1
                        iGyoPlus = vRoomNo(2, mes)
                End Select
            Else
                SS = inTCR.intNum(i)
                For j = Sentaku(SS).intCRLTMAX To 1 Step -1
                    ' Only the CRLT entries whose jFlg has "○" at character position intKnum(i)
                    ' belong to this entry.
                    If Mid(Sentaku(SS).CRLT(j).jFlg, inTCR.intKnum(i), 1) = "○" Then
                        JJ = 0
                        Select Case iCRLTFlg
                            Case 1
                                CC = Sentaku(SS).CRLT(j).intC
                                RR = Sentaku(SS).CRLT(j).intR
                                LL = Sentaku(SS).CRLT(j).intL
                                JJ = 0
                                subiCTNINC(CC)
                                ' TT here is the value passed in, or the value set by an earlier
                                ' JUGYO entry in this loop.
                                If TT = Sentaku(SS).CRLT(j).intT Then
                                    k = CC
                                End If
                            Case 2
                            Case 3, 4
                                RR = Sentaku(SS).CRLT(j).intR
                                LL = Sentaku(SS).CRLT(j).intL
                                TT = Sentaku(SS).CRLT(j).intT
                                JJ = 0
                                subiCTNINC(TT)
                                If CC = Sentaku(SS).CRLT(j).intC Then
                                    k = TT
                                End If
                        End Select
                    End If
                Next j
            End If
        Next i
        If k > 0 Then
            subSDisp(k)
        End If
    End Sub

#End Region

#Region "演算処理"
    Public Sub sNarabiSET()
        Dim j, i, cnt As Integer
        ' Both arrays get indices 0 to 225, and slot numbering starts at 1.
        ReDim intNarabiD(225), intNarabiH(225)
        cnt = 0
        For j = 1 To gintDay
            For i = 1 To gintHour
                ' Slots are listed day by day, including only the periods where gintKihon is
                ' positive. For 2 days of 3 periods with day 1 period 2 empty, the list is (1,1),
                ' (1,3), (2,1), (2,2), (2,3), so Narabi is 5.
                If gintKihon.iNM(j, i) > 0 Then
                    cnt = cnt + 1
                    intNarabiD(cnt) = j '//日付
                    intNarabiH(cnt) = i '//時限
                End If
            Next i
        Next j
        Narabi = cnt
    End Sub

#End Region


#Region "PICTを表示する"
    '//ピクチャーを表示する
    Sub reDisp()
        ' The resize handler is called directly, with no sender from a real event.
        frmTenav2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub subSDisp(ByRef j As Integer)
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
        ' The font is rebuilt only when its size differs by more than 0.05 points from P1FS scaled
        ' by GSngSysFntHRatio, so most cells reuse it.
        If P1FS > 0.1 AndAlso Math.Abs(Pic1.Font.SizeInPoints - P1FS * GSngSysFntHRatio) > 0.05 Then Pic1.Font = CFontSize(Pic1.Font, P1FS)
        ' A true comparison is -1, so column or row 0 gives 0 and n gives n + start - 1.
        iW = (1 - i - Xstart) * (i <> 0)
        k = (1 - j - Ystart) * (j <> 0)
        slot = 1
        If j = 0 Then
            crlt = 0
        ElseIf _Option1_0.Checked Then
            ' crlt is 4 for teachers, 1 for classes, 2 for rooms and 0 for the header row. id
            ' stays 0 when k is beyond the count, and the check below then blanks that row.
            crlt = 4
            If k <= gintTeach Then id = k
        ElseIf _Option1_1.Checked Then
            crlt = 1
            If k <= gintClass Then id = k
        ElseIf k <= vRoomNo(0, 0) Then
            ' For rooms, row k maps to room vRoomNo(1, k), and slot is that room's vRoomNo(2, k).
            crlt = 2 : id = vRoomNo(1, k) : slot = vRoomNo(2, k)
        End If
        ' Cells past the last row or column are left blank.
        If iW < 0 Or iW > Narabi Or (j > 0 And id < 1) Then
            PRFLMaker(GRP, x, y, x + Xdiff, y + Ydiff, QBColor(15))
            Exit Sub
        End If
        ' Both the on-screen column i and the slot index iW are passed, along with the four Check1
        ' boxes.
        sTenaCell(GRP, x, y, Xdiff, Ydiff, aida, Pic1.Font, crlt, id, slot, iW, i, New CheckBox() {_Check1_0, _Check1_1, _Check1_2, _Check1_3}, rmgNum, IntDateOfGstrDay)
    End Sub

    Private Sub subXDisp()
        Dim i, j As Integer
        Dim P1 As Graphics
        ' Xstart is read from the scroll bar before drawing, so that Disp1 and fRGuide use the new
        ' offset.
        Xstart = Hbar.Value
        If (Pic1.Image Is Nothing) Then
            ' Graphics.FromImage needs an image, so an empty Pic1 is first passed to ClsP.
            ClsP(Pic1)
        End If
        P1 = Graphics.FromImage(Pic1.Image)
        ' Drawing starts at column 1, because column 0 does not depend on Xstart.
        For i = 1 To XMAX
            For j = 0 To YMAX
                Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), P1)
            Next j
        Next i
        P1.Dispose()
        Pic1.Visible = True
    End Sub

    '//Y軸(numbering)のDISPサブルーチン
    Private Sub subYDisp(istart As Integer)
        Dim i, j As Integer
        Dim P1 As Graphics
        Ystart = istart
        If (Pic1.Image Is Nothing) Then
            ClsP(Pic1)
        End If
        P1 = Graphics.FromImage(Pic1.Image)
        ' Every column, the name column included, is redrawn, because the row offset changes every
        ' column.
        For i = 0 To XMAX
            For j = 0 To YMAX
                Disp1(i, j, fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ), P1)
            Next j
        Next i
        P1.Dispose()
    End Sub
#End Region

#Region "全体・一部"
    Private Sub Check1_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        Dim sdd As String
        ' Changes are ignored until SFin is True.
        If SFin = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        sdd = Trim(CStr(Index))
        ' CheckState values are 0, 1 or 2, so the sum is 0 only when all four boxes are cleared.
        ' The box just cleared is then turned back on, and that raises this handler again.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            MsgBox("どれかひとつにチェックをつける必要があります", MsgBoxStyle.Information, "表示項目の選択")
            eventSender.CheckState = CheckState.Checked
        End If

        ' The state is stored under the key "Chk1" plus the box's Tag, in section "v2SIZE" plus
        ' sAA.
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Chk1" & sdd, CStr(eventSender.CheckState))

        frmTenav2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub Check1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _Check1_0.KeyPress, _Check1_1.KeyPress, _Check1_2.KeyPress, _Check1_3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        ' Escape (27) sets gintCHUDAN while gintDAME is 1. The other KeyPress handlers below do
        ' the same.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' The character is put back unchanged, and only code 0 is marked handled.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Com1_Click(eventSender As Object, eventArgs As EventArgs) Handles _Com1_0.Click
        Dim Index As Integer = eventSender.Tag
        ' Errors raised while closing are ignored.
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub Com1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Com1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _Com1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

#End Region

#Region "上下コマンド部"
    Private Sub Command1_Click(eventSender As Object, eventArgs As EventArgs) Handles _Command1_0.Click, _Command1_1.Click
        Dim Index As Integer = eventSender.Tag
        '//i(0)=上, (1)=下
        Slider1.Enabled = False
        iYOKOFLG = 0
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        ' Tag 0 removes one visible row, down to a minimum of 1. Tag 1 adds one, up to
        ' Slider1.Maximum.
        Select Case Index
            Case 0
                If YMAX > 1 Then
                    YMAX = YMAX - 1
                End If
            Case 1
                If YMAX < Slider1.Maximum Then
                    YMAX = YMAX + 1
                End If
        End Select
        '//Sliderの値セット
        If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
            ' The slider runs opposite to the row count: with Minimum 1, Maximum 20 and YMAX 5,
            ' its value is 16.
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            Slider1.Value = Slider1.Minimum
        End If
        '//Hbar.value が表示範囲より大きい場合にはNARABIを再設定し直す
        If (Xstart + XMAX > Narabi) Then
            If (Narabi >= XMAX) Then
                frmTenav2_Resize(Me, New System.EventArgs())
                Xstart = Narabi - XMAX + 1
                Hbar.Value = Xstart
            End If
        End If
        Slider1.Enabled = True
        frmTenav2_Resize(Me, New System.EventArgs())
    End Sub
    Private Sub Command1_DragDrop(ByRef Index As Integer, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Command1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _Command1_0.KeyPress, _Command1_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region

#Region "スライダー表示"
    '//Slider 横方向 Index=0:半分,1:倍
    Private Sub Command2_Click(eventSender As Object, eventArgs As EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        Dim Index As Integer = eventSender.Tag
        ' The static OSFLG makes a call that comes in while a zoom is still running return at
        ' once.
        Static OSFLG As Boolean
        If OSFLG Then
            Exit Sub
        End If
        OSFLG = True
        Dim xmax2, ymax2, Diff2 As Integer
        Err.Clear()
        iYOKOFLG = 0
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        '//倍率設定
        ymax2 = Ydiff
        xmax2 = XMAX
        '//*** 横軸の基準 5に対する割合
        Select Case Index
            Case 1
                Hiritu = Hiritu + 1
                Diff2 = ymax2 * Hiritu / 5
                ' Hiritu keeps stepping while the column count worked out from the form width
                ' still equals the current XMAX.
                Do While xmax2 = Int((15 * Me.Width - 650) / Diff2 - 1) / 15
                    Hiritu = Hiritu + 1
                    Diff2 = ymax2 * Hiritu / 5
                Loop
                ' Zooming in stops at Hiritu 20.
                If Hiritu >= 20 Then
                    _Command2_1.Enabled = False
                    Hiritu = 20
                End If
                _Command2_0.Enabled = True


            Case 0
                Hiritu = Hiritu - 1
                Diff2 = ymax2 * Hiritu / 5
                Do While xmax2 = Int((15 * Me.Width - 650) / Diff2 - 1) / 15
                    Hiritu = Hiritu - 1
                    Diff2 = ymax2 * Hiritu / 5
                Loop
                ' Zooming out stops at Hiritu 1, or when XMAX is 0.
                If Hiritu <= 1 Or XMAX = 0 Then
                    _Command2_0.Enabled = False
                    Hiritu = 1
                End If
                ' Zooming out is also disabled once the computed column count is more than gintDay
                ' * 8.
                If Int((15 * Me.Width - 650) / Diff2 - 1) / 15 > (gintDay * 8) Then
                    _Command2_0.Enabled = False
                End If
                _Command2_1.Enabled = True
                '//Hbar.value が表示範囲より大きい場合にはNARABIを再設定し直す
                If (Xstart + XMAX > Narabi) Then
                    If (Narabi >= XMAX) Then
                        frmTenav2_Resize(Me, New System.EventArgs())
                        Xstart = Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If

        End Select
        frmTenav2_Resize(Me, New System.EventArgs())
        OSFLG = False
    End Sub
    Private Sub Command2_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Command2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _Command2_1.KeyPress, _Command2_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '//SELECT 全体  '//全体を表示するかを決める, 上下矢印のdispany,YMAXの#但しこれらはBSFLG=Truのときのみコントロールする
    Private Sub Command7_Click(eventSender As Object, eventArgs As EventArgs) Handles Command7.Click
        Static SFLG As Boolean
        If SFLG Then
            Exit Sub
        End If
        SFLG = True
        Err.Clear()
        '//上下のスライダ設定
        YMAX = Slider1.Maximum
        ' BSFLG True means the whole grid is shown now, so the click switches to the partial view.
        If BSFLG Then '//Trueの時　部分表示
            iYOKOFLG = 0
            ' Each CInt of a true comparison is -1. The multiplier is 0 for 0 or 1 days, 1 for 2
            ' days and 2 for 3 or more days. With 5 days of 6 periods, XMAX is 12.
            XMAX = gintHour * ((0 - CInt(gintDay > 0)) * (0 - CInt(gintDay > 1)) - CInt(gintDay > 2))
            Hiritu = 8
            Command7.Text = "全体表示"
            BSFLG = False
            '//Sliderの値セット 部分
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            iYOKOFLG = 1
            Xstart = 1
            Ystart = 1
            If _Option1_0.Checked Then
                YMAX = gintTeach
            ElseIf _Option1_1.Checked Then
                YMAX = gintClass
            ElseIf _Option1_2.Checked Then
                YMAX = vRoomNo(0, 0)
            End If
            ' The full view shows every slot, and every row of the chosen kind starting at the
            ' first.
            XMAX = Narabi
            If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
                If XMAX > 0 AndAlso YMAX > 0 Then
                    ' Hiritu is set from the grid's shape. For example, 30 slots and 40 teachers
                    ' give 30 / 40 / 5.
                    Hiritu = XMAX / YMAX / 5
                End If
            End If
            Command7.Text = "部分表示"
            BSFLG = True
            '//Sliderの値セット　全体
            Slider1.Value = Slider1.Minimum
        End If
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        frmTenav2_Resize(Me, New System.EventArgs())
        SFLG = False
    End Sub
    Private Sub Command7_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Command7_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command7.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command9_Click(eventSender As Object, eventArgs As EventArgs) Handles Command9.Click
        Static OSFLG As Boolean
        If OSFLG Then
            Exit Sub
        End If
        OSFLG = True
        Err.Clear()
        '//上下のスライダ設定
        YMAX = Slider1.Maximum
        iYOKOFLG = 1
        Xstart = 1
        Ystart = 1
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        Command7.Text = "全体表示"
        BSFLG = False
        '//XMAX,YMAXの決定
        XMAX = Narabi
        ' The width is shared by every slot plus the name column. With a width of 620 and 30
        ' slots, Xdiff is 20.
        Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        Hiritu = 5
        ' With Hiritu 5, Ydiff first equals Xdiff. YMAX is then worked out from the form height,
        ' and Ydiff is stretched so that YMAX rows fill Pic1.
        Ydiff = Xdiff * 5 / Hiritu
        YMAX = (Int((15 * Me.Height - 2320) / Ydiff / 15) - 1)
        Ydiff = Pic1.ClientRectangle.Height / YMAX
        '//Sliderの値セット 全体
        Slider1.Enabled = False
        If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            Slider1.Value = Slider1.Minimum
        End If
        Slider1.Enabled = True
        frmTenav2_Resize(Me, New System.EventArgs())
        OSFLG = False
    End Sub
    Private Sub Command9_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Command9_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command9.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '/// ドラッグドロップの処理
    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    Private Sub Form_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        System.Windows.Forms.Cursor.Current = PictIcnMou
    End Sub

    '///
    '/// ***** 処理を中断する
    '///
    Private Sub frmTenav2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region

End Class
