' Sets which print-option controls on the print settings form are usable for the current form
' number, and handles their check boxes, combo boxes and zoom buttons. Each handler does nothing
' until sfin is true; after that it copies the control's state into a shared g-prefixed setting
' and redraws the preview through PicPreView_Paint and PicPreview.InvalidatePreview. Four groups
' of four numbered check boxes (Cls, Tea, Rom, Lsn) each keep a print-order list in a shared
' array: index 0 holds how many rows are numbered and indexes 1 to 4 hold each row's order. The
' matching Paint routine then moves the rows so that numbered rows come first, in that order.
' sEnblCtrl is re-run whenever the page-size flag changes, because some enabling depends on it.
Option Strict Off
Option Explicit On

Partial Friend Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds control enabling from scratch: everything is disabled first, then re-enabled by
    ''' form number (gintPrnBANGO), so controls from a previous state never stay on. Form numbers 1,
    ''' 2, 3, 6 and 9 leave all these controls disabled.
    ''' </summary>
    Private Sub sEnblCtrl()

        ' Makes sure the form itself can take input before its children are toggled.
        If Me.Enabled = False Then Me.Enabled = True

        CheckSIZE.Enabled = False
        chkHaBaSize.Enabled = False
        ChkTate.Enabled = False
        CheckPrnALL.Enabled = False

        ' ChkScls and the OptsenM pair are only meaningful with OptSen(1); both Select blocks
        ' below re-enable them only when that option is checked.
        OptSen(0).Enabled = False
        OptSen(1).Enabled = False
        ChkScls.Enabled = False
        OptsenM(0).Enabled = False
        OptsenM(1).Enabled = False

        CheckKaku.Enabled = False

        CheckItte.Enabled = False
        ChkNaname.Enabled = False
        CheckKeiN.Enabled = False
        CheckKeiL.Enabled = False

        ' Each FrameN_SET call follows the frame's Enabled change so it sees the new state. The
        ' same pairing is repeated in every case below.
        Frame4.Enabled = False
        Frame4_SET()
        Frame5.Enabled = False
        Frame5_SET()
        Frame7.Enabled = False
        Frame7_SET()
        Frame8.Enabled = False
        Frame8_SET()
        Frame9.Enabled = False
        Frame9_SET()
        Frame13.Enabled = False
        Frame13_SET()

        ' First pass: decides which of frames 4, 5, 8 and 9 are usable. Form 13 gets both frames 4
        ' and 5.
        Select Case gintPrnBANGO
            Case 1, 2, 3, 6 '棚卸表1,2,3

            Case 5, 8, 55 '発注伝票手形,買掛伝票手形,伝票起票文庫

                Frame5.Enabled = True
                Frame5_SET()
            Case 4, 7, 54  'PROCs4,　FORMs4,計乗

                Frame4.Enabled = True
                Frame4_SET()
            Case 13        'ス'保守
                Frame5.Enabled = True
                Frame5_SET()
                Frame4.Enabled = True
                Frame4_SET()
            Case 10, 11, 56   '請求書控

                Frame8.Enabled = True
                Frame8_SET()

            Case 12 'FORMS1

                Frame9.Enabled = True
                Frame9_SET()

            Case 9 'FORMS2

        End Select


        ' Second pass: decides the size, line, marking and total options. The two case groups
        ' differ in several ways. Only the second group offers width size, vertical and print-all,
        ' and it turns on both CheckKeiN and CheckKeiL. The first group turns the Option3 items on
        ' or off by page size, while the second always disables them.
        Select Case gintPrnBANGO
            Case 1, 2, 3, 6 '棚卸表1,2,3

            Case 4, 5, 10, 54, 55, 56
                CheckSIZE.Enabled = True

                OptSen(0).Enabled = True
                OptSen(1).Enabled = True
                If OptSen(1).Checked = True Then
                    ChkScls.Enabled = True
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                End If

                CheckKaku.Enabled = True

                CheckItte.Enabled = True
                ChkNaname.Enabled = True
                Frame7.Enabled = True
                Frame7_SET()
                Frame13.Enabled = True
                Frame13_SET()

                ' Option3 items 1, 4, 6 and 8 are offered only when gintPageSizeFlg is 1, that is
                ' when CheckSIZE is checked. This is why CheckSIZE_CheckStateChanged calls this
                ' method again.
                If gintPageSizeFlg = 1 Then
                    Option3(1).Enabled = True
                    Option3(4).Enabled = True
                    Option3(6).Enabled = True
                    Option3(8).Enabled = True
                Else
                    Option3(1).Enabled = False
                    Option3(4).Enabled = False
                    Option3(6).Enabled = False
                    Option3(8).Enabled = False
                End If

                CheckKeiN.Enabled = False
                CheckKeiL.Enabled = False

            Case 7, 8, 11, 12, 13
                CheckSIZE.Enabled = True
                chkHaBaSize.Enabled = True
                ChkTate.Enabled = True
                ' Print-all is only offered when vertical printing is off.
                ' ChkTate_CheckStateChanged keeps the same rule when the user toggles it.
                If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then CheckPrnALL.Enabled = True

                OptSen(0).Enabled = True
                OptSen(1).Enabled = True
                If OptSen(1).Checked = True Then
                    ChkScls.Enabled = True
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                End If

                CheckKaku.Enabled = True

                CheckItte.Enabled = True
                ChkNaname.Enabled = True
                Frame7.Enabled = True
                Frame7_SET()
                Frame13.Enabled = True
                Frame13_SET()

                Option3(1).Enabled = False
                Option3(4).Enabled = False
                Option3(6).Enabled = False
                Option3(8).Enabled = False

                CheckKeiN.Enabled = True
                CheckKeiL.Enabled = True

            Case 9 'FORMS2

        End Select

    End Sub

    'クラス船選択、コントロールの配置
    Private Sub ClsPaint()
        ' Lays out the four Cls rows. Checked rows go at the position given by their order number
        ' in txtCls, and unchecked rows fill the slots after them. A row is 240 twips high;
        ' divided by 15 twips per pixel that is 16 pixels, then scaled by the system font height
        ' ratio.
        Dim SelectCnt As Integer
        Dim iCnt As Integer
        SelectCnt = 0
        For iCnt = 0 To 3
            If Me.chkCls(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                ' "0" & Trim(text) turns an empty box into 0. For example, text "2" with ratio 1
                ' gives 2*240/15 = 32 pixels.
                Me.txtCls(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtCls(iCnt).Text)) * 240) / gSngSysFntHRatio)
                Me.chkCls(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtCls(iCnt).Text)) * 240) / gSngSysFntHRatio)
                SelectCnt = SelectCnt + 1
            End If
        Next
        ' Unchecked rows continue counting after the checked ones. For example, with rows 0 and 3
        ' checked, rows 1 and 2 get slots 3 and 4, which is 48 and 64 pixels at ratio 1.
        For iCnt = 0 To 3
            If Me.chkCls(iCnt).CheckState <> System.Windows.Forms.CheckState.Checked Then
                SelectCnt = SelectCnt + 1
                Me.txtCls(iCnt).Top = CInt(1 / 15 * (SelectCnt * 240) / gSngSysFntHRatio)
                Me.chkCls(iCnt).Top = CInt(1 / 15 * (SelectCnt * 240) / gSngSysFntHRatio)
            End If
        Next
    End Sub

    '手形選択、コントロールの配置
    Private Sub TeaPaint()
        ' Same layout rule as ClsPaint, applied to the Tea rows: numbered checked rows first by
        ' order, then unchecked rows in index order.
        Dim teaCnt As Integer
        Dim iCnt As Integer
        teaCnt = 0
        For iCnt = 0 To 3
            If Me.chkTea(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.txtTea(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtTea(iCnt).Text)) * 240) / gSngSysFntHRatio)
                Me.chkTea(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtTea(iCnt).Text)) * 240) / gSngSysFntHRatio)
                teaCnt = teaCnt + 1
            End If
        Next
        For iCnt = 0 To 3
            If Me.chkTea(iCnt).CheckState <> System.Windows.Forms.CheckState.Checked Then
                teaCnt = teaCnt + 1
                Me.txtTea(iCnt).Top = CInt(1 / 15 * (teaCnt * 240) / gSngSysFntHRatio)
                Me.chkTea(iCnt).Top = CInt(1 / 15 * (teaCnt * 240) / gSngSysFntHRatio)
            End If
        Next
    End Sub

    'ローマ字選択、コントロールの配置
    Private Sub RomPaint()
        ' Same layout rule as ClsPaint, applied to the Rom rows.
        Dim RomCnt As Integer
        Dim iCnt As Integer
        RomCnt = 0
        For iCnt = 0 To 3
            If Me.chkRom(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.txtRom(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtRom(iCnt).Text)) * 240) / gSngSysFntHRatio)
                Me.chkRom(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtRom(iCnt).Text)) * 240) / gSngSysFntHRatio)
                RomCnt = RomCnt + 1
            End If
        Next
        For iCnt = 0 To 3
            If Me.chkRom(iCnt).CheckState <> System.Windows.Forms.CheckState.Checked Then
                RomCnt = RomCnt + 1
                Me.txtRom(iCnt).Top = CInt(1 / 15 * (RomCnt * 240) / gSngSysFntHRatio)
                Me.chkRom(iCnt).Top = CInt(1 / 15 * (RomCnt * 240) / gSngSysFntHRatio)
            End If
        Next
    End Sub

    '行番号選択、コントロールの配置
    Private Sub LsnPaint()
        ' Same layout rule as ClsPaint, applied to the Lsn rows.
        Dim LsnCnt As Integer
        Dim iCnt As Integer
        LsnCnt = 0
        For iCnt = 0 To 3
            If Me.chkLsn(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.txtLsn(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtLsn(iCnt).Text)) * 240) / gSngSysFntHRatio)
                Me.chkLsn(iCnt).Top = CInt(1 / 15 * (CShort("0" & Trim(Me.txtLsn(iCnt).Text)) * 240) / gSngSysFntHRatio)
                LsnCnt = LsnCnt + 1
            End If
        Next
        For iCnt = 0 To 3
            If Me.chkLsn(iCnt).CheckState <> System.Windows.Forms.CheckState.Checked Then
                LsnCnt = LsnCnt + 1
                Me.txtLsn(iCnt).Top = CInt(1 / 15 * (LsnCnt * 240) / gSngSysFntHRatio)
                Me.chkLsn(iCnt).Top = CInt(1 / 15 * (LsnCnt * 240) / gSngSysFntHRatio)
            End If
        Next
    End Sub

    Private Sub CheckItte_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckItte.CheckStateChanged

        ' sfin gates every handler in this file, so state changes made while the form is still
        ' being filled do not write settings or redraw.
        If Not sfin Then Exit Sub

        ' The CheckState enum value is stored directly: 0 means unchecked, 1 means checked, 2
        ' means indeterminate.
        gintIttePrintFLG = CheckItte.CheckState
        ' The preview is rebuilt first and then invalidated so the control repaints with the new
        ' flag.
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()

    End Sub

    Private Sub CheckKaku_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckKaku.CheckStateChanged

        If Not sfin Then Exit Sub

        gintPRNStarFLG = CheckKaku.CheckState
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckKeiL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckKeiL.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Stores the CheckKeiL state for the drawing code; sEnblCtrl enables this box only for
        ' form numbers 7, 8, 11, 12 and 13.
        gintPrintKeiL = CheckKeiL.CheckState

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckKeiN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckKeiN.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Stores the CheckKeiN state; it is enabled under the same form numbers as CheckKeiL.
        gintPrintKeiN = CheckKeiN.CheckState

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckLCNT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckLCNT.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Unlike most flags here, this one is normalised to 0 or 1, so an indeterminate state
        ' counts as on.
        If CheckLCNT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintLCNT = 0
        Else
            gintLCNT = 1
        End If
        ' Persisted through the VB settings store under section OPTION, so the choice survives a
        ' restart without the print being run.
        SaveSetting("nordaLixT", "OPTION", "OPTLCNT", CStr(gintLCNT))
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckPrnALL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckPrnALL.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Only the preview is invalidated here; PicPreView_Paint is not called, unlike the other
        ' option handlers.
        gintPRNALLFLG = CheckPrnALL.CheckState
        Me.PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckSIZE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSIZE.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Both page-size flags receive the same value.
        gintPageSizeFlg = CheckSIZE.CheckState
        gintPageSizeFlg2 = CheckSIZE.CheckState
        ' When page size is turned on, the page count gintPrintNPP is reset from gintPrintSNPP.
        If gintPageSizeFlg = 1 Then
            gintPrintNPP = gintPrintSNPP
        End If

        ' Re-runs the enabling because the Option3 items depend on gintPageSizeFlg.
        sEnblCtrl()
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckZoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckZoom.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Checked means manual zoom; unchecked means the preview fits the page automatically.
        gintPrintEViewZoom = CheckZoom.CheckState

        If gintPrintEViewZoom > 0 Then
            ' Setting CheckState to the value it already has raises no new event, so these lines
            ' cannot recurse.
            CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked
            PicPreview.AutoZoom = False
            ' Restores the last manual zoom stored in gDblPrintVZoom.
            PicPreview.Zoom = gDblPrintVZoom
        Else
            CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' Saves the current zoom before auto-zoom replaces it, so turning manual zoom back on
            ' returns to it.
            gDblPrintVZoom = PicPreview.Zoom
            PicPreview.AutoZoom = True
        End If

        ' The zoom-in, zoom-out and actual-size buttons (indexes 4 to 6) only work with manual
        ' zoom.
        If CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked Then
            Command1(4).Enabled = True
            Command1(5).Enabled = True
            Command1(6).Enabled = True
        Else
            Command1(4).Enabled = False
            Command1(5).Enabled = False
            Command1(6).Enabled = False
        End If

        PicPreView_Paint(Me)
    End Sub

    ''' <summary>
    ''' Keeps the Cls print-order list in step with the check boxes. Checking an unnumbered row
    ''' appends it; unchecking a numbered row removes it and closes the gap.
    ''' </summary>
    Private Sub chkCls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkCls_2.CheckStateChanged, _chkCls_1.CheckStateChanged, _chkCls_0.CheckStateChanged, _chkCls_3.CheckStateChanged
        If Not sfin Then Exit Sub
        ' The row index comes from the control's Tag, which must match its position in the chkCls
        ' array.
        Dim index As Integer = CInt(eventSender.Tag)

        ' Lets this handler ignore the event it raises itself when it re-checks a box with the box
        ' disabled, as done below.
        If Not chkCls(index).Enabled Then Exit Sub

        Dim iCnt As Integer
        Dim ClsCnt As Integer

        ClsCnt = 0
        ' The count uses the state after the change, so zero means the user just cleared the last
        ' checked row.
        For iCnt = 0 To 3
            If chkCls(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then ClsCnt = ClsCnt + 1
        Next iCnt

        ' At least one row must stay checked. The box is disabled, re-checked and enabled again,
        ' so the resulting event exits at the Enabled test above, and the order list is left as it
        ' was.
        If ClsCnt = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "印刷設定")
            chkCls(index).Enabled = False
            chkCls(index).CheckState = System.Windows.Forms.CheckState.Checked
            chkCls(index).Enabled = True
        Else
            ' A new row gets the next order number. For example, with two rows numbered,
            ' gintCPflg(0) becomes 3 and this row shows 3.
            If Trim(txtCls(index).Text) = "" And chkCls(index).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintCPflg(index + 1) = gintCPflg(0) + 1
                gintCPflg(0) = gintCPflg(0) + 1
                txtCls(index).Text = CStr(gintCPflg(0))
            Else
                ' ClsCnt is reused to hold the removed row's order number; "0" & makes an empty
                ' box read as 0.
                ClsCnt = CShort("0" & txtCls(index).Text)
                txtCls(index).Text = ""
                gintCPflg(index + 1) = 0
                gintCPflg(0) = gintCPflg(0) - 1
                ' Every row numbered above the removed one moves down by one. For example, with
                ' orders 1, 2 and 3 on rows 0 to 2, unchecking row 1 turns row 2's 3 into 2.
                For iCnt = 1 To 4
                    If gintCPflg(iCnt) > ClsCnt Then
                        gintCPflg(iCnt) = gintCPflg(iCnt) - 1
                        If gintCPflg(iCnt) > 0 Then
                            txtCls(iCnt - 1).Text = CStr(gintCPflg(iCnt))
                        Else
                            txtCls(iCnt - 1).Text = ""
                        End If
                    End If
                Next iCnt

            End If
            ' The rows are moved only after the numbers are final, because ClsPaint positions each
            ' row from its text box.
            ClsPaint()

            PicPreView_Paint(Me)
            PicPreview.InvalidatePreview()
        End If
    End Sub

    Private Sub chkHaBaSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHaBaSize.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Stores the width-size state; the box is enabled only for form numbers 7, 8, 11, 12 and
        ' 13.
        gintWidthSizeFlg = chkHaBaSize.CheckState

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Same order-list upkeep as chkCls_CheckStateChanged, for the Lsn rows and gintLPflg.
    ''' </summary>
    Private Sub chkLsn_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkLsn_3.CheckStateChanged, _chkLsn_2.CheckStateChanged, _chkLsn_1.CheckStateChanged, _chkLsn_0.CheckStateChanged
        If Not sfin Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)

        ' Skips the self-raised event from the re-check done below.
        If Not chkLsn(index).Enabled Then Exit Sub

        Dim iCnt As Integer
        Dim LsnCnt As Integer

        LsnCnt = 0
        For iCnt = 0 To 3
            If chkLsn(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then LsnCnt = LsnCnt + 1
        Next iCnt

        If LsnCnt = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "印刷設定")
            chkLsn(index).Enabled = False
            chkLsn(index).CheckState = System.Windows.Forms.CheckState.Checked
            chkLsn(index).Enabled = True
        Else
            ' Unlike the Cls handler, only the empty text box is tested here. An empty box is
            ' treated as a row being added and gets the next number, otherwise its number is
            ' removed.
            If Trim(txtLsn(index).Text) = "" Then
                gintLPflg(index + 1) = gintLPflg(0) + 1
                gintLPflg(0) = gintLPflg(0) + 1
                txtLsn(index).Text = CStr(gintLPflg(0))
            Else
                ' The removed order number is read before the box is cleared; later numbers are
                ' shifted down by one.
                LsnCnt = CShort("0" & txtLsn(index).Text)
                txtLsn(index).Text = ""
                gintLPflg(index + 1) = 0
                gintLPflg(0) = gintLPflg(0) - 1
                For iCnt = 1 To 4
                    If gintLPflg(iCnt) > LsnCnt Then
                        gintLPflg(iCnt) = gintLPflg(iCnt) - 1
                        If gintLPflg(iCnt) > 0 Then
                            txtLsn(iCnt - 1).Text = CStr(gintLPflg(iCnt))
                        Else
                            txtLsn(iCnt - 1).Text = ""
                        End If
                    End If
                Next iCnt

            End If
            ' Repositions the Lsn rows from the updated numbers before the preview is redrawn.
            LsnPaint()

            PicPreView_Paint(Me)
            PicPreview.InvalidatePreview()
        End If
    End Sub

    Private Sub ChkNaname_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkNaname.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Stores the ChkNaname state as its CheckState value, then redraws the preview.
        gintPrintNaname = ChkNaname.CheckState
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Same order-list upkeep as the Lsn handler, for the Rom rows and gintRPflg.
    ''' </summary>
    Private Sub chkRom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkRom_0.CheckStateChanged, _chkRom_1.CheckStateChanged, _chkRom_2.CheckStateChanged, _chkRom_3.CheckStateChanged
        If Not sfin Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)

        ' Skips the event raised while a row is forced back to checked.
        If Not chkRom(index).Enabled Then Exit Sub

        Dim iCnt As Integer
        Dim RomCnt As Integer

        RomCnt = 0
        For iCnt = 0 To 3
            If chkRom(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then RomCnt = RomCnt + 1
        Next iCnt

        If RomCnt = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "印刷設定")
            chkRom(index).Enabled = False
            chkRom(index).CheckState = System.Windows.Forms.CheckState.Checked
            chkRom(index).Enabled = True
        Else
            ' As with Lsn, an empty box alone marks a row being added; gintRPflg(0) grows by one
            ' and becomes the new row's number.
            If Trim(txtRom(index).Text) = "" Then
                gintRPflg(index + 1) = gintRPflg(0) + 1
                gintRPflg(0) = gintRPflg(0) + 1
                txtRom(index).Text = CStr(gintRPflg(0))
            Else
                ' Removing a row clears its slot and closes the gap in the numbers above it.
                RomCnt = CShort("0" & txtRom(index).Text)
                txtRom(index).Text = ""
                gintRPflg(index + 1) = 0
                gintRPflg(0) = gintRPflg(0) - 1
                For iCnt = 1 To 4
                    If gintRPflg(iCnt) > RomCnt Then
                        gintRPflg(iCnt) = gintRPflg(iCnt) - 1
                        If gintRPflg(iCnt) > 0 Then
                            txtRom(iCnt - 1).Text = CStr(gintRPflg(iCnt))
                        Else
                            txtRom(iCnt - 1).Text = ""
                        End If
                    End If
                Next iCnt

            End If
            ' Repositions the Rom rows from the updated numbers.
            RomPaint()

            PicPreView_Paint(Me)
            PicPreview.InvalidatePreview()
        End If
    End Sub

    Private Sub ChkScls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkScls.CheckStateChanged

        If Not sfin Then Exit Sub

        ' ChkScls is only enabled while OptSen(1) is checked, as set in sEnblCtrl.
        gintSenClsflg = ChkScls.CheckState
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub ChkTate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTate.CheckStateChanged

        If Not sfin Then Exit Sub

        ' Also switches print-all on or off, matching the rule in sEnblCtrl: print-all is allowed
        ' only when vertical printing is off.
        gintTateFlg = ChkTate.CheckState
        If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            CheckPrnALL.Enabled = True
        Else
            CheckPrnALL.Enabled = False
        End If

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Same order-list upkeep as the Lsn handler, for the Tea rows and gintTPflg.
    ''' </summary>
    Private Sub chkTea_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkTea_2.CheckStateChanged, _chkTea_1.CheckStateChanged, _chkTea_0.CheckStateChanged, _chkTea_3.CheckStateChanged
        If Not sfin Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)

        ' Skips the event raised while a row is forced back to checked.
        If Not chkTea(index).Enabled Then Exit Sub

        Dim iCnt As Integer
        Dim TeaCnt As Integer

        TeaCnt = 0
        For iCnt = 0 To 3
            If chkTea(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then TeaCnt = TeaCnt + 1
        Next iCnt

        If TeaCnt = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "印刷設定")
            chkTea(index).Enabled = False
            chkTea(index).CheckState = System.Windows.Forms.CheckState.Checked
            chkTea(index).Enabled = True
        Else
            ' An empty box marks a row being added and gets gintTPflg(0) + 1 as its order.
            If Trim(txtTea(index).Text) = "" Then
                gintTPflg(index + 1) = gintTPflg(0) + 1
                gintTPflg(0) = gintTPflg(0) + 1
                txtTea(index).Text = CStr(gintTPflg(0))
            Else
                ' TeaCnt now holds the removed order number; rows numbered above it move down by
                ' one.
                TeaCnt = CShort("0" & txtTea(index).Text)
                txtTea(index).Text = ""
                gintTPflg(index + 1) = 0
                gintTPflg(0) = gintTPflg(0) - 1
                For iCnt = 1 To 4
                    If gintTPflg(iCnt) > TeaCnt Then
                        gintTPflg(iCnt) = gintTPflg(iCnt) - 1
                        If gintTPflg(iCnt) > 0 Then
                            txtTea(iCnt - 1).Text = CStr(gintTPflg(iCnt))
                        Else
                            txtTea(iCnt - 1).Text = ""
                        End If
                    End If
                Next iCnt

            End If
            ' Repositions the Tea rows from the updated numbers.
            TeaPaint()

            PicPreView_Paint(Me)
            PicPreview.InvalidatePreview()
        End If
    End Sub

    Private Sub cmbPrnSet1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.SelectedIndexChanged

        If Not sfin Then Exit Sub

        ' The selected list position is used as the vertical offset value.
        indexCmbSet1 = cmbPrnSet1.SelectedIndex
        ' The offset is scaled by 0.254 and rounded by CInt. For example, position 10 gives 2.54,
        ' which becomes a top margin of 3, and position 5 gives 1.27, which becomes 1.
        My.Forms.mdi2019.pdPrinter.DefaultPageSettings.Margins.Top = CInt(indexCmbSet1 * 0.254)
        gintRPriterTateyo = indexCmbSet1
        ' Saved per printer section ("Print" & gstrPrtReg), so each printer keeps its own offset.
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "YOffset", CStr(gintRPriterTateyo))

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub cmbPrnSet1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.Leave
    End Sub

    Private Sub cmbPrnSet3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.SelectedIndexChanged

        If Not sfin Then Exit Sub

        ' The horizontal offset is also the list position.
        indexCmbSet3 = cmbPrnSet3.SelectedIndex
        ' The left margin takes the position unscaled, unlike the top margin above.
        My.Forms.mdi2019.pdPrinter.DefaultPageSettings.Margins.Left = indexCmbSet3
        gintRPriterYokoyo = indexCmbSet3
        ' Stored beside YOffset in the same per-printer section.
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "XOffset", CStr(gintRPriterYokoyo))

        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub cmbPrnSet3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.Leave
    End Sub

    Private Sub cmbPrnSet3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cmbPrnSet3.Validating
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_6.Click, _Command1_5.Click, _Command1_4.Click
        ' The button index is read from Tag; only buttons 4 to 6 are wired to this handler.
        Dim index As Integer = CInt(eventSender.Tag)

        Select Case index
            Case 0 '最初のページ

            Case 1 '前のページ

            Case 2 '次のページ

            Case 3 '最後のページ

            Case 4 '拡大
                ' Each click adds 0.1 to the zoom, and the new value is kept for the next switch
                ' back to manual zoom.
                PicPreview.Zoom = PicPreview.Zoom + 0.1
                gDblPrintVZoom = PicPreview.Zoom
            Case 5 '縮小
                ' The step is applied only while the zoom is above 0.1, so a zoom at or below 0.1
                ' stays unchanged. For example, 0.15 becomes 0.05 and then stops.
                If PicPreview.Zoom > 0.1 Then PicPreview.Zoom = PicPreview.Zoom - 0.1
                gDblPrintVZoom = PicPreview.Zoom
            Case 6 '原寸大
                ' Returns Zoom to actual size and scrolls back to the top-left corner.
                PicPreview.Zoom = 1.0
                ' Stores the reset zoom so that turning manual zoom off and on again returns to
                ' actual size.
                gDblPrintVZoom = PicPreview.Zoom
                PicPreview.SetCurrentPosition(New System.Drawing.Point(0, 0))
        End Select
    End Sub

End Class
