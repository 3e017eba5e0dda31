' Routes a print-menu choice to a target-selection form and draws preview pages for the chosen
' report. comSenakuPrn turns a menu index into the shared report number gintPrnBANGO, a caption
' and a saved setting, opens one of the selection forms, then closes this form.
' pdPreview_PrintPage later reads gintPrnBANGO, together with gintViewPage, gintTateFlg and
' gintPRNALLFLG, to choose the routine that draws a page, so gintPrnBANGO must be set before a
' page is printed. The scroll handlers move the preview picture when a scroll ends, and Ctrl with
' the mouse wheel ticks the zoom check box.
Imports System.Drawing.Printing

Partial Friend Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each report case stores its index in gintPrnBANGO, sets the caption and button text for the
    ''' selection form, saves the number, and shows a selection form. Several reports share one
    ''' form: for example, indexes 1, 4, 7 and 54 all open fmdcPrnFrm1. An index with no case
    ''' changes only gintFileflg and still closes the form. Index is passed ByRef but is never
    ''' assigned.
    ''' </summary>
    Private Sub comSenakuPrn(ByRef Index As Integer)
        Dim i As Integer

        ' Reset on every call, whatever the index, including indexes that match no case.
        gintFileflg = 0
        Select Case Index
            Case 1
                gintPrnBANGO = 1
                gstrPrnCapName = "先生授業設定印刷　＆ プレビュー（対象を選択）"
                ' The last chosen report is remembered per gstrPrtReg, under the application name
                ' nordaLixT.
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm1.Show()
            Case 2
                gintPrnBANGO = 2
                gstrPrnCapName = "クラス授業設定印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm2.Show()
            Case 3
                gintPrnBANGO = 3
                gstrPrnCapName = "選択授業設定印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm3.Show()
            Case 4
                gintPrnBANGO = 4
                gstrPrnCapName = "先生時間割印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm1.Show()
            Case 5
                gintPrnBANGO = 5
                gstrPrnCapName = "クラス時間割印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm2.Show()
            Case 10
                gintPrnBANGO = 10
                gstrPrnCapName = "教室時間割印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm5.Show()
            Case 6
                gintPrnBANGO = 6
                ' No caption is set here, so gstrPrnCapName keeps the value from the previous
                ' selection.
                gstrComCapName = "Ｏ Ｋ"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                fmdcNokoriPrn.Show()
            Case 99
                Me.Close()
            Case 7
                gintPrnBANGO = 7
                gstrPrnCapName = "先生一覧印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm1.Show()
            Case 8
                gintPrnBANGO = 8
                gstrPrnCapName = "クラス一覧印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm2.Show()
            Case 11
                gintPrnBANGO = 11
                gstrPrnCapName = "教室一覧印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm5.Show()
            Case 12
                gintPrnBANGO = 12
                gstrPrnCapName = "科目一覧印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm6.Show()
            Case 9
                Me.Close()
                Me.Show()
            Case 13
                gintPrnBANGO = 13
                gstrPrnCapName = "クラス先生授業設定印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm12.Show()
            Case 54
                ' Grows the teacher arrays only when gintTeach exceeds intHnTeach. ReDim Preserve
                ' keeps the existing entries, and only slots intHnTeach+1 to gintTeach get new
                ' tblIN and tblIN2 objects. For example, with intHnTeach 30 and gintTeach 32, the
                ' arrays become 0..33 and only slots 31 and 32 are filled here.
                If gintTeach > intHnTeach Then
                    ReDim Preserve HnTeach(gintTeach + 1)
                    ReDim Preserve HnTeach2(gintTeach + 1)
                    For i = intHnTeach + 1 To gintTeach
                        HnTeach(i) = New tblIN(True)
                        HnTeach2(i) = New tblIN2(True)
                    Next
                End If
                gintPrnBANGO = 54
                gstrPrnCapName = "授業振替分(先生)の印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm1.Show()
            Case 55
                ' Same growth rule as the teacher case, applied to the class arrays and bounded by
                ' gintClass and intHnClass.
                If gintClass > intHnClass Then
                    ReDim Preserve HnClass(gintClass + 1)
                    ReDim Preserve HnClass2(gintClass + 1)
                    For i = intHnClass + 1 To gintClass
                        HnClass(i) = New tblIN(True)
                        HnClass2(i) = New tblIN2(True)
                    Next
                End If
                gintPrnBANGO = 55
                gstrPrnCapName = "授業振替分(クラス)の印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm2.Show()
            Case 56
                ' Same growth rule again, applied to the room arrays and bounded by gintRoom and
                ' intHnRoom.
                If gintRoom > intHnRoom Then
                    ReDim Preserve HnRoom(gintRoom + 1)
                    ReDim Preserve HnRoom2(gintRoom + 1)
                    For i = intHnRoom + 1 To gintRoom
                        HnRoom(i) = New tblIN(True)
                        HnRoom2(i) = New tblIN2(True)
                    Next
                End If
                gintPrnBANGO = 56
                gstrPrnCapName = "授業振替分(教室)の印刷　＆ プレビュー（対象を選択）"
                SaveSetting("nordaLixT", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
                gstrComCapName = "Ｏ Ｋ"
                fmdcPrnFrm5.Show()
        End Select
        ' Runs after every case, so this form closes whichever selection form was opened.
        Me.Close()
    End Sub


    ' ------------------------------------
    ' Vバーをクリックしたときの処理
    ' ------------------------------------
    Private Sub Vbar_Change(ByVal newScrollValue As Integer)
        ' Maps the scroll value to a negative top offset of value × 2 / 15, so the picture slides
        ' up as the bar moves down. For example, 150 gives 300 / 15 = 20, so Top becomes -20.
        PicPreview.Top = CInt(0.06666666666666667 * -(newScrollValue * 2.0))
    End Sub

    Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs)
        Dim Type As System.Windows.Forms.ScrollEventType = eventArgs.Type

        ' The picture moves only on EndScroll. It shifts once when the thumb is released, not on
        ' every intermediate tick.
        If Type = System.Windows.Forms.ScrollEventType.EndScroll Then
            Hbar_Change(eventArgs.NewValue)
        End If
    End Sub

    ' -------------------------------------
    ' Vバーをクリックしたときの処理イベントハンドラ
    ' -------------------------------------
    Private Sub Vbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs)
        Dim Type As System.Windows.Forms.ScrollEventType = eventArgs.Type

        ' As with the horizontal bar, intermediate scroll events are ignored.
        If Type = System.Windows.Forms.ScrollEventType.EndScroll Then
            ' スクロールバーをマウスで操作した場合
            Vbar_Change(eventArgs.NewValue)
        End If
    End Sub


    ''' <summary>
    ''' Draws the single page gintViewPage with the routine chosen by gintPrnBANGO. For list reports
    ''' 7, 8, 11, 12 and 13, the T routine is used when gintTateFlg is 1. Otherwise the A routine is
    ''' used when gintPRNALLFLG is 1, and the plain routine in all other cases.
    ''' </summary>
    Private Sub pdPreview_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles pdPreview.PrintPage
        'プレビュー制御のPrintPageイベントをクラスの中に記述する
        Static in_printpage As Boolean
        Dim i As Integer


        ' The static flag makes a nested PrintPage return at once without drawing and without
        ' touching HasMorePages.
        If in_printpage Then
            Exit Sub
        Else
            in_printpage = True
        End If

        i = gintViewPage

        ' Copies the default paper size from the printer settings in mdi2019's print dialog, so
        ' the page matches that printer's paper.
        e.PageSettings.PaperSize = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize


        ' Margin height divided by page height, computed as a Double. For example, margins 800
        ' high on a page 1000 high give 0.8. It is set before any drawing routine is called.
        PMRacio = e.MarginBounds.Height / e.PageBounds.Height

        Select Case gintPrnBANGO
            Case 1
                prnTeaOpt(e, i)
            Case 2
                prnClsOpt(e, i)
            Case 3
                prnSenOpt(e, i)
            Case 4
                prnTeaKekaDisp(e, i)
            Case 5
                prnClsKekaDisp(e, i)
            Case 10
                prnRomKekaDisp(e, i)
            Case 54
                prnTeaKekaDispC(e, i)
            Case 55
                prnClsKekaDispC(e, i)
            Case 56
                prnRomKekaDispC(e, i)
            Case 6
                prnNokoriKeka(e, i)
            Case 7
                If gintTateFlg = 1 Then
                    prnTeaKekaRanT(e, i)
                Else
                    If gintPRNALLFLG = 1 Then
                        prnTeaKekaRanA(e, i)
                    Else
                        prnTeaKekaRan(e, i)
                    End If
                End If
            Case 8
                If gintTateFlg = 1 Then
                    prnClsKekaRanT(e, i)
                Else
                    If gintPRNALLFLG = 1 Then
                        prnClsKekaRanA(e, i)
                    Else
                        prnClsKekaRan(e, i)
                    End If
                End If
            Case 11
                If gintTateFlg = 1 Then
                    prnRomKekaRanT(e, i)
                Else
                    If gintPRNALLFLG = 1 Then
                        prnRomKekaRanA(e, i)
                    Else
                        prnRomKekaRan(e, i)
                    End If
                End If

            Case 12
                If gintTateFlg = 1 Then
                    prnLsnKekaRanT(e, i)
                Else
                    If gintPRNALLFLG = 1 Then
                        prnLsnKekaRanA(e, i)
                    Else
                        prnLsnKekaRan(e, i)
                    End If
                End If
            Case 13
                If gintTateFlg = 1 Then
                    prnCTKekaRanT(e, i)
                Else
                    If gintPRNALLFLG = 1 Then
                        prnCTKekaRanA(e, i)
                    Else
                        prnCTKekaRan(e, i)
                    End If
                End If


            ' Index 9 draws nothing, so the page comes out blank.
            Case 9
        End Select


        ' Cleared only after the drawing routine returns, so the next PrintPage can draw again.
        in_printpage = False

        ' このイベントにこれ以降印字するページが無い場合は
        ' HasMorePagesプロパティはFalseを示し印字は終了する。
        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Ctrl with the wheel only ever checks CheckZoom and never clears it. A wheel turn without
    ''' Ctrl does nothing in this handler.
    ''' </summary>
    Private Sub PicPreview_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPreview.MouseWheel

        'マウス操作 ホイール 
        If My.Computer.Keyboard.CtrlKeyDown Then
            CheckZoom.CheckState = Windows.Forms.CheckState.Checked
        End If

    End Sub

End Class
