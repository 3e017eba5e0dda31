' Handles mouse input on the lesson grid grdJyu and on the timetable picture Picture1. A left
' click stores the clicked cell and runs GrdRen. When the selection spans two subject columns,
' GrdRen applies sRenTan to every selected row, redraws the marks from JUGYO and refreshes the
' teacher and class labels. A right click records the selected row range and opens the popup menu.
' Moving over Picture1 turns the pointer into a day and period for the lesson in the first
' selected row, and sets a tooltip saying whether that slot is free. All of these share form-level
' state such as COLSEL, ROWSEL, COLI, ROWI and JUGYO.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Partial Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form
#Region "フォームイベント"

    ''' <summary>
    ''' e.X and e.Y are relative to the clicked cell, so they are shifted into grid coordinates
    ''' before the popup is placed at the pointer.
    ''' </summary>
    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        ' A zero or negative offset exits early, so a release exactly on a cell's left or top edge
        ' does nothing.
        If X <= 0 Or Y <= 0 Then Exit Sub

        X += grdJyu.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Left
        Y += grdJyu.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Top

        ' Errors are skipped from here on, such as reading SelectedCells(0) with nothing selected.
        On Error Resume Next

        MouseFlg = 0

        ' Row 0 never opens the popup menu.
        If e.Button = MouseButtons.Right And e.RowIndex > 0 Then
            GrdFlg = 11
            GrdFlg = 0

            ' Only the first and last selected cells are compared, and their order depends on drag
            ' direction. For example, dragging from row 8 up to row 3 gives MultiJINDEXf = 3 and
            ' MultiJINDEXt = 8.
            If grdJyu.SelectedCells(0).RowIndex > grdJyu.SelectedCells(grdJyu.SelectedCells.Count - 1).RowIndex Then
                MultiJINDEXf = grdJyu.SelectedCells(grdJyu.SelectedCells.Count - 1).RowIndex
                MultiJINDEXt = grdJyu.SelectedCells(0).RowIndex
            Else
                MultiJINDEXt = grdJyu.SelectedCells(grdJyu.SelectedCells.Count - 1).RowIndex
                MultiJINDEXf = grdJyu.SelectedCells(0).RowIndex
            End If

            ' The range is kept within rows 1 to gintJyugyo.
            If MultiJINDEXt > gintJyugyo Then
                MultiJINDEXt = gintJyugyo
            End If
            If Not (MultiJINDEXf > 0) Then
                MultiJINDEXf = 1
            End If

            popJINDEX = MultiJINDEXf

            ' The clicked cell is reselected and the form repainted before the menu is shown.
            grdJyu.Item(e.ColumnIndex, e.RowIndex).Selected = True

            frmJyugyo_Paint(Me, False)

            My.Forms.mdi2019.popupJyugyo.Show(CType(sender, Control), CInt(X), CInt(Y))
            My.Forms.mdi2019.popupJyugyo.BringToFront()
        ElseIf e.Button = MouseButtons.Left Then
            ' COLSEL and ROWSEL must be set before GrdRen, which tests and reads them.
            COLSEL = e.ColumnIndex
            ROWSEL = e.RowIndex
            GrdRen()
        End If

        ToolTip1.SetToolTip(grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")

    End Sub

    ''' <summary>
    ''' Columns 0 to 6 are fixed columns, and subject j is shown in column 6 + j. GrdRen does
    ''' nothing unless both COLI and COLSEL are subject columns.
    ''' </summary>
    Private Sub GrdRen()
        Dim j, tc, tt, sc, ss As Integer
        Static tl, tjc As Integer
        Dim sl As Integer
        Dim sw, ew, kfrom, kto As Integer

        '連続授業

        If grdJyu.SelectedCells.Count <= 0 Then Exit Sub
        If COLI <= 6 Then Exit Sub
        If COLSEL <= 6 Then Exit Sub


        sl = ROWI
        JCNO = COLI

        If sl > gintJyugyo Then
            sl = gintJyugyo
        End If

        '科目●を動かした時
        Dim C1, C2, i, M1, M2, Sk1, Sk2 As Integer
        Static id As Integer

        ' Runs only when the first and last selected cells are in different subject columns, that
        ' is, a drag across subjects.
        If grdJyu.SelectedCells(grdJyu.SelectedCells.Count - 1).ColumnIndex > 6 And grdJyu.SelectedCells(0).ColumnIndex > 6 And grdJyu.SelectedCells(grdJyu.SelectedCells.Count - 1).ColumnIndex <> grdJyu.SelectedCells(0).ColumnIndex Then
            ' Counts the step and sets gintUpdateFlg to 1 before any row is changed.
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1

            sItteJ(sl)

            '連続する科目なら
            If COLI > COLSEL Then
                ' Converts columns to subject indexes with C1 <= C2. For example, COLSEL = 9 and
                ' COLI = 7 give C1 = 1 and C2 = 3.
                C1 = COLSEL - 6
                C2 = COLI - 6
            Else
                C1 = COLI - 6
                C2 = COLSEL - 6
            End If

            If ROWI > ROWSEL Then
                M1 = ROWSEL
                M2 = ROWI
            Else
                M1 = ROWI
                M2 = ROWSEL
            End If

            ' Rows are kept within 1 to gintJyugyo.
            If M1 < 1 Then M1 = 1
            If M2 > gintJyugyo Then M2 = gintJyugyo

            kfrom = M1
            kto = M2
            For i = kfrom To kto

                '''AIへの反映
                sRenTan(i, C1, C2, 2)

            Next i

            ' Called once, after sRenTan has been applied to every row in the range.
            sJSSETNOKORI()

            Sk1 = M1
            Sk2 = M2
            ' Rewrites every cell of the dragged rectangle from the updated intHOPT codes.
            For i = Sk1 To Sk2

                For j = C1 To C2

                    '確定授業を変更中
                    Select Case JUGYO(i).JYU.intHOPT(j)
                        Case 0
                            grdJyu.Item(6 + j, i).Value = ""
                        Case 10, 30
                            grdJyu.Item(6 + j, i).Value = "○"
                        Case 20, 40
                            grdJyu.Item(6 + j, i).Value = "確"
                        Case 11, 31
                            grdJyu.Item(6 + j, i).Value = "＜"
                        Case 21, 41
                            grdJyu.Item(6 + j, i).Value = "≪"
                        Case 12, 32
                            grdJyu.Item(6 + j, i).Value = "－"
                        Case 22, 42
                            grdJyu.Item(6 + j, i).Value = "＝"
                        Case 13, 33
                            grdJyu.Item(6 + j, i).Value = "＞"
                        Case 23, 43
                            grdJyu.Item(6 + j, i).Value = "≫"
                        Case Else
                    End Select
                Next j
            Next i

            ' Clears column 0 of row ROWI.
            grdJyu.Item(0, ROWI).Value = ""

        End If
        '科目●を動かした時

        If sl > gintJyugyo Then
            grdJyu.Enabled = True
            Exit Sub
        End If


        ' The labels below describe the teacher and class of row sl, which is ROWI clamped to
        ' gintJyugyo.
        tjc = JUGYO(sl).CRLT.intC
        tl = JUGYO(sl).CRLT.intT

        id = JUGYO(sl).JYU.numMAX

        ' A positive result from fTJcheck turns the teacher label red, since OLE &HFF is red;
        ' otherwise it uses the system text colour.
        If fTJcheck(tl, tc, sc, tt, ss) > 0 Then
            lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' The name is shown only for a teacher index from 1 to gintTeach; otherwise the label is
        ' blank.
        If tl <= gintTeach And tl > 0 Then
            lblT(0).Text = Trim(Teach(tl).strName) + "先生の授業"
        Else
            lblT(0).Text = ""
        End If

        ' Shows tc and tt as they stand after fTJcheck. Str puts a leading space before
        ' non-negative numbers.
        lblT(1).Text = Str(tc) + " / " + Str(tt)

        ' Follows the same rule for the class label, whose counts come from sw and ew.
        If fCJcheck(tjc, sw, kfrom, ew, kto) > 0 Then
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        If tjc <= gintClass And tjc > 0 Then
            lblC(0).Text = Trim(Class_Renamed(tjc).strName) + " の授業"
        Else
            lblC(0).Text = ""
        End If
        lblC(1).Text = Str(sw) + " / " + Str(ew)

        ' Repaints everything before the form's own paint with True.
        Call sfrmPaintALLnMe(Me)

        frmJyugyo_Paint(Me, True)

    End Sub

#End Region


    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        ' Dividing the MouseButtons value by &H100000 gives 1 for Left (&H100000) and 2 for Right
        ' (&H200000).
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        DwnFlg = 1

    End Sub

    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' pXX and pYY are the width and height of one slot; a zero value would make the division
        ' below fail.
        If X < 0 Or Y < 0 Or pXX = 0 Or pYY = 0 Then Exit Sub

        ' ipFlg blocks re-entry while a call is still running, since DoEvents at the end can raise
        ' MouseMove again. Every exit after it is set clears it.
        Static ipFlg As Boolean
        Dim i As Integer
        Dim DAY As Integer
        Dim HOUR As Integer
        Dim DAYH As Integer
        Dim HOURH As Integer
        Dim UseR As Integer

        If ipFlg = True Then Exit Sub

        ipFlg = True

        ' An error continues to the end, so ipFlg is still cleared.
        On Error Resume Next

        If grdJyu.SelectedCells.Count > 0 Then
            ' The lesson examined is the row of the first selected grid cell.
            HOURH = grdJyu.SelectedCells.Item(0).RowIndex
        Else
            ipFlg = False
            Exit Sub
        End If

        DAYH = HOURH
        ' Converts the pixel position to 1-based slots. For example, with pXX = 40, X = 95 gives
        ' DAY = Int(2.375) + 1 = 3.
        DAY = VB.Int(X / pXX) + 1
        HOUR = VB.Int(Y / pYY) + 1

        If DAY > gintDay OrElse HOUR > gintHour OrElse DAY < 1 OrElse HOUR < 1 Then
            ipFlg = False
            Exit Sub
        End If

        '//クラス

        UseR = JUGYO(DAYH).iOPT.iNM(DAY, HOUR)

        Select Case JUGYO(DAYH).iOPT.iNM(DAY, HOUR)
            ' Codes ending in 1 to 3 are linked forms of the x0 codes and get their own UseR
            ' value.
            Case 10
                UseR = 2
                ToolTip1.SetToolTip(Picture1, "授業が配置されています")
            Case 11, 12, 13
                UseR = 58
                ToolTip1.SetToolTip(Picture1, "授業が配置されています")
            Case 20
                UseR = 6
                ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
            Case 21, 22, 23
                UseR = 62
                ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
            Case 40
                UseR = 4
                ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
            Case 41, 42, 43
                UseR = 60
                ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
            Case 90, 91
                UseR = 41
                ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
            Case 99
                UseR = 49
                ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
        End Select

        ' A class slot coded 0, 90 or 99 makes UseR 100, overriding the lesson's own state.
        Select Case Class_Renamed(JUGYO(DAYH).CRLT.intC).iOPT.iNM(DAY, HOUR)
            Case 0, 90, 99
                UseR = 100
                ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
        End Select

        ' Other lessons of the class in this slot change UseR only while it is still 1, 9 or 30,
        ' so a blocked code such as 100 is kept.
        If InClass(JUGYO(DAYH).CRLT.intC).DDHH(DAY, HOUR).intNum(0) > 0 Then
            For i = 1 To InClass(JUGYO(DAYH).CRLT.intC).DDHH(DAY, HOUR).intNum(0)
                Select Case InClass2(JUGYO(DAYH).CRLT.intC).DDHH(DAY, HOUR).intHOPT(i)
                    Case 20, 21, 22, 23
                        If UseR = 1 Or UseR = 9 Then
                            UseR = 30
                            ToolTip1.SetToolTip(Picture1, "クラスに他の確定授業が配置されています")
                        End If
                    Case 30, 31, 32, 33
                        If UseR = 1 Or UseR = 9 Or UseR = 30 Then
                            UseR = 27
                            ToolTip1.SetToolTip(Picture1, "クラスに他の選択授業が配置されています")
                        End If
                    Case 40, 41, 42, 43
                        If UseR = 1 Or UseR = 9 Or UseR = 30 Then
                            UseR = 31
                            ToolTip1.SetToolTip(Picture1, "クラスに他の確定の選択授業が配置されています")
                        End If
                End Select
            Next i
        End If


        '//教室

        Select Case Room(JUGYO(DAYH).CRLT.intR).iOPT.iNM(DAY, HOUR)
            ' A blocked room gives 210 when the class is also blocked (100), and 200 otherwise.
            Case 0, 90, 99
                If UseR = 100 Then
                    UseR = 210
                    ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                Else
                    UseR = 200
                    ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                End If
        End Select

        '//科目

        Select Case Lesson(JUGYO(DAYH).CRLT.intL).iOPT.iNM(DAY, HOUR)
            ' Combines with the earlier result: class blocked gives 410, class and room give 430,
            ' room gives 420, and the lesson alone gives 400.
            Case 0, 90, 99
                If UseR = 100 Then
                    UseR = 410
                    ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                Else
                    If UseR = 210 Then
                        UseR = 430
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    Else
                        If UseR = 200 Then
                            UseR = 420
                            ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                        Else
                            UseR = 400
                            ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
                        End If
                    End If
                End If
        End Select

        '//先生

        Select Case Teach(JUGYO(DAYH).CRLT.intT).iOPT.iNM(DAY, HOUR)
            ' A blocked teacher adds 800 to blocked combinations, for example 210 + 800 = 1010. A
            ' room-only block gives 820, a lesson-only block gives 840, and a teacher-only block
            ' gives 800.
            Case 0, 90, 99
                If UseR = 100 Then
                    UseR = 810
                    ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                Else
                    If UseR = 210 Or UseR = 410 Or UseR = 430 Then
                        UseR += 800
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    Else
                        If UseR = 200 Then
                            UseR = 820
                            ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                        Else
                            If UseR = 400 Then
                                UseR = 840
                                ToolTip1.SetToolTip(Picture1, "先生と科目の禁制時間です")
                            Else
                                UseR = 800
                                ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
                            End If
                        End If
                    End If
                End If
        End Select

        ' Other lessons of the teacher in this slot override UseR only from 1, 9, 30 or 33, never
        ' from a blocked code.
        If InTeach(JUGYO(DAYH).CRLT.intT).DDHH(DAY, HOUR).intNum(0) > 0 Then
            For i = 1 To InTeach(JUGYO(DAYH).CRLT.intT).DDHH(DAY, HOUR).intNum(0)
                Select Case InTeach2(JUGYO(DAYH).CRLT.intT).DDHH(DAY, HOUR).intHOPT(i)
                    Case 20, 21, 22, 23
                        If UseR = 1 Or UseR = 9 Or UseR = 33 Then
                            UseR = 26
                            ToolTip1.SetToolTip(Picture1, "先生に他の確定授業が配置されています")
                        End If
                    Case 30, 31, 32, 33
                        If UseR = 1 Or UseR = 9 Or UseR = 30 Or UseR = 33 Then
                            UseR = 27
                            ToolTip1.SetToolTip(Picture1, "先生に他の選択授業が配置されています")
                        End If
                    Case 40, 41, 42, 43
                        If UseR = 1 Or UseR = 9 Or UseR = 30 Or UseR = 33 Then
                            UseR = 28
                            ToolTip1.SetToolTip(Picture1, "先生に他の選択の確定授業が配置されています")
                        End If
                End Select
            Next i
        End If

        ' Lets the tooltip and form update before the guard is released.
        My.Application.DoEvents()

        ipFlg = False

    End Sub
End Class
