' Lets the user tick which subjects carry the mask flag, with one check box per subject laid out
' in columns and split into pages when they do not fit the screen width. Load builds the boxes
' from the shared Lesson array and loads each box's state from optMASK. Any box change writes
' optMASK back at once, and FormClosing copies every box's state back again. The paging fields are
' shared by the load code, the layout routine frmMASKLessonSEL_Paint and the next-page button, so
' all three must use the same formulas. The two combos tick whole groups of subjects by grade or
' by department.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Friend Class frmMASKLessonSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 when the window was closed through button 0, 2 otherwise.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Usable width in units of 1/15 pixel, the factor every size here is multiplied or divided by.
    ''' </summary>
    Private WidthMax As Integer

    ''' <summary>
    ''' Slot 0 is the designer box, used only as the font and size template; slots 1 to gintLesson
    ''' match Lesson(1) to Lesson(gintLesson).
    ''' </summary>
    Public chkSenPrn3() As CheckBox
    Dim PagePer As Integer '１ページ内の行数*行内で表示する項目数＝表示予定件数最大数
    ''' <summary>
    ''' Number of pages, 1-based, derived as Int((gintLesson - 1) / PagePer) + 1.
    ''' </summary>
    Dim PageMax As Integer
    ''' <summary>
    ''' Number of columns of boxes that fit on one page.
    ''' </summary>
    Dim PageLow As Integer

    ''' <summary>
    ''' Page now shown, from 1 to PageMax.
    ''' </summary>
    Dim PageNow As Integer
    ''' <summary>
    ''' Boxes per column: 20 + (10 - gintFontRatioL) * 2, so 26 at ratio 7, 20 at 10 and 14 at 13.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Integer
    Dim intTjunMax As Integer
    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The sender's Tag is its slot. Slot 0 is the template box and has no Lesson entry.
        Dim Index As Integer = CInt(eventSender.Tag)
        If Index = 0 Then
            Exit Sub
        End If
        If chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            Lesson(Index).optMASK = 1 'チェックあり
        Else
            Lesson(Index).optMASK = 0 'チェックなし
        End If
        sfrmPaintALL()
        Application.DoEvents()

    End Sub
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim endC As Integer
        Dim j, i As Integer
        endC = 2
        If Combo1.Enabled = False Then Exit Sub
        ' Items 0 and 1 hold no group; item 1 is the heading inserted at load. Disabling the combo
        ' while it is filled keeps these handlers from prompting.
        If Combo1.SelectedIndex > 1 And Combo1.Enabled Then
            Select Case MsgBox(CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の科目を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
                Case MsgBoxResult.Ok
                    endC = 0
                    For i = 1 To gintLesson
                        If Trim(Lesson(i).strZoku2) = Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)) Then
                            ' Ticking the box fires chkSenPrn3_CheckStateChanged, which stores
                            ' optMASK. A box that is already ticked raises no event.
                            chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                            endC = 1
                        End If
                    Next
                    Exit Select
                Case MsgBoxResult.Cancel
                    Exit Select
            End Select
        End If
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim endC As Integer
        Dim j, i As Integer
        endC = 2
        If Combo2.Enabled = False Then Exit Sub
        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の科目を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    ' endC stays 0 only if OK was chosen and no subject's trimmed strZoku1
                    ' matched, which brings up the not-found notice below.
                    endC = 0
                    For i = 1 To gintLesson
                        If Trim(Lesson(i).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                            endC = 1
                        End If
                    Next
                    Exit Select
                Case MsgBoxResult.Cancel
                    Exit Select
            End Select
        End If
        If endC = 0 Then
            Dim retry As MsgBoxResult
            retry = MsgBox("指定された学年の属性を持つ科目が見つかりませんでした。科目の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")

        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call subHELPOpen("html/05076nu8.htm")
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_0.Click
        ' Tags: 0 and 1 close the window, 2 ticks all, 3 clears all, 4 turns the page.
        Dim ComNo As Integer = eventSender.Tag
        Dim I, J As Integer
        Select Case ComNo
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 2
                For I = 1 To gintLesson
                    chkSenPrn3(I).CheckState = System.Windows.Forms.CheckState.Checked
                Next I
            Case 3
                For I = 1 To gintLesson
                    ' False converts to 0, which is Unchecked. Each change still fires the per-box
                    ' handler.
                    chkSenPrn3(I).CheckState = False
                Next I
            Case 4
                ' Page p holds slots (p-1)*PagePer+1 to p*PagePer. With PagePer 40, page 2 holds
                ' 41 to 80, and the last page stops at gintLesson.
                For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer   ' (i - 1) \ PagePer + 1 = PageNow
                    If I > gintLesson Then
                        Exit For
                    Else
                        chkSenPrn3(I).Visible = False
                    End If
                Next I
                PageNow = PageNow + 1
                ' Turning past the last page wraps to page 1.
                If PageMax < PageNow Then PageNow = 1
                For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer   ' (i - 1) \ PagePer + 1 = PageNow
                    If I > gintLesson Then
                        Exit For
                    Else
                        chkSenPrn3(I).Visible = True
                    End If
                Next I
                Application.DoEvents()
            Case 5
        End Select
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Starts the list named strForm afresh before its boxes are built: a close without 閉じる
    ''' counts as a cancel, the first page is shown and no subject is counted yet. strMode "NO"
    ''' means the boxes carry no order numbers, unlike the numbered selection lists.
    ''' </summary>
    Private Sub subformat(ByVal strForm As String, ByVal strMode As String)
        If strForm <> Me.Name Then Exit Sub
        closetype = 2
        PageNow = 1
        teaRes = 0
        If strMode = "NO" Then intTjunMax = 0
    End Sub

    ''' <summary>
    ''' Counts in teaRes the subjects that get a box with a name.
    ''' </summary>
    Private Sub subControlSet(ByVal strName As String)
        If Trim(strName) <> "" Then teaRes = teaRes + 1
    End Sub

    Private Sub frmMASKLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim j, i As Integer
        Dim intCount, intCountI, intCountR As Integer
        intTjunMax = 0

        ' Resets the close type, the page and the counters before any box exists.
        Call subformat("frmMASKLessonSEL", "NO")
        Call Me.SuspendLayout()
        ' Fills chkSenPrn3 with the subject boxes. Slot 0 is then pointed at the designer box so
        ' its font and size can serve as the template.
        CntMake.CheckBoxARM(chkSenPrn3, gintLesson)
        _comSenPrn1_5.Visible = False
        chkSenPrn3(0) = _chkSenPrn1_0
        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        Call sComb1LSNSet(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        ' Reads the saved font ratio, defaulting to 10. Only 7, 10 and 13 have a matching radio
        ' button.
        gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", "10"))
        Select Case gintFontRatioL
            Case 7
                _Option4_7.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 13
                _Option4_13.Checked = True
        End Select
        LowPer = 20 + (10 - gintFontRatioL) * 2
        Select Case gintPrnBANGO
            Case 41 'PIX-MH8000/MH900
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4 'フリー
            Case 7 'フリー
            Case 1 '　 ＥＰＳＯＮ　ＧＰ－５　ＧＰ　
                '   ＥＰＳＯＮ　ＧＰ－５００ 　　　ＧP
        End Select
        ' From here on, any runtime error skips only the failing line and sizing goes on.
        On Error Resume Next
        ' Starts from the parent window's width minus 300, scaled by GSngSysFntHRatio.
        Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
        WidthMax = 15 * Me.Width
        If gintLesson > 16 Then
            If LowPer Mod 2 <> 0 Then LowPer = LowPer + LowPer Mod 2
            Me.Width = ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 7000 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 480 / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        ' Columns per page. With WidthMax 19200, ratio 1 and font 10, (19200 - 1668) / 1700 =
        ' 10.3, giving 10 columns and PagePer = 10 * 20 = 200.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        PageNow = 1
        If 15 * Me.Width < WidthMax Then
            PageMax = 1
        Else
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width))
            Me.Top = 0
            Me.Left = 0
        End If
        ' The page count that the paging code relies on. With 45 subjects and PagePer 40: Int(44 /
        ' 40) + 1 = 2.
        PageMax = (Int((gintLesson - 1) / PagePer) + 1)
        ' Keeps the window at least 8300 / GSngSysFntHRatio wide.
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If
        ' Recomputed after the resize so the next-page button sits 200 units inside the right
        ' edge.
        WidthMax = 15 * Me.Width
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = CInt((WidthMax - (15 * _comSenPrn1_4.Width) - 200) / 15)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If
        For i = 1 To gintLesson
            Call subControlSet(Lesson(i).strName)
            If gintLColorFlg = 0 Then
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            ' The slot within the page is s = (i-1) Mod PagePer. Its row is s Mod LowPer, and each
            ' row is 250 * 20 / LowPer high (250 at LowPer 20), below a 1000 top margin.
            chkSenPrn3(i).Top = (250 * (((i - 1) Mod PagePer) Mod LowPer) / LowPer * 20 + 1000) / 15 / GSngSysFntHRatio
            ' The column is Int(s / LowPer). In VB True is -1, so at ratio 7 the divisor is LowPer
            ' - 1 = 25 instead of 26, which spreads the columns wider.
            chkSenPrn3(i).Left = (1700 * Int(((i - 1) Mod PagePer) / LowPer) / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / 15 / GSngSysFntHRatio

            chkSenPrn3(i).Text = Trim(Lesson(i).strName) '//表示する科目名の変更
            ' Only boxes on the current page are shown.
            chkSenPrn3(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Height = 15 * gintFontRatioL / 10
            ' Scales the template font by ratio / 10. A 9-point template gives 11.7 points at
            ' ratio 13.
            chkSenPrn3(i).Font = CFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioL / 10)
            chkSenPrn3(i).Height = 15 * chkSenPrn3(0).Height * gintFontRatioL / 10 / 15
            ' Because True is -1, the subtractions add width: 50 more for any ratio other than 10,
            ' and 300 more in total at ratio 13.
            chkSenPrn3(i).Width = (15 * chkSenPrn3(0).Width * gintFontRatioL / 10 - ((gintFontRatioL <> 10)) * 50 - (gintFontRatioL = 13) * 250) / 15

            ' Long names get a tooltip and a font 2 points smaller, and names of 9 or more
            ' characters lose 1.5 points more.
            If Len(Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Lesson(i).strName))
                chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' The handler is detached while the stored optMASK (1 Checked, 0 Unchecked) is copied
            ' in, so loading does not write back or repaint. Removing it first also keeps it from
            ' being attached twice.
            RemoveHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
            chkSenPrn3(i).CheckState = Lesson(i).optMASK
            AddHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
        Next i

        ' Adds every slot, including the template box already on the form.
        Me.Controls.AddRange(chkSenPrn3)
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Re-runs the load layout after a font ratio change without touching box states or handlers,
    ''' and clamps PageNow into 1..PageMax since the page count may shrink.
    ''' </summary>
    Private Sub frmMASKLessonSEL_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim intCount, intCountI, intCountR As Integer
        On Error Resume Next

        Me.SuspendLayout()
        Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
        WidthMax = 15 * Me.Width
        If gintLesson > 16 Then
            Me.Width = ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = (7000) / 15 / GSngSysFntHRatio
        Else
            Me.Width = (480) / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        If 15 * Me.Width < WidthMax Then
            PageMax = 1
        Else
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width))
            Me.Top = 0
            Me.Left = 0

        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        PageMax = (Int((gintLesson - 1) / PagePer) + 1)
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1

        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = CInt((WidthMax - (15 * _comSenPrn1_4.Width) - 200) / 15)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If
        ' A hidden form gets only the window size and paging recomputed; the boxes are left as
        ' they are.
        If Me.Visible = False Then
            Me.ResumeLayout(True)
            Exit Sub
        End If

        For i = 1 To gintLesson

            If gintLColorFlg = 0 Then
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            chkSenPrn3(i).Top = (250 * (((i - 1) Mod PagePer) Mod LowPer) / LowPer * 20 + 1000) / 15 / GSngSysFntHRatio
            chkSenPrn3(i).Left = (1700 * Int(((i - 1) Mod PagePer) / LowPer) / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / 15 / GSngSysFntHRatio

            chkSenPrn3(i).Text = Trim(Lesson(i).strName) '//表示する科目名の変更
            chkSenPrn3(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Height = 15 * gintFontRatioL / 10
            chkSenPrn3(i).Font = CFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioL / 10)
            chkSenPrn3(i).Height = 15 * chkSenPrn3(0).Height * gintFontRatioL / 10 / 15
            chkSenPrn3(i).Width = (15 * chkSenPrn3(0).Width * gintFontRatioL / 10 - ((gintFontRatioL <> 10)) * 50 - (gintFontRatioL = 13) * 250) / 15

            If Len(Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Lesson(i).strName))
                chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
                End If
            End If
        Next i
        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' Runs for every kind of close, so the tick state of each subject always ends up in optMASK,
    ''' whatever closetype says.
    ''' </summary>
    Private Sub frmMASKLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim j, i As Integer
        Dim intFLGJun As Integer = 0
        For i = 1 To gintLesson
            If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                Lesson(i).optMASK = 1 'チェックあり
                intFLGJun = intFLGJun + 1
            Else
                Lesson(i).optMASK = 0 'チェックなし
            End If

        Next
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        ' Each radio's Tag is its ratio (7, 10 or 13). The radio being unchecked also raises this
        ' event but is skipped by the Checked test.
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        If eventSender.Checked Then
            gintFontRatioL = Index
            ' Saved so the next opening starts at this ratio.
            SaveSetting("nordaLixT", "SIZE", "FontRatioL", CStr(gintFontRatioL))
            LowPer = 20 + (10 - gintFontRatioL) * 2
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width))
            ' Lays the boxes out again using the new LowPer.
            frmMASKLessonSEL_Paint(Me)
        End If
    End Sub
    Private Sub frmMASKLessonSEL_FormClosed(ByVal sender As Object, ByVal e As Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, the template in slot 0 included.
        Array.ForEach(chkSenPrn3, Sub(cBx) cBx.Dispose())
    End Sub
End Class
