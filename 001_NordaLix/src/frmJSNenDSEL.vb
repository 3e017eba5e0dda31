''' <summary>
''' Lets the user pick grades whose lessons should be deleted, then removes those lessons from the
''' shared JUGYO and Sentaku tables when the form closes. Load builds 19 grade check boxes in two
''' columns. It enables only grades that own a regular lesson's class or an elective's class entry,
''' found by matching the class's strZoku1 against gstrNEN. The buttons set closetype and close the
''' form. FormClosing reads closetype to decide whether to cancel, just re-enable mdi2019, or
''' delete. Deletion compacts both tables in place, renumbers intNum, then calls sJSSETALL and
''' sfrmPaintALL.
''' </summary>
Friend Class frmJSNenDSEL
	Inherits System.Windows.Forms.Form
	Public chkSenPrn1 As System.Windows.Forms.CheckBox()
	Public comSenPrn1 As System.Windows.Forms.Button()
	''' <summary>
	''' Close mode read by FormClosing: 1 deletes the checked grades, 2 closes with no change, -1
	''' cancels the next close attempt once and then resets to 2.
	''' </summary>
	Dim closetype As Integer = 2 ''フォームの閉じ方指定
	Dim WidthMax As Integer '幅を表すtwip
	Dim PageNow As Integer '現在選択されている選択画面番号（ページ)
	Dim PageLow As Integer '最小選択ページ番号
	Dim PageMax As Integer '最大選択ページ数
	''' <summary>
	''' Used as the modulus in the check box layout; at 20 it exceeds the 19 boxes, so the layout
	''' never wraps them.
	''' </summary>
	Dim PagePer As Integer '１画面辺り表示する数
	Dim teaRes As Integer
	Dim intTjunMax As Integer
	''' <summary>
	''' Per-grade check flags, indexed 1 to 19 like the check boxes: written from the boxes in
	''' FormClosing and loaded back into them in Load; index 0 is not used.
	''' </summary>
	Dim intSenNen(19) As tprnTBL
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click
        Dim Index As Integer
        ' Dispatches on the sender's Tag: 0 confirms deletion, 1 asks whether to quit, 2 checks
        ' every enabled grade, 3 clears all grades.
        Select Case CInt(eventSender.Tag)
            Case 0
                Dim Selcnt As Integer
                For Index = 1 To 19
                    If chkSenPrn1(Index).CheckState = CheckState.Checked Then Selcnt = Selcnt + 1
                Next
                ' Confirming with nothing checked keeps the form open, so the deletion path is
                ' only reached from here with at least one grade.
                If Selcnt = 0 Then
                    MsgBox("何も選択されていません。削除対象の学年のチェックボックスをクリックして選択してください。", 0, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1 '削除する学年が決定された
                Me.Close()
            Case 1
                Select Case MsgBox("授業の削除を終わりますか", MsgBoxStyle.YesNo, "授業の削除")
                    Case MsgBoxResult.Yes, MsgBoxResult.OK
                        closetype = 2 '何もせず終了
                        Me.Close()
                    Case MsgBoxResult.No, MsgBoxResult.Cancel
                        ' The form stays open; with closetype at -1, the next close attempt, such
                        ' as the title bar button, is canceled once by FormClosing and closetype
                        ' returns to 2.
                        closetype = -1 '取消
                End Select
            Case 2
                For Index = 1 To 19
                    ' Disabled grades have no deletable lessons, so they are left unchecked.
                    If chkSenPrn1(Index).Enabled Then chkSenPrn1(Index).CheckState = CheckState.Checked
                Next
            Case 3
                For Index = 1 To 19
                    chkSenPrn1(Index).CheckState = CheckState.Unchecked
                Next
        End Select

        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub frmJSNenDSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ReDim chkSenPrn1(-1)
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3}
        ' From here any runtime error skips to the next statement, so a failing layout or scan
        ' step is passed over instead of aborting the load.
        On Error Resume Next
        Me.Width = 6667
        ' Both sides are in twips (15 per pixel); the width is held 300 twips under the MDI
        ' parent's.
        If 15 * Me.Width > 15 * mdi2019.Width Then
            Me.Width = CInt((15 * mdi2019.Width - 300) / 15)
        End If
        WidthMax = 15 * Me.Width
        CntMake.CheckBoxARM(chkSenPrn1, 19)
        ' Slot 0 is taken by the designer's box and hidden; only indices 1 to 19 stand for grades.
        chkSenPrn1(0) = _chkSenPrn1_0
        chkSenPrn1(0).Visible = False
        ' Width grows by 1600 twips per 20 teachers: gintTeach 45 gives Int(2.25)+1 = 3, so
        ' 3*1600+1668 = 6468 twips, about 431 pixels, before the font-ratio minimum below.
        Me.Width = CInt(((Int(gintTeach / 20) + 1) * 1600 + 1668) / 15)
        Me.Height = 440
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
        End If

        PageMax = 1
        PagePer = 20
        WidthMax = 15 * Me.Width
        PageNow = 1
        For Index As Integer = 1 To 19
            ' Boxes fill ten rows of 250 twips, then a second column: Index 12 gives row (11 Mod
            ' 10)+1 = 2, Top 2*250+500 = 1000 twips, and column Int(11/10)+1 = 2, Left 2*1700-1000
            ' = 2400 twips, both divided by the font ratio.
            chkSenPrn1(Index).Top = CInt((Int(((Index - 1) Mod PagePer Mod 10) + 1) * 250 + 500) / 15 / GSngSysFntHRatio)
            chkSenPrn1(Index).Left = CInt(((Int(((Index - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio)
            chkSenPrn1(Index).Text = Trim(gstrNEN(Index))
            chkSenPrn1(Index).Visible = True
            ' Every grade starts disabled; the two scans below enable only grades that own at
            ' least one lesson.
            chkSenPrn1(Index).Enabled = False
            chkSenPrn1(Index).TabIndex = Index
            chkSenPrn1(Index).Height = CInt(200 / 15)
            ' Restores the flag stored for this grade; 1 shows as checked, 0 as unchecked.
            chkSenPrn1(Index).CheckState = intSenNen(Index).FLG
        Next
        For intSen As Integer = 1 To gintJyugyo
            ' A class index of 0 or beyond gintClass is skipped; otherwise the first grade whose
            ' trimmed name equals the class's strZoku1 is enabled.
            If JUGYO(intSen).CRLT.intC > 0 Then
                '学級指定を受けているか
                Dim intCL As Integer = JUGYO(intSen).CRLT.intC
                If intCL > 0 And intCL <= gintClass Then
                    '当クラスは存在するか
                    For intCL2 As Integer = 1 To 19
                        '学年判定
                        If Trim(Class_Renamed(intCL).strZoku1) = Trim(gstrNEN(intCL2)) Then
                            chkSenPrn1(intCL2).Enabled = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        '選択授業を走査
        For intSen As Integer = 1 To gintSJyugyo
            If Sentaku(intSen).intCRLTMAX > 0 Then
                ' Each class entry of an elective counts separately, so one elective can enable
                ' several grades.
                For intLoop As Integer = 1 To Sentaku(intSen).intCRLTMAX
                    If Sentaku(intSen).CRLT(intLoop).intC > 0 Then
                        '学級指定を受けているか
                        Dim intCL As Integer = Sentaku(intSen).CRLT(intLoop).intC
                        If intCL > 0 And intCL <= gintClass Then
                            '当クラスは存在するか
                            For intCL2 As Integer = 1 To 19
                                '学年判定
                                If Trim(Class_Renamed(intCL).strZoku1) = Trim(gstrNEN(intCL2)) Then
                                    chkSenPrn1(intCL2).Enabled = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
        ' intRes stays 1 only if no grade was enabled; the form then closes at once with closetype
        ' still 2, so nothing is deleted.
        Dim intRes As Integer = 1
        For Index As Integer = 1 To 19
            If chkSenPrn1(Index).Enabled Then
                intRes = 0
                Exit For
            End If
        Next
        If intRes = 1 Then
            MsgBox("削除の対象とできる学年の指定が見つかりません。クラスの学年指定を行ってください", MsgBoxStyle.Information, "学年指定のエラー")
            Me.Close()
        End If
        Me.Controls.AddRange(Me.chkSenPrn1)
    End Sub
    Private Sub frmJSNenDSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Set by answering No to the quit prompt: cancel this close and fall back to the default
        ' mode.
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        Dim intRes As Integer = 1
        For Index As Integer = 1 To 19
            If chkSenPrn1(Index).Enabled Then
                intRes = 0
                Exit For
            End If
        Next
        If intRes = 1 Then
            mdi2019.Enabled = True
        End If
        Dim chkCnt As Integer = 0
        ' Check states are saved into intSenNen before any branch, so they are kept even when the
        ' close is then canceled.
        For Index As Integer = 1 To 19
            If chkSenPrn1(Index).CheckState = CheckState.Checked Then
                intSenNen(Index).FLG = 1
                chkCnt = chkCnt + 1
            Else
                intSenNen(Index).FLG = 0
            End If
        Next
        If closetype = 2 Then
            mdi2019.Enabled = True
        Else
            If chkCnt = 0 Then
                MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", 0, "対象を選択してください")
                eventArgs.Cancel = True
                closetype = 2
                Exit Sub
            End If

            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            ' Called before JUGYO and Sentaku are modified.
            sItteJ(0)
            sItteS(0)
            '削除後授業を選択情報にシフト
            Dim intBuffer As Integer = gintJyugyo '一時的に総数用変数から他へシフト
            ' Walking from the end means each deletion only shifts entries at higher, already
            ' visited indices. Example: with 5 lessons and 4 and 2 deleted, step 4 copies 5 into 4
            ' (count 4), step 2 copies 3 into 2 and 4 into 3, leaving 3 lessons.
            For intSen As Integer = gintJyugyo To 1 Step -1
                'クラス指定を走査
                If JUGYO(intSen).CRLT.intC > 0 Then
                    Dim intCL As Integer = JUGYO(intSen).CRLT.intC
                    If intCL > 0 And intCL <= gintClass Then
                        '当クラスは存在するか
                        For intCL2 As Integer = 1 To 19
                            If Trim(Class_Renamed(intCL).strZoku1) = Trim(gstrNEN(intCL2)) And chkSenPrn1(intCL2).CheckState = CheckState.Checked Then
                                intBuffer = intBuffer - 1
                                For intCL3 As Integer = intSen To intBuffer
                                    JUGYO(intCL3) = tJYUGYOClones(JUGYO(intCL3 + 1))
                                Next
                                ' One matching grade is enough to delete the lesson, so the grade
                                ' scan stops.
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            gintJyugyo = intBuffer
            ' intNum is rewritten so it again equals each lesson's position after compaction.
            For intCL As Integer = 1 To gintJyugyo
                JUGYO(intCL).intNum = intCL
            Next
            Dim intBuffer2 As Integer '選択科目用のカウンター変数

            intBuffer = gintSJyugyo
            For intSen As Integer = gintSJyugyo To 1 Step -1
                If Sentaku(intSen).intCRLTMAX > 0 Then
                    intBuffer2 = Sentaku(intSen).intCRLTMAX
                    ' Class entries inside an elective are compacted the same backward way, with
                    ' intBuffer2 as that elective's running count.
                    For intLoop As Integer = Sentaku(intSen).intCRLTMAX To 1 Step -1
                        'クラス指定を走査
                        If Sentaku(intSen).CRLT(intLoop).intC > 0 Then
                            Dim intCL As Integer = Sentaku(intSen).CRLT(intLoop).intC
                            If intCL > 0 And intCL <= gintClass Then
                                '当クラスは存在するか
                                For intCL2 As Integer = 1 To 19
                                    If Trim(Class_Renamed(intCL).strZoku1) = Trim(gstrNEN(intCL2)) And chkSenPrn1(intCL2).CheckState = CheckState.Checked Then
                                        intBuffer2 = intBuffer2 - 1
                                        ' Clearing intC matters when the removed entry is the last
                                        ' one: the shift loop is then empty and this slot is left
                                        ' holding 0.
                                        Sentaku(intSen).CRLT(intLoop).intC = 0
                                        For intCL3 As Integer = intLoop To intBuffer2
                                            Sentaku(intSen).CRLT(intCL3) = Sentaku(intSen).CRLT(intCL3 + 1).Clones
                                        Next
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                    Sentaku(intSen).intCRLTMAX = intBuffer2
                    ' An elective with no class entries left is removed: its slot is first set to
                    ' a copy of element 0, which stays there if it was the last elective and is
                    ' otherwise overwritten by the shift.
                    If Sentaku(intSen).intCRLTMAX = 0 Then
                        intBuffer = intBuffer - 1
                        Sentaku(intSen) = Sentaku(0).Clones
                        For intCL3 As Integer = intSen To intBuffer
                            Sentaku(intCL3) = Sentaku(intCL3 + 1).Clones
                        Next
                    End If
                End If
            Next
            gintSJyugyo = intBuffer
            For intCL As Integer = 1 To gintSJyugyo
                Sentaku(intCL).intNum = intCL 'シフト終了
            Next
            sJSSETALL(False) '授業情報の追加された情報を作成
            sfrmPaintALL() 'メイン画面更新
        End If
        ' Runs on every close path that is not canceled, including the no-change one.
        mdi2019.Enabled = True
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub frmJSNenDSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every box in the array, slot 0 included.
        Array.ForEach(Of CheckBox)(Me.chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
End Class
