' Lets the user tick up to 21 output items and give each chosen one a place in a print order, then
' saves that order and opens the output form or another settings form. The shared state is
' gintGakujiOpt. Entry 0's iNum holds the highest position handed out. Entries 1 to 21 hold FLG (1
' when chosen) and iJUN (its position, 0 when it has none), and each is shown by the chkSenPrn2
' and txtSenPrin controls at the same index. Ticking adds an item at the end, unticking closes its
' gap through gintGakujiOptD, and typing a number moves it through gintGakujiOptR. Load fills the
' controls before sFin turns True, and FormClosing writes the positions to the registry.
Option Strict Off
Option Explicit On

Friend Class fmdcPrnSettei3
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Gate for every event handler below. It stays False until the end of Load, so CheckState and
	''' Text changes made while loading are not treated as user edits.
	''' </summary>
	Dim sFin As Boolean = False
	
    ''' <summary>
    ''' Moves item iTD to the position typed in its text box and shifts only the chosen items (FLG
    ''' 1) between the old and new positions by one, updating their boxes as it goes.
    ''' </summary>
    Private Sub gintGakujiOptR(ByVal iTD As Integer)
        Dim i, j, k As Integer
        ' Moving to an earlier place: items from the new position up to, but not including, the
        ' old one move back by one. Example: A=1, B=2, C=3, and 1 is typed for C, so i=1 and j=3;
        ' A becomes 2, B becomes 3 and C becomes 1.
        If gintGakujiOpt(iTD).iJUN > Val(Me.txtSenPrin(iTD).Text) Then
            i = CInt(Val(txtSenPrin(iTD).Text))
            j = gintGakujiOpt(iTD).iJUN
            For k = 1 To 21
                If gintGakujiOpt(k).FLG = 1 Then
                    ' The strict < j keeps iTD itself, still holding its old position j, out of
                    ' the shift.
                    If gintGakujiOpt(k).iJUN >= i And gintGakujiOpt(k).iJUN < j Then
                        gintGakujiOpt(k).iJUN = gintGakujiOpt(k).iJUN + 1
                        txtSenPrin(k).Text = Trim(Str(gintGakujiOpt(k).iJUN))
                    End If
                End If
            Next
            ' iTD gets its new place only after the loop, so the range tests above still see its
            ' old position.
            gintGakujiOpt(iTD).iJUN = i
        ElseIf gintGakujiOpt(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            i = gintGakujiOpt(iTD).iJUN
            j = CInt(Val(txtSenPrin(iTD).Text))
            For k = 1 To 21
                If gintGakujiOpt(k).FLG = 1 Then
                    If gintGakujiOpt(k).iJUN > i And gintGakujiOpt(k).iJUN <= j Then
                        gintGakujiOpt(k).iJUN = gintGakujiOpt(k).iJUN - 1
                        txtSenPrin(k).Text = Trim(Str(gintGakujiOpt(k).iJUN))
                    End If
                End If
            Next
            gintGakujiOpt(iTD).iJUN = j
        End If
    End Sub
    ''' <summary>
    ''' Takes item iTD out of the order, closes the gap it leaves and recomputes
    ''' gintGakujiOpt(0).iNum as the largest position still in use.
    ''' </summary>
    Private Sub gintGakujiOptD(ByVal iTD As Integer)
        Dim i As Integer
        Dim ii As Integer, iMAX As Integer
        ' The old position is kept in i before it is zeroed. An item that had no position (0)
        ' shifts nothing, because the test i > 0 fails.
        i = gintGakujiOpt(iTD).iJUN : gintGakujiOpt(iTD).iJUN = 0 : gintGakujiOpt(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        iMAX = 0
        For ii = 1 To 21
            ' Example: A=1, B=2, C=3, and B is removed. Then i=2, C drops to 2, A stays 1, and
            ' iNum becomes 2.
            If i > 0 And i <= gintGakujiOpt(ii).iJUN Then
                If gintGakujiOpt(ii).iJUN > 0 Then
                    gintGakujiOpt(ii).iJUN = gintGakujiOpt(ii).iJUN - 1
                    txtSenPrin(ii).Text = Trim(Str(gintGakujiOpt(ii).iJUN))
                End If
            End If
            ' The maximum is taken after this entry's decrement in the same pass, so it reflects
            ' the closed-up order.
            If gintGakujiOpt(ii).iJUN > iMAX Then
                iMAX = gintGakujiOpt(ii).iJUN
            End If
        Next
        gintGakujiOpt(0).iNum = iMAX

    End Sub

    ''' <summary>
    ''' Shared by all 22 check boxes, with the sender's Tag as the index. A tick gives the item its
    ''' stored position or appends it after iNum. An untick removes it through gintGakujiOptD.
    ''' </summary>
    Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkSenPrn2_12.CheckStateChanged, _chkSenPrn2_11.CheckStateChanged, _chkSenPrn2_16.CheckStateChanged, _chkSenPrn2_21.CheckStateChanged, _chkSenPrn2_20.CheckStateChanged, _chkSenPrn2_19.CheckStateChanged, _chkSenPrn2_18.CheckStateChanged, _chkSenPrn2_17.CheckStateChanged, _chkSenPrn2_15.CheckStateChanged, _chkSenPrn2_14.CheckStateChanged, _chkSenPrn2_13.CheckStateChanged, _chkSenPrn2_10.CheckStateChanged, _chkSenPrn2_1.CheckStateChanged, _chkSenPrn2_9.CheckStateChanged, _chkSenPrn2_8.CheckStateChanged, _chkSenPrn2_7.CheckStateChanged, _chkSenPrn2_6.CheckStateChanged, _chkSenPrn2_5.CheckStateChanged, _chkSenPrn2_4.CheckStateChanged, _chkSenPrn2_3.CheckStateChanged, _chkSenPrn2_2.CheckStateChanged, _chkSenPrn2_0.CheckStateChanged

        ' Static flag that keeps the full-order warning to one showing until a later tick succeeds
        ' in appending and resets it to 0.
        Static i5_Sv As Integer
        If Not sFin Then Exit Sub
        Dim i As Integer

        i = CInt(eventSender.Tag)
        If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintGakujiOpt(i).FLG = 1
            ' An item that already has a position, for example one loaded from settings or set by
            ' a preset before its box was ticked, keeps it and is not renumbered.
            If gintGakujiOpt(i).iJUN > 0 Then
                txtSenPrin(i).Text = Trim(Str(gintGakujiOpt(i).iJUN))
            Else
                ' With 21 positions in use, no number is handed out. FLG is still set to 1, but
                ' iJUN stays 0.
                If gintGakujiOpt(0).iNum >= 21 Then
                    If i5_Sv = 0 Then
                        MsgBox(Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(38918) & Microsoft.VisualBasic.ChrW(25351) & Microsoft.VisualBasic.ChrW(23450) & Microsoft.VisualBasic.ChrW(12395) & Microsoft.VisualBasic.ChrW(27424) & Microsoft.VisualBasic.ChrW(30058) & Microsoft.VisualBasic.ChrW(12364) & Microsoft.VisualBasic.ChrW(12354) & Microsoft.VisualBasic.ChrW(12426) & Microsoft.VisualBasic.ChrW(12414) & Microsoft.VisualBasic.ChrW(12377) & Microsoft.VisualBasic.ChrW(12290) & Microsoft.VisualBasic.ChrW(19968) & Microsoft.VisualBasic.ChrW(24230) & Microsoft.VisualBasic.ChrW(20840) & Microsoft.VisualBasic.ChrW(35299) & Microsoft.VisualBasic.ChrW(38500) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(12362) & Microsoft.VisualBasic.ChrW(12371) & Microsoft.VisualBasic.ChrW(12394) & Microsoft.VisualBasic.ChrW(12387) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(12363) & Microsoft.VisualBasic.ChrW(12425) & Microsoft.VisualBasic.ChrW(25351) & Microsoft.VisualBasic.ChrW(23450) & Microsoft.VisualBasic.ChrW(12375) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(12367) & Microsoft.VisualBasic.ChrW(12384) & Microsoft.VisualBasic.ChrW(12373) & Microsoft.VisualBasic.ChrW(12356) & Microsoft.VisualBasic.ChrW(12290), MsgBoxStyle.Exclamation, Microsoft.VisualBasic.ChrW(21360) & Microsoft.VisualBasic.ChrW(21047) & Microsoft.VisualBasic.ChrW(38918) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(12456) & Microsoft.VisualBasic.ChrW(12521) & Microsoft.VisualBasic.ChrW(12540))
                        i5_Sv = 1
                    End If
                Else
                    i5_Sv = 0
                    ' Appends at the end. Example: with iNum 4, the newly ticked item gets
                    ' position 5 and iNum becomes 5.
                    gintGakujiOpt(0).iNum = gintGakujiOpt(0).iNum + 1
                    gintGakujiOpt(i).iJUN = gintGakujiOpt(0).iNum
                    txtSenPrin(i).Text = Trim(Str(gintGakujiOpt(i).iJUN))
                End If
            End If
        Else
            gintGakujiOptD(i)
        End If
        ' Field 21 drives sLessonSQSet, so it is rerun on both ticking and unticking that box.
        If i = 21 Then
            sLessonSQSet()
        End If
        ' DoEvents lets the form repaint between the many state changes that the preset and
        ' select-all buttons fire in a row.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Button actions are chosen by Tag. Tag 0 calls subSetPrinterReg and closes. Tag 2 closes and
    ''' opens the output form, Tag 4 closes and reopens fmdcPrnSettei1, and Tag 3 does nothing.
    ''' </summary>
    Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_4.Click, _comPrnSetOK_2.Click, _comPrnSetOK_0.Click

        Select Case CInt(eventSender.Tag)
            Case 0
                subSetPrinterReg()
                ' Close raises FormClosing, which writes the order to the registry before the
                ' handler goes on.
                Me.Close()
            Case 1
                Me.Close()
            Case 2
                ' Closing first saves the order before fmdcPrnFrm2 is shown. gintPrnBANGO and
                ' gintCSVBANGO are set before subSetPrinterReg runs.
                Me.Close()
                gintPrnBANGO = 37  '２桁番号で帳票種類を埋める
                gintCSVBANGO = 37
                subSetPrinterReg()
                gstrPrnCapName = "" & Microsoft.VisualBasic.ChrW(23398) & Microsoft.VisualBasic.ChrW(20107) & Microsoft.VisualBasic.ChrW(12471) & Microsoft.VisualBasic.ChrW(12473) & Microsoft.VisualBasic.ChrW(12486) & Microsoft.VisualBasic.ChrW(12512) & Microsoft.VisualBasic.ChrW(29992) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147)
                gstrComCapName = "" & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & ""
                fmdcPrnFrm2.Show()
            Case 3
            Case 4
                Me.Close()
                subSetPrinterReg()
                fmdcPrnSettei1.Show()
                fmdcPrnSettei1.BringToFront()
           
        End Select
    End Sub

    ''' <summary>
    ''' Bulk actions by Tag: 2 ticks all 21 boxes, 3 unticks them, and 10 and 11 load fixed preset
    ''' orders.
    ''' </summary>
    Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_11.Click, _comSenPrn2_10.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click

        Dim i5 As Integer = CInt(eventSender.Tag)
 Dim i As Integer
        If Not sFin Then Exit Sub

        Select Case i5
            Case 2 '選択
                For i = 1 To 21
                    ' Each tick fires CheckStateChanged, so items that have no position are
                    ' appended in index order. Starting from none chosen, items 1 to 21 get
                    ' positions 1 to 21.
                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next
            Case 3 'クリア
                For i = 1 To 21
                    ' Each untick runs gintGakujiOptD, which closes the gap for the next ones.
                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
            Case 10
                For i = 1 To 21
                    ' Data is zeroed before each box is unticked, so the handler's gintGakujiOptD
                    ' finds position 0 and shifts nothing. By the last box every entry is 0, which
                    ' leaves iNum at 0.
                    gintGakujiOpt(i).iJUN = 0 : gintGakujiOpt(i).FLG = 0
                    txtSenPrin(i).Text = ""
                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
                System.Windows.Forms.Application.DoEvents()
                ' Preset of 7 items: items 1 and 3 to 8 get positions 1 to 7, and item 2 is left
                ' out. iNum is set to match the highest position.
                gintGakujiOpt(0).iNum = 7
                gintGakujiOpt(1).iJUN = 1 : gintGakujiOpt(1).FLG = 1
                gintGakujiOpt(3).iJUN = 2 : gintGakujiOpt(3).FLG = 1
                gintGakujiOpt(4).iJUN = 3 : gintGakujiOpt(4).FLG = 1
                gintGakujiOpt(5).iJUN = 4 : gintGakujiOpt(5).FLG = 1
                gintGakujiOpt(6).iJUN = 5 : gintGakujiOpt(6).FLG = 1
                gintGakujiOpt(7).iJUN = 6 : gintGakujiOpt(7).FLG = 1
                gintGakujiOpt(8).iJUN = 7 : gintGakujiOpt(8).FLG = 1
                ' Positions are set before the boxes are ticked, so the tick handler takes its
                ' iJUN > 0 path and only shows the number instead of appending.
                For i = 1 To 21
                    If gintGakujiOpt(i).FLG = 1 Then
                        ' With Option Strict Off, Trim turns the integer into text with no leading
                        ' space. Str would add a space before a non-negative number, which is why
                        ' Str is always wrapped in Trim elsewhere.
                        txtSenPrin(i).Text = Trim(gintGakujiOpt(i).iJUN)
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        txtSenPrin(i).Text = ""
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Next
            Case 11
                For i = 1 To 21
                    gintGakujiOpt(i).iJUN = 0 : gintGakujiOpt(i).FLG = 0
                    txtSenPrin(i).Text = ""
                    chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
                System.Windows.Forms.Application.DoEvents()
                ' Preset of 11 items, in the order 1, 3, 4, 5, 9, 6, 10, 7, 11, 8, 12 for
                ' positions 1 to 11.
                gintGakujiOpt(0).iNum = 11
                gintGakujiOpt(1).iJUN = 1 : gintGakujiOpt(1).FLG = 1
                gintGakujiOpt(3).iJUN = 2 : gintGakujiOpt(3).FLG = 1
                gintGakujiOpt(4).iJUN = 3 : gintGakujiOpt(4).FLG = 1
                gintGakujiOpt(5).iJUN = 4 : gintGakujiOpt(5).FLG = 1
                gintGakujiOpt(9).iJUN = 5 : gintGakujiOpt(9).FLG = 1
                gintGakujiOpt(6).iJUN = 6 : gintGakujiOpt(6).FLG = 1
                gintGakujiOpt(10).iJUN = 7 : gintGakujiOpt(10).FLG = 1
                gintGakujiOpt(7).iJUN = 8 : gintGakujiOpt(7).FLG = 1
                gintGakujiOpt(11).iJUN = 9 : gintGakujiOpt(11).FLG = 1
                gintGakujiOpt(8).iJUN = 10 : gintGakujiOpt(8).FLG = 1
                gintGakujiOpt(12).iJUN = 11 : gintGakujiOpt(12).FLG = 1
                For i = 1 To 21
                    If gintGakujiOpt(i).FLG = 1 Then
                        txtSenPrin(i).Text = Trim(gintGakujiOpt(i).iJUN)
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        txtSenPrin(i).Text = ""
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Next
        End Select


    End Sub

    ''' <summary>
    ''' Builds the control arrays, sizes the form, shows the stored order, sets the guide text once
    ''' and only then enables the event handlers.
    ''' </summary>
    Private Sub fmdcPrnSettei3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Handlers find controls through the sender's Tag, so each control's Tag has to equal its
        ' position in these arrays.
        chkSenPrn2 = New System.Windows.Forms.CheckBox() {_chkSenPrn2_0, _chkSenPrn2_1, _chkSenPrn2_2, _chkSenPrn2_3, _chkSenPrn2_4, _chkSenPrn2_5, _chkSenPrn2_6, _chkSenPrn2_7, _chkSenPrn2_8, _chkSenPrn2_9, _chkSenPrn2_10, _chkSenPrn2_11, _chkSenPrn2_12, _chkSenPrn2_13, _chkSenPrn2_14, _chkSenPrn2_15, _chkSenPrn2_16, _chkSenPrn2_17, _chkSenPrn2_18, _chkSenPrn2_19, _chkSenPrn2_20, _chkSenPrn2_21}
        ' Nothing entries keep array slots lined up with the Tag values 0, 2 and 4.
        comPrnSetOK = New System.Windows.Forms.Button() {_comPrnSetOK_0, Nothing, _comPrnSetOK_2, Nothing, _comPrnSetOK_4}
        comSenPrn2 = New System.Windows.Forms.Button() {Nothing, Nothing, _comSenPrn2_2, _comSenPrn2_3, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _comSenPrn2_10, _comSenPrn2_11}
        txtSenPrin = New System.Windows.Forms.TextBox() {_txtSenPrin_0, _txtSenPrin_1, _txtSenPrin_2, _txtSenPrin_3, _txtSenPrin_4, _txtSenPrin_5, _txtSenPrin_6, _txtSenPrin_7, _txtSenPrin_8, _txtSenPrin_9, _txtSenPrin_10, _txtSenPrin_11, _txtSenPrin_12, _txtSenPrin_13, _txtSenPrin_14, _txtSenPrin_15, _txtSenPrin_16, _txtSenPrin_17, _txtSenPrin_18, _txtSenPrin_19, _txtSenPrin_20, _txtSenPrin_21}
        ' From here on, any runtime error in Load is skipped and the next statement runs.
        On Error Resume Next

        Me.Top = 0
        Me.Left = 0
        ' Size is scaled by gSngSysFntHRatio. At a ratio of 1 the form is 560 wide and about 273
        ' (4100/15) high.
        Me.Width = CInt(560 / gSngSysFntHRatio)
        Me.Height = CInt(4100 / 15 / gSngSysFntHRatio)
        comPrnSetOK(2).Text = "" & Microsoft.VisualBasic.ChrW(20986) & " " & Microsoft.VisualBasic.ChrW(21147) & ""
        Dim i As Integer
        ' sFin is still False here, so setting CheckState only shows the stored order and does not
        ' renumber it.
        ' Once they are shown, the lessons' serials are numbered if field 21 is chosen, as ticking it does.
        Me.Enabled = False
        ' The form is disabled while the boxes are set, so the user cannot click during the fill.
        For i = 1 To 21
            If gintGakujiOpt(i).FLG = 1 Then
                txtSenPrin(i).Text = Trim(gintGakujiOpt(i).iJUN)
                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtSenPrin(i).Text = ""
                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Next
        If gintGakujiOpt(21).FLG = 1 Then
            sLessonSQSet()
        End If
        Me.Enabled = True

        ' The guide messages are set only the first time this form loads. Setting
        ' MESfmdcPrinSettei3 to 1 stops later loads from setting them again.
        If MESfmdcPrinSettei3 = 0 Then
            gstrGuideMES(1) = "" & Microsoft.VisualBasic.ChrW(23398) & Microsoft.VisualBasic.ChrW(20107) & Microsoft.VisualBasic.ChrW(12471) & Microsoft.VisualBasic.ChrW(12473) & Microsoft.VisualBasic.ChrW(12486) & Microsoft.VisualBasic.ChrW(12512) & Microsoft.VisualBasic.ChrW(29992) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(12487) & Microsoft.VisualBasic.ChrW(12540) & Microsoft.VisualBasic.ChrW(12479) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(20316) & Microsoft.VisualBasic.ChrW(25104) & Microsoft.VisualBasic.ChrW(12375) & Microsoft.VisualBasic.ChrW(12414) & Microsoft.VisualBasic.ChrW(12377) & Microsoft.VisualBasic.ChrW(12290) & vbCr & vbCr & Microsoft.VisualBasic.ChrW(12362) & Microsoft.VisualBasic.ChrW(20351) & Microsoft.VisualBasic.ChrW(12356) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(23398) & Microsoft.VisualBasic.ChrW(20107) & Microsoft.VisualBasic.ChrW(12471) & Microsoft.VisualBasic.ChrW(12473) & Microsoft.VisualBasic.ChrW(12486) & Microsoft.VisualBasic.ChrW(12512) & Microsoft.VisualBasic.ChrW(12391) & Microsoft.VisualBasic.ChrW(25351) & Microsoft.VisualBasic.ChrW(23450) & Microsoft.VisualBasic.ChrW(12373) & Microsoft.VisualBasic.ChrW(12428) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(12356) & Microsoft.VisualBasic.ChrW(12427) & Microsoft.VisualBasic.ChrW(38917) & Microsoft.VisualBasic.ChrW(30446) & Microsoft.VisualBasic.ChrW(12392) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(38918) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(25351) & Microsoft.VisualBasic.ChrW(23450) & Microsoft.VisualBasic.ChrW(12375) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(12363) & Microsoft.VisualBasic.ChrW(12425) & Microsoft.VisualBasic.ChrW(12501) & Microsoft.VisualBasic.ChrW(12449) & Microsoft.VisualBasic.ChrW(12452) & Microsoft.VisualBasic.ChrW(12523) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(26360) & Microsoft.VisualBasic.ChrW(12365) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(12375) & Microsoft.VisualBasic.ChrW(12414) & Microsoft.VisualBasic.ChrW(12377) & ""
            gstrGuideMES(2) = "「" & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(12408) & "」" & Microsoft.VisualBasic.ChrW(12508) & Microsoft.VisualBasic.ChrW(12479) & Microsoft.VisualBasic.ChrW(12531) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(12463) & Microsoft.VisualBasic.ChrW(12522) & Microsoft.VisualBasic.ChrW(12483) & Microsoft.VisualBasic.ChrW(12463) & Microsoft.VisualBasic.ChrW(12375) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(12289) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(23550) & Microsoft.VisualBasic.ChrW(35937) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(36984) & Microsoft.VisualBasic.ChrW(25246) & Microsoft.VisualBasic.ChrW(12392) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(38918) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(35373) & Microsoft.VisualBasic.ChrW(23450) & Microsoft.VisualBasic.ChrW(12398) & Microsoft.VisualBasic.ChrW(12354) & Microsoft.VisualBasic.ChrW(12392) & Microsoft.VisualBasic.ChrW(20986) & Microsoft.VisualBasic.ChrW(21147) & Microsoft.VisualBasic.ChrW(12434) & Microsoft.VisualBasic.ChrW(34892) & Microsoft.VisualBasic.ChrW(12387) & Microsoft.VisualBasic.ChrW(12390) & Microsoft.VisualBasic.ChrW(19979) & Microsoft.VisualBasic.ChrW(12373) & Microsoft.VisualBasic.ChrW(12356) & ""
            gintGuideFLG = 2: gintGuideNum = 0
            MESfmdcPrinSettei3 = 1
        End If
        ' Set last, so every CheckState and Text change above bypasses the handlers.
        sFin = True

    End Sub

    ''' <summary>
    ''' Writes each item's position (0 for unchosen items) to the VB registry settings under one key
    ''' per index, 1 to 21. FLG is not written.
    ''' </summary>
    Private Sub fmdcPrnSettei3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        For i = 1 To 21
            SaveSetting("nordaLixT", "GAKUJI" & gstrCSVReg, Trim(i), Trim(gintGakujiOpt(i).iJUN))
        Next
        ' Str puts a leading space before the RENZOKU value, unlike the Trim(Str()) keys above it.
        SaveSetting("nordaLixT", "GAKUJI" & gstrCSVReg, "RENZOKU", Str(gintGakujiOpt(0).FLG))
    End Sub

    ''' <summary>
    ''' Entering an empty box ticks its check box, which through CheckStateChanged gives the item
    ''' the next free position. Text_Sel then runs on the box.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtSenPrin_21.Enter, _txtSenPrin_20.Enter, _txtSenPrin_19.Enter, _txtSenPrin_18.Enter, _txtSenPrin_17.Enter, _txtSenPrin_16.Enter, _txtSenPrin_15.Enter, _txtSenPrin_14.Enter, _txtSenPrin_13.Enter, _txtSenPrin_12.Enter, _txtSenPrin_11.Enter, _txtSenPrin_10.Enter, _txtSenPrin_1.Enter, _txtSenPrin_9.Enter, _txtSenPrin_8.Enter, _txtSenPrin_7.Enter, _txtSenPrin_6.Enter, _txtSenPrin_5.Enter, _txtSenPrin_4.Enter, _txtSenPrin_3.Enter, _txtSenPrin_2.Enter, _txtSenPrin_0.Enter
        Static isRunning As Boolean
        Dim i As Integer
        If Not sFin Then Exit Sub
        i = CInt(eventSender.Tag)
        ' isRunning blocks re-entry while ticking the box raises its own events.
        If isRunning Then Exit Sub
        isRunning = True
        If txtSenPrin(i).Text = "" Then chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
        Text_Sel(txtSenPrin(i))
        isRunning = False

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtSenPrin_21.KeyPress, _txtSenPrin_20.KeyPress, _txtSenPrin_19.KeyPress, _txtSenPrin_18.KeyPress, _txtSenPrin_17.KeyPress, _txtSenPrin_16.KeyPress, _txtSenPrin_15.KeyPress, _txtSenPrin_14.KeyPress, _txtSenPrin_13.KeyPress, _txtSenPrin_12.KeyPress, _txtSenPrin_11.KeyPress, _txtSenPrin_10.KeyPress, _txtSenPrin_1.KeyPress, _txtSenPrin_9.KeyPress, _txtSenPrin_8.KeyPress, _txtSenPrin_7.KeyPress, _txtSenPrin_6.KeyPress, _txtSenPrin_5.KeyPress, _txtSenPrin_4.KeyPress, _txtSenPrin_3.KeyPress, _txtSenPrin_2.KeyPress, _txtSenPrin_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim i As Integer
        If Not sFin Then Exit Sub
        i = CInt(eventSender.Tag)
        ' Enter commits the typed number through the Leave logic and moves focus to the check box.
        If KeyAscii = 13 Then
            KeyAscii = 0
            ' Moving focus then raises the real Leave event, which runs the same logic again. Once
            ' the text equals the stored position, gintGakujiOptR changes nothing.
            txtSenPrin_Leave(txtSenPrin(i), New System.EventArgs())
            chkSenPrn2(i).Focus()
        ElseIf KeyAscii = 27 Then 'Escape時
            ' Escape puts back the stored position before the Leave logic runs, which cancels the
            ' edit.
            txtSenPrin(i).Text = Trim(Str(gintGakujiOpt(i).iJUN))
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(i), New System.EventArgs())
            chkSenPrn2(i).Focus()
        End If
        ' Setting KeyChar to Chr(0) and marking the event handled swallow Enter and Escape, so the
        ' box does not take the key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks a typed position, unticks the item if the box is empty, keeps the number between 1
    ''' and iNum, and then reorders through gintGakujiOptR.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtSenPrin_21.Leave, _txtSenPrin_20.Leave, _txtSenPrin_19.Leave, _txtSenPrin_18.Leave, _txtSenPrin_17.Leave, _txtSenPrin_16.Leave, _txtSenPrin_15.Leave, _txtSenPrin_14.Leave, _txtSenPrin_13.Leave, _txtSenPrin_12.Leave, _txtSenPrin_11.Leave, _txtSenPrin_10.Leave, _txtSenPrin_1.Leave, _txtSenPrin_9.Leave, _txtSenPrin_8.Leave, _txtSenPrin_7.Leave, _txtSenPrin_6.Leave, _txtSenPrin_5.Leave, _txtSenPrin_4.Leave, _txtSenPrin_3.Leave, _txtSenPrin_2.Leave, _txtSenPrin_0.Leave
        Static isRunning As Boolean
        Dim i As Integer
        If Not sFin Then Exit Sub
        i = CInt(eventSender.Tag)
        If isRunning Then Exit Sub
        isRunning = True
        ' Full-width digits are narrowed so that Val can read them.
        txtSenPrin(i).Text = StrConv(txtSenPrin(i).Text, VbStrConv.Narrow)

        If txtSenPrin(i).Text = "" Then
            ' Unticking fires CheckStateChanged, which removes the item and renumbers the rest.
            chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Too-large values are clamped to the last position. Example: with iNum 5, typing 9
            ' gives 5, so the item moves to the end.
            If Val(txtSenPrin(i).Text) > gintGakujiOpt(0).iNum Then
                txtSenPrin(i).Text = Trim(Str(gintGakujiOpt(0).iNum))
            ElseIf Val(txtSenPrin(i).Text) < 1 Then
                txtSenPrin(i).Text = Trim(Str(gintGakujiOpt(i).iJUN))
            End If
            gintGakujiOptR(i)
        End If


        isRunning = False

        ' DoEvents lets the boxes renumbered by gintGakujiOptR repaint before the focus moves on.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
