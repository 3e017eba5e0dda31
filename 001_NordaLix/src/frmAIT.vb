' Runs a dialog for choosing teachers. Load builds one checkbox per teacher in columns of 20 and
' splits them into pages when they do not fit the width of the parent form. Each box starts
' unchecked or checked from the gintSELTeach flags, and is enabled only when subLblTeach finds
' that teacher in a class record. The combo boxes and buttons check teachers in bulk or change the
' page. On close, closetype decides whether the checked states and their count are written back to
' gintSELTeach. sFin keeps the combo handlers idle until Load has finished.
Option Compare Text
Option Strict Off
Option Explicit On

#Region "コードの要約"
'処理概要：担当者選択画面をセットする
#End Region

Friend Class frmAIT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FormClosing reads this value. It is 1 only after the OK button passes its check. Every other
    ''' close, including the window's close box, keeps the default 2 and is treated as a cancel.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Widths here are in twips, which is 15 times the pixel value. PagePer is the number of
    ''' columns per page times 20 rows. PageNow counts from 1.
    ''' </summary>
    Dim WidthMax, PageNow, PageLow, PageMax, PagePer As Integer
    Dim teaRes As Integer
    Public chkSenPrn1() As CheckBox

    ''' <summary>
    ''' This stays False while Load sets SelectedIndex on the combos, so those assignments do not
    ''' open the confirmation dialog.
    ''' </summary>
    Dim sFin As Boolean = False

#Region "自動作成分"
    ''' <summary>
    ''' A teacher is enabled when a regular class (JUGYO) or any CRLT entry of a selection class
    ''' (Sentaku) has intT equal to that teacher's index. Teachers with no classes keep the disabled
    ''' state set in Load.
    ''' </summary>
    Private Sub subLblTeach()
        Dim intLp2, intLp3, intLp4 As Integer

        For intLp2 = 1 To gintTeach
            For intLp3 = 1 To gintJyugyo
                If JUGYO(intLp3).CRLT.intT = intLp2 Then
                    chkSenPrn1(JUGYO(intLp3).CRLT.intT).Enabled = True
                End If
            Next intLp3
            For intLp3 = 1 To gintSJyugyo
                For intLp4 = 1 To Sentaku(intLp3).intCRLTMAX
                    If Sentaku(intLp3).CRLT(intLp4).intT = intLp2 Then
                        chkSenPrn1(Sentaku(intLp3).CRLT(intLp4).intT).Enabled = True
                    End If
                Next intLp4
            Next intLp3
        Next intLp2
    End Sub
    ''' <summary>
    ''' This handler is attached by hand in Load rather than with Handles. The sender's Tag is used
    ''' as the teacher index.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer
        Index = eventSender.Tag
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintSELTeach(Index).FLG = 1
        Else
            prin.gintSELTeach(Index).FLG = 0
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Checks every teacher whose strZoku2 contains the chosen item. It only ever adds checks. It
    ''' sets CheckState without looking at Enabled, so disabled boxes can also become checked.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged

        If sFin = False Then Exit Sub
        If Combo1.Enabled = False Then Exit Sub

        Dim intLp As Integer
        Dim msg As String
        Dim MsgS As MsgBoxStyle
        Dim MsgR As MsgBoxResult
        Dim intRet As Integer
        MsgS = MsgBoxStyle.OkCancel
        intRet = 2
        ' Indexes 0 and 1 do nothing. Index 1 is the prompt item inserted in Load.
        If Combo1.SelectedIndex > 1 Then
            msg = FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します"
            MsgR = MsgBox(msg, MsgS, "科(ｺﾒﾝﾄ)指定")
            Select Case MsgR
                Case MsgBoxResult.Ok
                    intRet = 0
                    For intLp = 1 To gintTeach
                        ' InStr matches a substring, and it ignores case because of Option Compare
                        ' Text. An item such as "1" therefore also matches "12".
                        If InStr(1, Teach(intLp).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex))) > 0 Then
                            chkSenPrn1(intLp).CheckState = System.Windows.Forms.CheckState.Checked
                            intRet = 1
                        End If
                    Next
                Case MsgBoxResult.Cancel
                    '取りやめた
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as Combo1, but matches against strZoku1.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If sFin = False Then Exit Sub
        Dim intLp As Integer
        Dim msg As String
        Dim MsgS As MsgBoxStyle
        Dim MsgR As MsgBoxResult
        MsgS = MsgBoxStyle.OkCancel
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            msg = FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します"
            MsgR = MsgBox(msg, MsgS, "学年指定")
            Select Case MsgR
                Case MsgBoxResult.Ok
                    For intLp = 1 To gintTeach
                        If InStr(1, Teach(intLp).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
                            chkSenPrn1(intLp).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next
                Case MsgBoxResult.Cancel
                    '取りやめた
            End Select
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call MainAndSub.subHELPOpen("html/050711v4.htm")
    End Sub
    ''' <summary>
    ''' Each button's Tag selects the action. 0 accepts if at least one box is checked, 1 cancels, 2
    ''' checks all enabled boxes, 3 unchecks every box, and 4 moves to the next page. Tag 5 has no
    ''' case, so it only pumps messages.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click

        Dim Index, intRet As Integer
        Dim intLp2 As Integer

        Index = eventSender.Tag
        Select Case Index
            Case 0
                intRet = 0
                For intLp2 = 1 To gintTeach
                    If chkSenPrn1(intLp2).CheckState = System.Windows.Forms.CheckState.Checked Then
                        intRet = 1
                    End If
                Next intLp2
                If intRet = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "先生を指定しないときは、全先生にチェックをつけてください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                    Exit Sub
                Else

                    Me.closetype = 1
                    Me.Close()
                End If

            Case 1
                Me.closetype = 2
                Me.Close()
            Case 2
                For intLp2 = 1 To gintTeach
                    If chkSenPrn1(intLp2).Enabled Then
                        chkSenPrn1(intLp2).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next intLp2
            Case 3
                For intLp2 = 1 To gintTeach
                    chkSenPrn1(intLp2).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next intLp2
            Case 4
                ' Hides the current page's range. For example, with PagePer 60 and PageNow 2 it
                ' hides boxes 61 to 120, stopping at gintTeach.
                For intLp2 = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intLp2 > gintTeach Then Exit For
                    chkSenPrn1(intLp2).Visible = False
                Next intLp2

                PageNow = PageNow + 1
                ' After the last page the view wraps back to page 1.
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For intLp2 = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intLp2 > gintTeach Then Exit For
                    chkSenPrn1(intLp2).Visible = True
                Next intLp2
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub frmAIT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'コントロール追加
        ReDim Preserve gintSELTeach(gintTeach)
        _comSenPrn1_5.Visible = False
        CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
        ' Each combo is disabled while it is filled. The prompt is inserted at index 1 and
        ' selected so the combo shows it first.
        Combo2.Enabled = False
        Dim intLp As Integer
        MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Combo1.Enabled = False
        MainAndSub.sComb1Set(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True

        ' Only value 41 changes the layout. It moves Command1 and shows button 5.
        Select Case (gintPrnBANGO)
            Case 41 '現住所変更
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        '画面の大きさ設定関連
        On Error Resume Next
        Me.Width = (15 * My.Forms.mdi2019.Width - 300 / GSngSysFntHRatio) / 15
        WidthMax = 15 * Me.Width

        If gintTeach > 16 Then
            ' Allows one 1600-twip column per 20 teachers, plus a 1668-twip margin. For example,
            ' 45 teachers gives Int(2.25)+1 = 3 columns, so 3*1600+1668 = 6468 twips.
            Me.Width = ((Int(gintTeach / 20) + 1) * 1600 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 440000 / 1000 / GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / GSngSysFntHRatio
            Me.Height = 3700 / 15 / GSngSysFntHRatio
        End If

        If 15 * Me.Width < 8000 / GSngSysFntHRatio Then
            Me.Width = 8000 / 15 / GSngSysFntHRatio
            WidthMax = 15 * Me.Width
        End If


        If 15 * Me.Width >= WidthMax Then
            ' When the form is wider than the parent, it is clamped to the whole columns that fit,
            ' plus 800, and moved to the top left. The PageMax set here is replaced a few lines
            ' later.
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1600 + 1668 + 800) / 15 / GSngSysFntHRatio
            PageMax = Int((((Int(gintTeach / 20) + 1) * 1600 + 1668)) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width

        ' With WidthMax 8300 and a ratio of 1, this gives Int(6632/1700)+1 = 4 columns, so PagePer
        ' is 80. For 100 teachers PageMax is then Int(99/80)+1 = 2.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageMax = Int((gintTeach - 1) / PagePer) + 1

        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (WidthMax - 200 - 15 * _comSenPrn1_4.Width) / 15
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If


        '初期値を設定
        For intLp = 1 To gintTeach

            ' Every box starts disabled. subLblTeach enables the ones that have classes.
            chkSenPrn1(intLp).Enabled = False

            If gintTColorFlg = 0 Then
                chkSenPrn1(intLp).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(intLp).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(intLp).lngColor)
            End If

            ' The row is the position within the page mod 20, and the column is that position
            ' divided by 20. For example, intLp 25 with PagePer 80 gives row 5, top 1750 twips,
            ' column 2 and left 2400 twips, before dividing by 15 and the ratio.
            chkSenPrn1(intLp).Top = (((intLp - 1) Mod (PagePer) Mod 20 + 1) * 250 + 500) / 15 / GSngSysFntHRatio
            chkSenPrn1(intLp).Left = ((Int((intLp - 1) Mod (PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
            chkSenPrn1(intLp).Text = Trim(Teach(intLp).strName)

            ' Only the boxes on page 1 start out visible.
            chkSenPrn1(intLp).Visible = Int((intLp - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(intLp).TabIndex = intLp
            chkSenPrn1(intLp).Height = 15
            ' Names of 6 or more characters are 2 points smaller. Names of 9 or more characters
            ' lose a further 1.5 points.
            If Len(Trim(Teach(intLp).strName)) >= 6 Then
                chkSenPrn1(intLp).Font = FandS.NFontSize(chkSenPrn1(intLp).Font, chkSenPrn1(intLp).Font.SizeInPoints() - 2)
                If Len(Trim(Teach(intLp).strName)) >= 9 Then
                    chkSenPrn1(intLp).Font = FandS.NFontSize(chkSenPrn1(intLp).Font, chkSenPrn1(intLp).Font.SizeInPoints() - 1.5)
                End If
            End If
            ' The handler is detached while the stored FLG (0 or 1) is applied, so presetting does
            ' not run it. Removing it first also stops it from being attached twice.
            RemoveHandler chkSenPrn1(intLp).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
            chkSenPrn1(intLp).CheckState = gintSELTeach(intLp).FLG
            AddHandler chkSenPrn1(intLp).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
        Next intLp

        Me.Controls.AddRange(chkSenPrn1)

        Call subLblTeach()

        ' The combo handlers start to respond from this point on.
        sFin = True
    End Sub

    Private Sub frmAIT_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim intLp, iNum As Integer

        ' A cancel leaves the flags unchanged and sets the count in element 0 to zero.
        If closetype = 2 Then
            gintSELTeach(0).iNum = 0
        Else
            iNum = 0
            For intLp = 1 To gintTeach
                If chkSenPrn1(intLp).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintSELTeach(intLp).FLG = 1
                    iNum = iNum + 1
                    ' The count is stored only while there are checked boxes. The OK path always
                    ' has at least one, so element 0 ends up holding the total.
                    gintSELTeach(0).iNum = iNum
                Else
                    gintSELTeach(intLp).FLG = 0
                End If
            Next intLp
        End If
    End Sub
    '画面が閉じた後処理
    Private Sub frmAIT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The checkboxes were created at run time, so they are disposed here once the form has
        ' closed.
        Array.ForEach(chkSenPrn1, Sub(cBox) cBox.Dispose())
    End Sub
#End Region

End Class
