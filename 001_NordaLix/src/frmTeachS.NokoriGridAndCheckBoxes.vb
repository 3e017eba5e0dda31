' Shows, for the selected teacher index tNO, the NOKORI entries in the grdNokori grid, and edits
' option flags on Teach(tNO) through check boxes. tNOKORISET filters the entries into tNOKORI, and
' grdNOKORISET fills the grid from them and restores column widths saved by sSaveRegS. Each check
' handler returns while sFin is False, bumps TesuCNT and ItteCount, calls sItteT(tNO) before
' changing Teach(tNO), then repaints. optMAX and optNJKN use their sign as an on/off switch: a
' negative value means off but keeps the number for when the option is switched back on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTeachS
    Inherits System.Windows.Forms.Form

    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents _Command9_1 As System.Windows.Forms.Button
    Public WithEvents _Command9_0 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _Option2_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Stores the widths of columns 1 to 7 times 15, the inverse of the division by 15 in
    ''' grdNOKORISET. For example, a width of 55 is stored as "825" and read back as 55.
    ''' </summary>
    Private Sub sSaveRegS()

        SaveSetting("nordaLixT", "TSSIZE", "COLW01", CStr(grdNokori.Columns(1).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW02", CStr(grdNokori.Columns(2).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW03", CStr(grdNokori.Columns(3).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW04", CStr(grdNokori.Columns(4).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW05", CStr(grdNokori.Columns(5).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW06", CStr(grdNokori.Columns(6).Width * 15))
        SaveSetting("nordaLixT", "TSSIZE", "COLW07", CStr(grdNokori.Columns(7).Width * 15))

    End Sub
    ''' <summary>
    ''' Runs only when gintRENDO is 1. JJ and KK make sure only the first visible frmClassS and the
    ''' first visible frmRoomS are updated. A CC or RR of zero or less skips that kind of window. LL
    ''' is not read.
    ''' </summary>
    Private Sub sRendo(ByVal CC As Integer, ByVal LL As Integer, ByVal RR As Integer)
        ' FRM is a late-bound Object, so a member it lacks raises a run-time error. That error is
        ' skipped here and cleared at the end, so the caller sees no error state.
        On Error Resume Next
        Dim JJ, KK As Integer
        If gintRENDO = 1 Then
            Dim FRM As Object
            For Each FRM In mdi2019.MdiChildren
                If FRM.Name = "frmJyugyo" Then
                ElseIf FRM.Name = "frmSJyugyo" Then
                ElseIf FRM.Name = "frmClassS" Then
                    If CC > 0 Then
                        If JJ = 0 Then
                            If FRM.Visible = True Then
                                ' Sets iLock to 11 on the class record before the repaint runs.
                                Class_Renamed(CC).iLock = 11
                                FRM.Show()
                                FRM.WindowState = FormWindowState.Normal
                                FRM.lblClass.Text = Str(CC)
                                frmClassS.frmClassS_Paint((FRM))
                                JJ = 1
                            End If
                        End If
                    End If
                ElseIf FRM.Name = "frmRoomS" Then
                    If RR > 0 Then
                        If KK = 0 Then
                            If FRM.Visible = True Then
                                Room(RR).iLock = 11
                                FRM.Show()
                                FRM.WindowState = FormWindowState.Normal
                                FRM.lblRoom.Text = Str(RR)
                                frmRoomS.frmRoomS_Paint((FRM))
                                KK = 1
                            End If
                        End If
                    End If
                ElseIf FRM.Name = "frmLessonS" Then
                End If
            Next
        End If
        VB.Err.Clear()
    End Sub
    ''' <summary>
    ''' Rebuilds tNOKORI from scratch as a 1-based list, with its count kept in element 0. If NOKORI
    ''' is still empty, it is filled first by sJSSETNOKORI. For example, if NOKORI holds 5 entries
    ''' and entries 2 and 4 have intT equal to tNO, then tNOKORI(1) and tNOKORI(2) are clones of
    ''' them and the count is 2.
    ''' </summary>
    Private Sub tNOKORISET()
        Array.Clear(tNOKORI, 0, tNOKORI.Length)
        Dim ii, jj As Integer
        If NOKORI(0).intNum = 0 Then
            sJSSETNOKORI()
        End If
        jj = 0
        For ii = 1 To NOKORI(0).intNum
            If tNO = NOKORI(ii).intT Then
                jj = jj + 1
                tNOKORI(jj) = tblNOKORIClones(NOKORI(ii))
            End If
            ' Stops after the 32nd match, so at most 32 entries are copied.
            If jj = 32 Then
                Exit For
            End If
        Next
        tNOKORI(0).intNum = jj
    End Sub
    ''' <summary>
    ''' Blocks a second fill from starting while the grid is being refilled.
    ''' </summary>
    Private nokoriGridFilling As Boolean
    Private Sub grdNOKORISET()
        ' This returns at once while nokoriGridFilling is True. The fill below sets nokoriGridFilling to True until the widths
        ' are restored.
        If nokoriGridFilling = True Then
            Exit Sub
        End If
        Dim ii, jj, s As Integer
        Call tNOKORISET()
        ' Converts points to pixels (times 1.333, which is 96/72), allows one and a half lines,
        ' and scales by GSngSysFntHRatio. For example, a 9-point font with a ratio of 1.0 gives 9
        ' × 1.333 × 1.5 ≈ 18 pixels.
        DGVRowH(grdNokori, CInt((grdNokori.Font.SizeInPoints * 1.333F * 1.5F) / GSngSysFntHRatio))
        If tNOKORI(0).intNum = 0 Then
            ' With no entries, one row is left and nothing is filled in.
            grdNokori.RowCount = 1
        Else
            nokoriGridFilling = True
            ' Data rows start at 1, so each grid row index equals its tNOKORI index.
            grdNokori.RowCount = 1 + tNOKORI(0).intNum
            s = grdNokori.FirstDisplayedScrollingRowIndex
            jj = CInt(grdNokori.FirstDisplayedScrollingRowIndex + 0.666F - 1.0F)
            If jj >= grdNokori.RowCount Then
                jj = grdNokori.RowCount - 1
            End If
            For ii = 1 To grdNokori.RowCount - 1
                ' Str puts a leading space before positive numbers, so row 3 shows " 3".
                grdNokori(0, ii).Value = Str(ii)
                ' Ktype 0 takes the name from JUGYO. Any other Ktype takes it from Sentaku and
                ' marks column 2.
                If tNOKORI(ii).Ktype = 0 Then
                    grdNokori(1, ii).Value = Trim(JUGYO(tNOKORI(ii).intNum).strName)
                Else
                    grdNokori(1, ii).Value = Trim(Sentaku(tNOKORI(ii).intNum).strName)
                End If

                If tNOKORI(ii).Ktype = 0 Then
                    grdNokori(2, ii).Value = ""
                Else
                    grdNokori(2, ii).Value = "選択"
                End If
                If tNOKORI(ii).intLEN > 1 Then
                    ' Trim removes Str's leading space, and the number is then made full-width, so
                    ' an intLEN of 2 shows as "２連". An intLEN of 1 or less leaves the cell empty.
                    grdNokori(3, ii).Value = StrConv(Trim(Str(tNOKORI(ii).intLEN)), VbStrConv.Wide) & "連"
                Else
                    grdNokori(3, ii).Value = ""
                End If
                grdNokori(4, ii).Value = Trim(Class_Renamed(tNOKORI(ii).intC).strName)
                grdNokori(5, ii).Value = Trim(Room(tNOKORI(ii).intR).strName)
                grdNokori(6, ii).Value = Trim(Lesson(tNOKORI(ii).intL).strName)
                grdNokori(7, ii).Value = Trim(Teach(tNOKORI(ii).intT).strName)
            Next ii

            ' Widths are read back divided by 15. When a key is missing, the default is used, for
            ' example 820 / 15 ≈ 54.7. Only columns 1 to 6 are set here. Widths are restored only
            ' when there is at least one entry.
            grdNokori.Columns(1).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW01", CStr(820))) / 15
            grdNokori.Columns(2).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW02", CStr(380))) / 15
            grdNokori.Columns(3).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW03", CStr(380))) / 15
            grdNokori.Columns(4).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW04", CStr(780))) / 15
            grdNokori.Columns(5).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW05", CStr(660))) / 15
            grdNokori.Columns(6).Width = CDbl(GetSetting("nordaLixT", "TSSIZE", "COLW06", CStr(780))) / 15

            nokoriGridFilling = False
        End If
    End Sub

    ''' <summary>
    ''' The index comes from the sender's Tag, so one handler serves all the _Check1_ boxes. The
    ''' counters and sItteT are gated on _Check1_0.Enabled, whichever box raised the event.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then
            Exit Sub
        End If
        Dim intIndex As Integer = CInt(eventSender.Tag)

        If _Check1_0.Enabled = True Then
            TesuCNT += 1
            ItteCount += 1
            Call sItteT(tNO)
        End If
        Select Case intIndex
            Case 0 '講師名
                If _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Teach(tNO).strZoku5 = "非常勤"
                Else
                    Teach(tNO).strZoku5 = ""
                End If
            Case 1 '連続時限
                If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    'イレギュラー設定
                    Teach(tNO).optRENZOK = 1
                Else
                    'イレギュラー設定を解除
                    Teach(tNO).optRENZOK = 0
                End If
            Case 2 '1時限
                ' Checking this box turns off the N-time-slot option. Unchecking CheckNJKN raises
                ' its own handler, but that handler returns while CheckNJKN is disabled. The
                ' explicit negation below makes sure optNJKN ends up off in either case.
                If _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Teach(tNO).opt1JKN = 1
                    CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Teach(tNO).optNJKN = -Math.Abs(Teach(tNO).optNJKN)
                Else
                    Teach(tNO).opt1JKN = 0
                End If

            ' Changes no data but still reaches the repaint below.
            Case 3 '講師備考
        End Select
        sfrmPaintALL()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Unchecking makes optMAX negative and keeps its size, so 5 becomes -5. Checking again
    ''' restores 5 through Abs. A zero optMAX is first seeded from the absolute value of gintOPTMAX.
    ''' TextDAY is enabled only while the option is on.
    ''' </summary>
    Private Sub CheckJIKAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckJIKAN.CheckStateChanged
        If sFin = False Then
            Exit Sub
        End If
        If CheckJIKAN.Enabled = False Then
            Exit Sub
        End If
        TesuCNT += 1
            ItteCount += 1
            Call sItteT(tNO)
            If CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Teach(tNO).optMAX = -Math.Abs(Teach(tNO).optMAX)
                TextDAY.Enabled = False
            Else
                If Teach(tNO).optMAX = 0 Then
                    Teach(tNO).optMAX = Math.Abs(gintOPTMAX)
                End If
                Teach(tNO).optMAX = Math.Abs(Teach(tNO).optMAX)
                TextDAY.Enabled = True
            End If
        ' While the form is hidden, only the data changes and no repaint runs.
        If Me.Visible = True Then
            sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' This option and _Check1_2 are exclusive. Checking this box clears _Check1_2 and opt1JKN,
    ''' seeds a zero optNJKN to 1, and forces it positive. Unchecking makes optNJKN negative and
    ''' disables Text1JKN.
    ''' </summary>
    Private Sub CheckNJKN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNJKN.CheckStateChanged
        If sFin = False Then
            Exit Sub
        End If
        If CheckNJKN.Enabled = False Then
            Exit Sub
        End If
        TesuCNT += 1
        ItteCount += 1
        Call sItteT(tNO)
        If CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optNJKN = -Math.Abs(Teach(tNO).optNJKN)
            Text1JKN.Enabled = False
        Else
            ' This assignment raises Check1_CheckStateChanged only if the state actually changes.
            ' That handler also sets opt1JKN to 0.
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
            Teach(tNO).opt1JKN = 0
            If Teach(tNO).optNJKN = 0 Then
                Teach(tNO).optNJKN = 1
            End If
            Teach(tNO).optNJKN = Math.Abs(Teach(tNO).optNJKN)
            Text1JKN.Enabled = True
        End If
        If Me.Visible = True Then
            sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub
    Private Sub CheckNJKN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNJKN.Leave
        ' Full-width digits are converted to half-width first, so that IsNumeric and Val can read
        ' them.
        Text1JKN.Text = StrConv(Text1JKN.Text, VbStrConv.Narrow, 0)
        ' Input is checked only while the option is on, meaning optNJKN is positive.
        If Teach(tNO).optNJKN > 0 Then
            If IsNumeric(Text1JKN.Text) Then
                ' The accepted range is 0 up to gintHour minus 1. With a gintHour of 6, values 0
                ' to 5 are stored and 6 is rejected. A stored 0 is seeded back to 1 the next time
                ' the box is checked.
                If Val(Text1JKN.Text) >= 0 And Val(Text1JKN.Text) < gintHour Then
                    Teach(tNO).optNJKN = CInt(Val(Text1JKN.Text))
                Else
                    MsgBox("時限数は１日の時限数より少ない範囲で指定してください", , "入力エラー")
                    Text_Sel(Text1JKN)
                    ' On invalid input, the text is selected and the method returns without
                    ' storing anything or repainting.
                    Exit Sub
                End If
            Else
                MsgBox("半角数字で入力してください", , "入力エラー")
                Text_Sel(Text1JKN)
                Exit Sub
            End If
        End If
        If Me.Visible = True Then
            sfrmPaintALLnMe(Me)
        End If
    End Sub

    Private Sub CheckONAJ_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckONAJ.CheckStateChanged
        If sFin = False Then
            Exit Sub
        End If
        If CheckONAJ.Enabled = False Then
            Exit Sub
        End If
        TesuCNT += 1
        ItteCount += 1
        Call sItteT(tNO)
        If CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' optONAJ follows the check state directly as 0 or 1, with no sign encoding.
            Teach(tNO).optONAJ = 0
        Else
            Teach(tNO).optONAJ = 1
        End If
        If Me.Visible = True Then
            sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub


    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        ' Sets fixed widths before sSaveRegS, so these are the values that get stored.
        ' grdNOKORISET then reads them back unchanged, for example 55 × 15 = 825 and 825 / 15 =
        ' 55.
        grdNokori.Columns(1).Width = 55
        grdNokori.Columns(2).Width = 25
        grdNokori.Columns(3).Width = 25
        grdNokori.Columns(4).Width = 52
        grdNokori.Columns(5).Width = 44
        grdNokori.Columns(6).Width = 52
        ViewNFont = 6
        grdNokori.Font = CFontSize(grdNokori.Font, 6)
        ' The font size is saved under the SIZE section, separately from the column widths under
        ' TSSIZE.
        SaveSetting("nordaLixT", "SIZE", "ViewNFont", CStr(ViewNFont))
        sSaveRegS()
        Call grdNOKORISET()
    End Sub


End Class
