' Loads a saved group of print settings into this print-setup form, and keeps the form, the shared
' prin settings and the preview in step as the user changes options. fmdcPrnSettei_Paint copies
' prin fields, loaded by prin.subGetReg, and the six slot names from the registry into the
' controls. The option handlers run only once sfin is True; each writes its choice back to a prin
' field and then redraws through PicPreView_Paint and PicPreview.InvalidatePreview.
' PicPreView_Paint builds the title, renders the current page through prin.sINSATU, and sets the
' page buttons and the zoom. Choosing another slot calls prin.subSetPrinterReg, records the new
' slot in gstrPrtReg and the registry, then reloads and repaints the form.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Friend Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form
    Private Sub fmdcPrnSettei_Paint(ByVal eventSender As Object)
        Dim X As String
        Dim I As Integer
        ' Nothing is loaded until LoadFLG is set, so calls made before the form is ready do
        ' nothing.
        If LoadFLG = False Then Exit Sub
        ' While PicPreview is disabled, PicPreView_Paint skips its rendering block, so the control
        ' changes below do not render pages one by one. It is enabled again just before the final
        ' repaint.
        PicPreview.Enabled = False
        For I = 0 To 5
            ' Each of the six slots keeps its display name under its own "Print<n>" section. An
            ' empty result leaves that button's current text as it is.
            X = VB.GetSetting("nordaLixT", "Print" & Trim(Str(I)), "SetteiName", "")

            If X <> "" Then
                Option2(I).Text = Trim(X)
                ' True is -1 in Visual Basic, so each length test that holds takes one point off
                ' 9, and the last term is multiplied by zero. A name of 6 characters gets 9
                ' points, 7 characters gets 8, and 8 or more gets 7.
                Option2(I).Font = CFontSize(Me.Option2(I).Font, 9 + (VB.Len(VB.Trim(X)) > 6) + (VB.Len(VB.Trim(X)) > 7) + ((VB.Len(VB.Trim(X)) > 8)) * 0)
            End If
        Next
        prin.subGetReg(1)
        cmbPrnSet1.SelectedIndex = prin.gintRPriterTateyo
        cmbPrnSet3.SelectedIndex = prin.gintRPriterYokoyo

        lblFontSET(0).Text = prin.gstrRFontName
        ' Whole sizes such as 10 are shown without a decimal part, and sizes with a fraction such
        ' as 10.5 are shown through CStr.
        If prin.gintRFontSize Mod 1 = 0 Then
            lblFontSET(3).Text = CInt(prin.gintRFontSize).ToString & " ポイント"
        Else
            lblFontSET(3).Text = CStr(prin.gintRFontSize) & " ポイント"
        End If
        mdi2019.CmnDialogFont.Font = New System.Drawing.Font((prin.gstrRFontName), prin.gintRFontSize)
        ' Each style flag is ANDed with its saved setting, so a setting of -1 keeps that style bit
        ' and 0 drops it. The four results are then ORed into one FontStyle.
        mdi2019.CmnDialogFont.Font = New System.Drawing.Font(mdi2019.CmnDialogFont.Font, System.Drawing.FontStyle.Bold And prin.gstrRFontBold Or System.Drawing.FontStyle.Italic And prin.gstrRFontItalic Or System.Drawing.FontStyle.Strikeout And prin.gstrRFontStrike Or System.Drawing.FontStyle.Underline And prin.gstrRFontLine)
        lblFontSET(1).Text = prin.gstrRDevName
        Dim ps As New PaperSize
        ps.RawKind = CInt(prin.gintRPaperSize)
        Dim IRV As Integer
        ' A paper code of 0 is always labelled as a user-defined size, without searching the
        ' printer's list.
        If prin.gintRPaperSize = 0 Then
            lblFontSET(2).Text = "ユーザー定義のサイズ"
        Else
            Try
                ' Only a paper size that the current printer lists changes the default page size
                ' and the label. If no size matches, the label keeps its earlier text, and any
                ' exception raised while the list is read falls back to the user-defined label.
                For Each pkSize As PaperSize In mdi2019.CmnDialogPrint.PrinterSettings.PaperSizes
                    If pkSize.RawKind = prin.gintRPaperSize Then
                        mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.RawKind = prin.gintRPaperSize

                        IRV = prin.gintRPaperSize
                        lblFontSET(2).Text = prin2.yoshiName(IRV)

                        prin.gintRPaperSize = IRV
                    End If
                Next pkSize
            Catch ex As Exception
                lblFontSET(2).Text = "ユーザー定義のサイズ"
            End Try
        End If


        '用紙方向

        If prin.gintprnRYAKU >= 0 And prin.gintprnRYAKU <= 2 Then
            Option1(prin.gintprnRYAKU).Checked = True
        Else
            Option1(0).Checked = True
        End If

        prin.intLetters = prin.gintLetters
        ' The stored flags are used directly as indexes, so they must be valid indexes of their
        ' option arrays.
        Me.OptSen(prin.gintSenflg).Checked = True
        ChkScls.CheckState = prin.gintSenClsflg
        OptsenM(prin.gintSenMeiflg).Checked = True
        ' The two ruling options and ChkScls are usable only when the second OptSen choice is on,
        ' the same rule that OptSen_CheckedChanged applies.
        If Me.OptSen(1).Checked = True Then
            Me.ChkScls.Enabled = True
            Me.OptsenM(0).Enabled = True
            Me.OptsenM(1).Enabled = True
        Else
            Me.ChkScls.Enabled = False
            Me.OptsenM(0).Enabled = False
            Me.OptsenM(1).Enabled = False
        End If
        Me.CheckSIZE.CheckState = prin.gintPageSizeFlg
        prin.gintPageSizeFlg2 = prin.gintPageSizeFlg
        chkHaBaSize.CheckState = prin.gintWidthSizeFlg
        ' The file flag is cleared on every load of the form.
        prin.gintFileflg = 0
        ChkTate.CheckState = prin.gintTateFlg

        ' Printing everything is offered only when the vertical option is off.
        If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            CheckPrnALL.Enabled = True
        Else
            CheckPrnALL.Enabled = False
        End If
        CheckPrnALL.CheckState = prin.gintPRNALLFLG
        CheckKaku.CheckState = prin.gintPRNStarFLG
        ChkNaname.CheckState = prin.gintPrintNaname
        CheckLCNT.CheckState = 定義.gintLCNT
        CheckItte.CheckState = prin.gintIttePrintFLG
        ' Each of the four slots reads prin.gintCPflg at indexes 1 to 4 into controls 0 to 3. A
        ' nonzero value is shown in the text box and ticks the box, and zero clears both. Each
        ' check box is disabled while its state is set and enabled again afterwards.
        For I = 0 To 3
            chkCls(I).Enabled = False
            If prin.gintCPflg(I + 1) <> 0 Then
                txtCls(I).Text = prin.gintCPflg(I + 1)
                chkCls(I).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtCls(I).Text = ""
                chkCls(I).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkCls(I).Enabled = True
        Next
        ' ClsPaint runs after all four slots are loaded. The Tea, Rom and Lsn groups below follow
        ' the same pattern with their own arrays.
        ClsPaint()
        For I = 0 To 3
            chkTea(I).Enabled = False
            If prin.gintTPflg(I + 1) <> 0 Then
                txtTea(I).Text = prin.gintTPflg(I + 1)
                chkTea(I).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtTea(I).Text = ""
                chkTea(I).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkTea(I).Enabled = True
        Next
        TeaPaint()
        For I = 0 To 3
            chkRom(I).Enabled = False
            If prin.gintRPflg(I + 1) <> 0 Then
                txtRom(I).Text = prin.gintRPflg(I + 1)
                chkRom(I).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtRom(I).Text = ""
                chkRom(I).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkRom(I).Enabled = True
        Next
        RomPaint()
        For I = 0 To 3
            chkLsn(I).Enabled = False
            If prin.gintLPflg(I + 1) <> 0 Then
                txtLsn(I).Text = prin.gintLPflg(I + 1)
                chkLsn(I).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtLsn(I).Text = ""
                chkLsn(I).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkLsn(I).Enabled = True
        Next
        LsnPaint()

        TextLetter.Text = VB.Trim(prin.gintLetters)
        OptionKei(prin.gintPrintKei).Checked = True
        TextKeiMulti.Text = VB.Trim(prin.gintPrintKeiMulti)
        CheckKeiN.CheckState = prin.gintPrintKeiN
        CheckKeiL.CheckState = prin.gintPrintKeiL
        ' The preview mode flag is set to 1 each time the form loads.
        prin.gintPrintEView = 1
        If prin.gintPrintEViewZoom > 0 Then
            Me.CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' The three zoom buttons can be used only while zooming is ticked.
        If CheckZoom.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
            Me.Command1(4).Enabled = True
            Me.Command1(5).Enabled = True
            Me.Command1(6).Enabled = True
        Else
            Me.Command1(4).Enabled = False
            Me.Command1(5).Enabled = False
            Me.Command1(6).Enabled = False
        End If
        PicPreview.Enabled = True
        ' The width is scaled by the system font ratio. A ratio of 1 gives 865, and a ratio of
        ' 1.25 gives 692.27, which is stored as 692.
        Width = 865.3333333333334 / 定義.GSngSysFntHRatio
        PicPreView_Paint(Me)
        Label9.Text = " " & prin.gintViewPage & " 頁"
        sEnblCtrl()
    End Sub
    ''' <summary>
    ''' Closing calls subUNLoadSetteiTOnly and then prin.subSetPrinterReg, in that order, every time
    ''' the form closes.
    ''' </summary>
    Private Sub fmdcPrnSettei_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        subUNLoadSetteiTOnly()
        prin.subSetPrinterReg()

    End Sub
    ''' <summary>
    ''' Each FrameN_SET copies its frame's Enabled state to the controls inside that frame.
    ''' </summary>
    Private Sub Frame4_SET()
        chkTea(0).Enabled = Frame4.Enabled
        chkTea(1).Enabled = Frame4.Enabled
        chkTea(2).Enabled = Frame4.Enabled
        chkTea(3).Enabled = Frame4.Enabled
    End Sub
    Private Sub Frame5_SET()
        chkCls(0).Enabled = Frame5.Enabled
        chkCls(1).Enabled = Frame5.Enabled
        chkCls(2).Enabled = Frame5.Enabled
        chkCls(3).Enabled = Frame5.Enabled
    End Sub
    Private Sub Frame8_SET()
        chkRom(0).Enabled = Frame8.Enabled
        chkRom(1).Enabled = Frame8.Enabled
        chkRom(2).Enabled = Frame8.Enabled
        chkRom(3).Enabled = Frame8.Enabled
    End Sub
    Private Sub Frame9_SET()
        chkLsn(0).Enabled = Frame9.Enabled
        chkLsn(1).Enabled = Frame9.Enabled
        chkLsn(2).Enabled = Frame9.Enabled
        chkLsn(3).Enabled = Frame9.Enabled
    End Sub
    Private Sub Frame7_SET()
        Option1(0).Enabled = Frame7.Enabled
        Option1(1).Enabled = Frame7.Enabled
        Option1(2).Enabled = Frame7.Enabled
        TextLetter.Enabled = Frame7.Enabled
    End Sub
    Private Sub Frame13_SET()
        OptionKei(0).Enabled = Frame13.Enabled
        OptionKei(1).Enabled = Frame13.Enabled
        OptionKei(2).Enabled = Frame13.Enabled
        TextKeiMulti.Enabled = Frame13.Enabled
        CheckKeiN.Enabled = Frame13.Enabled
        CheckKeiL.Enabled = Frame13.Enabled
    End Sub
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        ' The preview moves left by 2/15 of a pixel per scroll unit. A value of 150 puts Left at
        ' -20, and a value of 10 gives -1.33, which is stored as -1.
        PicPreview.Left = (20 * 1) / 300 * -(newScrollValue * 2)
    End Sub
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged
        ' sfin stays False while the form loads, so changes made by the code itself are not
        ' written back.
        If sfin = False Then Exit Sub
        ' CheckedChanged fires for the button being cleared as well as the one being set, so only
        ' the newly checked button acts. Its Tag holds its index.
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag

            prin.gintprnRYAKU = Index
            PicPreView_Paint(Me) '2007-06-09
            PicPreview.InvalidatePreview()
        End If
    End Sub
    ''' <summary>
    ''' Both real double-clicks and the double clicks detected by the click, down and up handlers
    ''' end here, in the rename prompt.
    ''' </summary>
    Private Sub Option2_MouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseDoubleClick, _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick, _Option2_0.MouseDoubleClick
        Dim Index As Integer = eventSender.Tag

        Option2_DblClick(Index)

    End Sub
    Private Sub Option2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseClick, _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick, _Option2_0.MouseClick
        ''''クリックのみ
        System.Windows.Forms.Application.DoEvents()
        ' Static locals keep their value between calls, one per handler. A click that arrives
        ' while the DoEvents below is pumping messages finds clicked True and is treated as a double
        ' click, as is any event whose Clicks is 2.
        Static clicked As Boolean = False
        If clicked Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            clicked = False
        Else
            clicked = True
            System.Windows.Forms.Application.DoEvents()
            clicked = False
        End If
    End Sub
    Private Sub Option2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseDown, _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown, _Option2_0.MouseDown
        ''''クリックのみ
        System.Windows.Forms.Application.DoEvents()
        ' Uses the same DoEvents pattern as Option2_MouseClick, with its own static flag for
        ' mouse-down events.
        Static selected As Boolean = False
        If selected Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            selected = False
        Else
            selected = True
            System.Windows.Forms.Application.DoEvents()
            selected = False
        End If


    End Sub
    Private Sub Option2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseUp, _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp, _Option2_0.MouseUp
        ''''クリックのみ
        System.Windows.Forms.Application.DoEvents()
        ' Same pattern again, with a separate static flag for mouse-up events.
        Static Released As Boolean = False
        If Released Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            Released = False
        Else
            Released = True
            System.Windows.Forms.Application.DoEvents()
            Released = False
        End If


    End Sub
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_5.CheckedChanged, _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged, _Option2_0.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            ' Any statement that fails is skipped, so the loop that enables the buttons again and
            ' the repaint still run after an error.
            On Error Resume Next
            ' The slot buttons and related commands are disabled while the switch is in progress,
            ' so a second slot cannot be chosen partway through.
            setti.Enabled = False
            comPrnSetPrinter.Enabled = False
            Dim I As Integer
            For I = 0 To 5
                Option2(I).Enabled = False
            Next I
            ' prin.subSetPrinterReg is called while gstrPrtReg still names the slot that was
            ' selected before. Only then is the new slot number stored and its settings loaded.
            prin.subSetPrinterReg()
            gstrPrtReg = Trim(Index)
            VB.SaveSetting("nordaLixT", "USER", "gstrPrtReg", gstrPrtReg)
            prin.subGetReg(1)
            optSenakuPrn1(prin.gintPrnBANGO).Checked = True
            ' Math.Abs makes a negative stored value select the same button as the positive value.
            Option3(System.Math.Abs(prin.gintPrintSNPP)).Checked = True
            ' A slot that has no name yet asks for one at once, but only while the form is
            ' showing.
            If prin.gstrPrintSettei = "" And Me.Visible = True Then
                Option2_DblClick(Index)
            End If
            For I = 0 To 5
                Option2(I).Enabled = True
            Next I
            ' The whole form is reloaded from the newly read prin values before the preview is
            ' drawn.
            fmdcPrnSettei_Paint(Me)
            comPrnSetPrinter.Enabled = True
            setti.Enabled = True
            PicPreView_Paint(Me)
            PicPreview.InvalidatePreview()
        End If
    End Sub
    ''' <summary>
    ''' If InputBox is cancelled or left empty, it returns an empty string and the old name is kept.
    ''' The name is still written to the registry, under the slot in gstrPrtReg rather than under
    ''' Index.
    ''' </summary>
    Private Sub Option2_DblClick(ByRef Index As Integer)
        Dim X As String = InputBox("六文字以下で印刷設定名を入力してください", "印刷設定名変更", prin.gstrPrintSettei)
        If X <> "" Then
            Option2(Index).Text = Trim(X)
            ' Uses the same length-based font rule as the load code: 9, 8 or 7 points for names of
            ' up to 6, 7, or 8 or more characters.
            Option2(Index).Font = CFontSize(Me.Option2(Index).Font, 9 + (VB.Len(VB.Trim(X)) > 6) + (VB.Len(VB.Trim(X)) > 7) + ((VB.Len(VB.Trim(X)) > 8)) * 0)
            prin.gstrPrintSettei = Option2(Index).Text
        End If
        VB.SaveSetting("nordaLixT", "Print" & (gstrPrtReg), "SetteiName", prin.gstrPrintSettei)
    End Sub
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_8.CheckedChanged, _Option3_6.CheckedChanged, _Option3_4.CheckedChanged, _Option3_1.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            prin.gintPrintSNPP = Index
            ' The page count setting also follows the chosen button when gintPageSizeFlg is 1.
            If prin.gintPageSizeFlg = 1 Then prin.gintPrintNPP = Index
            ' After the layout changes, the preview starts again at page 1.
            prin.gintViewPage = 1 '2007-11-01 ld
            PicPreView_Paint(Me) '2007-06-09
            PicPreview.InvalidatePreview()
        End If
    End Sub
    Private Sub Option4_Click(ByRef Index As Integer)
        prin.gintprnRYAKUM = Index
        PicPreView_Paint(PicPreview)
    End Sub
    Private Sub OptionKei_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptionKei_0.CheckedChanged, _OptionKei_1.CheckedChanged, _OptionKei_2.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            prin.gintPrintKei = Index
            PicPreView_Paint(Me) '2007-06-09
            PicPreview.InvalidatePreview()
        End If
    End Sub
    Private Sub OptSen_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptSen_1.CheckedChanged, _OptSen_0.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            prin.gintSenflg = Index
            If prin.gintSenflg = 1 Then
                ChkScls.Enabled = True
                OptsenM(0).Enabled = True
                OptsenM(1).Enabled = True
            Else
                ChkScls.Enabled = False
                OptsenM(0).Enabled = False
                OptsenM(1).Enabled = False
            End If
            PicPreView_Paint(Me) '2007-06-09
            PicPreview.InvalidatePreview()
        End If
    End Sub
    Private Sub optSenakuPrn1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSenakuPrn1_56.CheckedChanged, _optSenakuPrn1_11.CheckedChanged, _optSenakuPrn1_10.CheckedChanged, _optSenakuPrn1_6.CheckedChanged, _optSenakuPrn1_3.CheckedChanged, _optSenakuPrn1_2.CheckedChanged, _optSenakuPrn1_1.CheckedChanged, _optSenakuPrn1_12.CheckedChanged, _optSenakuPrn1_13.CheckedChanged, _optSenakuPrn1_54.CheckedChanged, _optSenakuPrn1_7.CheckedChanged, _optSenakuPrn1_4.CheckedChanged, _optSenakuPrn1_55.CheckedChanged, _optSenakuPrn1_8.CheckedChanged, _optSenakuPrn1_5.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            prin.gintPrnBANGO = Index
            ' The printer number is saved to the current slot's registry section at once, not when
            ' the form closes.
            VB.SaveSetting("nordaLixT", "Print" & (gstrPrtReg), "PrnBANGO", CStr(prin.gintPrnBANGO))
            sEnblCtrl()
            prin.gintViewPage = 1
            PicPreView_Paint(PicPreview)
            PicPreview.InvalidatePreview()
        End If
    End Sub
    Private Sub optSenakuPrn1_DblClick(ByRef Index As Integer)
        ' prin.gintPrinter is cleared and the settings are saved before the form closes.
        ' comSenakuPrn runs only after Close.
        prin.gintPrinter = False
        prin.subSetPrinterReg()

        Me.Close()
        comSenakuPrn(Index)
    End Sub
    Private Sub OptsenM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptsenM_1.CheckedChanged, _OptsenM_0.CheckedChanged
        If sfin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Integer = eventSender.Tag
            prin.gintSenMeiflg = Index
            PicPreView_Paint(Me) '2007-06-09
            PicPreview.InvalidatePreview()
        End If
    End Sub
    Public Sub PicPreView_Paint(ByVal eventSender As Object)
        ' A hidden form draws nothing, so changes made while it is hidden are not rendered.
        If Me.Visible = False Then Exit Sub
        If CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked Then
        End If

        If PicPreview.Enabled = True Then
            prin.gstrTitles = VB.Trim(gstrJName)
            ' The title gets a save-state suffix when either page-number flag is 0. If gSavedDate
            ' is not a date, or is the OLE Automation zero date, the suffix marks the file as
            ' unsaved; otherwise it shows the saved date, a full-width space and the saved time.
            If prin.gintNNoPage = 0 Or prin.gintNNoPageN = 0 Then
                If Not IsDate(gSavedDate) Or gSavedDate = System.DateTime.FromOADate(0) Then
                    prin.gstrTitles = prin.gstrTitles & "( 未保存 )"
                Else
                    prin.gstrTitles = prin.gstrTitles & "(" & VB.Format(gSavedDate, "yyyy/MM/dd　") & VB.Format(gSavedTime, "HH:mm:ss") & " )"
                End If
            End If

            prin.gintPrinter = False
            ' A page number of zero or below is treated as page 1.
            If prin.gintViewPage <= 0 Then prin.gintViewPage = 1

            ' gintMAXPage is reset to 1 before each render. Unless sINSATU raises it, page 1
            ' counts as the last page and the next-page button is disabled.
            prin.gintMAXPage = 1

            prin.sINSATU(prin.gintViewPage)

            If prin.gintViewPage = prin.gintMAXPage Then
                Command2(1).Enabled = False
            Else
                Command2(1).Enabled = True
            End If

            If prin.gintViewPage > 1 Then
                Command2(2).Enabled = True
            Else
                Command2(2).Enabled = False
            End If
        End If
        Label9.Text = " " & prin.gintViewPage & " 頁"
        ' A positive zoom flag uses the stored zoom factor; otherwise the control fits the page
        ' itself.
        If prin.gintPrintEViewZoom > 0 Then
            PicPreview.Zoom = prin.gDblPrintVZoom
        Else
            PicPreview.AutoZoom = True
        End If

    End Sub

    Private Sub TextKeiMulti_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextKeiMulti.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter runs the same check as leaving the box. The key is then replaced by character 0
        ' and marked handled, so no character reaches the text box.
        If KeyAscii = 13 Then  'Return
            TextKeiMulti_Leave(TextKeiMulti, New System.EventArgs())
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TextKeiMulti_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextKeiMulti.Leave
        If sfin = False Then Exit Sub
        ' Full-width input is narrowed first, so "１２" is checked as "12".
        TextKeiMulti.Text = VB.Trim(VB.StrConv(TextKeiMulti.Text, VbStrConv.Narrow))
        ' OrElse stops at the first failing test, so the conversion only runs on non-empty numeric text.
        ' CShort rounds decimals, so 2.5 becomes 2.
        If Len(TextKeiMulti.Text) = 0 OrElse Not IsNumeric(TextKeiMulti.Text) OrElse System.Math.Round(CDbl(TextKeiMulti.Text)) < 1 OrElse System.Math.Round(CDbl(TextKeiMulti.Text)) > 99 Then
            MsgBox("倍率は１～９９の範囲で指定してください", MsgBoxStyle.Exclamation, "入力エラー")
            TextKeiMulti.Focus()
        Else
            prin.gintPrintKeiMulti = CShort(TextKeiMulti.Text)
        End If
        ' The preview is redrawn even after an error message, using the multiplier that was stored
        ' last.
        PicPreView_Paint(Me) '2007-06-09
        PicPreview.InvalidatePreview()
    End Sub
    Private Sub TextLetter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextLetter.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return
                TextLetter_Leave(TextLetter, New System.EventArgs())
                KeyAscii = 0
            ' Escape puts back the stored letter count. The key is not marked handled and passes
            ' on to the control.
            Case System.Windows.Forms.Keys.Escape
                TextLetter.Text = VB.Trim(CStr(prin.gintLetters))
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TextLetter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextLetter.Leave
        If sfin = False Then Exit Sub
        TextLetter.Text = VB.Trim(VB.StrConv(TextLetter.Text, VbStrConv.Narrow))
        ' The first check exits on empty or non-numeric text, so the CDbl calls in the range check
        ' below always receive numeric text.
        If TextLetter.Text = "" Or IsNumeric(TextLetter.Text) = False Then
            MsgBox("文字数は１～９の範囲で指定してください", MsgBoxStyle.Exclamation, "入力エラー")
            TextLetter.Focus()
            Exit Sub
        End If

        ' The value is rounded the same way CShort rounds it before the range is checked.
        If TextLetter.Text = "" Or System.Math.Round(CDbl(TextLetter.Text)) < 1 Or System.Math.Round(CDbl(TextLetter.Text)) > 9 Then
            MsgBox("文字数は１～９の範囲で指定してください", MsgBoxStyle.Exclamation, "入力エラー")
            TextLetter.Focus()
            Exit Sub
        End If
        ' The accepted count is stored in both prin.intLetters and prin.gintLetters, just as the
        ' load code copies gintLetters into intLetters.
        prin.intLetters = CShort(TextLetter.Text)
        prin.gintLetters = CShort(TextLetter.Text)
        PicPreView_Paint(Me) '2007-06-09
        PicPreview.InvalidatePreview()
    End Sub
End Class
