' Handles in-grid editing of grdSJyu rows for the entry Sentaku(SNo). comboC and comboL edit the
' class and lesson of row JNO, ComboN sets how many JYU slots the entry has, and the grdSJyu_*
' routines resize and reset the grid. Grid row indices are used directly as CRLT indices, so row
' JNO shows Sentaku(SNo).CRLT(JNO). When a value changes, comboC_Leave and ComboL_Leave first bump
' TesuCNT and ItteCount, set gintUpdateFlg and call sItteS, and only then alter Sentaku(SNo). They
' normally finish by blanking column 0 and repainting the form. SentakuCHG and SentakuCHG2 fill
' ComboS so that each list index equals its Sentaku index.
Partial Class frmSJyugyo
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the teacher and class of row JJ in the label pairs. Each name label turns red (OLE
    ''' &amp;HFF is red in BGR order) when its check function returns a positive value, and
    ''' otherwise goes back to a system text color.
    ''' </summary>
    Sub subSJCount(ByRef JJ As Integer)
        Dim i As Integer
        Dim T As Integer
        Dim cNOINROOM As Integer
        Dim tTsub As Integer
        Dim x As Integer
        Dim y As Integer
        Dim tNo As Integer
        Dim cTsub As Integer
        Dim cx As Integer
        Dim cy As Integer
        Dim cNo As Integer

        i = Sentaku(SNo).CRLT(JJ).intC
        T = Sentaku(SNo).CRLT(JJ).intT
        cNOINROOM = Sentaku(SNo).JYU.numMAX

        If fTJcheck(T, x, tTsub, y, tNo) > 0 Then
            _lblT_0.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            _lblT_0.ForeColor = ColorTranslator.FromOle(&H80000012)
        End If
        ' A name is shown only for a teacher index from 1 to gintTeach, so 0 or an out-of-range
        ' value leaves the label blank.
        If T <= gintTeach And T > 0 Then
            _lblT_0.Text = Trim(Teach(T).strName) & "先生の授業"
        Else
            _lblT_0.Text = ""
        End If

        ' Str pads non-negative numbers with a leading space, so tTsub=3 and y=5 display as " 3 /
        ' 5".
        _lblT_1.Text = Str(tTsub) & " / " & Str(y)

        If fCJcheck(i, cx, cTsub, cy, cNo) > 0 Then
            _lblC_0.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            _lblC_0.ForeColor = ColorTranslator.FromOle(&H80000012)
        End If

        ' As with teachers, only class indices from 1 to gintClass get a name.
        If i <= gintClass And i > 0 Then
            _lblC_0.Text = Trim(Class_Renamed(i).strName) & " の授業"
        Else
            _lblC_0.Text = ""
        End If

        _lblC_1.Text = Str(cTsub) & " / " & Str(cy)

    End Sub

    Sub grdSJyu_INS()

        Dim i As Integer
        Dim DNO As Integer
        Dim KNO As Integer
        Dim CHRMAX As Integer

        ' sOutKakutei2 is called only for JYU slots whose intDnum and intHnum are both positive;
        ' unplaced slots are skipped.
        If Sentaku(SNo).JYU.numMAX > 0 Then

            CHRMAX = Sentaku(SNo).JYU.numMAX

            i = 1
            Do While i <= CHRMAX

                DNO = Sentaku(SNo).JYU.intDnum(i)
                KNO = Sentaku(SNo).JYU.intHnum(i)

                If DNO > 0 And KNO > 0 Then
                    sOutKakutei2(2, SNo, i, 0, DNO, KNO)
                End If

                i = i + 1
            Loop

        End If

        ' Adds one row per CRLT entry plus row 0 and one spare row at the end, capped at 51. For
        ' example, intCRLTMAX=10 gives 12 rows, while both 49 and 60 give 51.
        If Sentaku(SNo).intCRLTMAX < 50 Then
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        Else
            grdSJyu.RowCount = 51
        End If

        ' Column 0 is blanked from row 1 onward; row 0 is left as it is.
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

    End Sub

    Sub grdSJyu_DEL()
        Dim i As Integer
        Dim DNO As Integer
        Dim KNO As Integer
        Dim CHRMAX As Integer

        ' The grid stays hidden while its rows are rebuilt and is shown again at the end.
        grdSJyu.Visible = False

        If Sentaku(SNo).JYU.numMAX > 0 Then

            CHRMAX = Sentaku(SNo).JYU.numMAX

            i = 1
            Do While i <= CHRMAX

                DNO = Sentaku(SNo).JYU.intDnum(i)
                KNO = Sentaku(SNo).JYU.intHnum(i)

                If DNO > 0 And KNO > 0 Then
                    sOutKakutei2(2, SNo, i, 0, DNO, KNO)
                End If

                i = i + 1
            Loop

        End If

        ' Setting RowCount to 1 first drops every existing row. Unlike grdSJyu_INS, no 51-row
        ' limit is applied, and with SNo of 0 just one row remains.
        grdSJyu.RowCount = 1

        If SNo > 0 Then
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        End If

        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

        grdSJyu.Visible = True

    End Sub

    ''' <summary>
    ''' Same resize and column-0 reset as grdSJyu_DEL, but without the sOutKakutei2 pass.
    ''' </summary>
    Sub grdSJyu_ALL()

        Dim i As Integer

        grdSJyu.RowCount = 1

        If SNo > 0 Then
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        End If

        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

    End Sub

    ''' <summary>
    ''' Runs the sOutKakutei2 pass and the column-0 reset but leaves the row count unchanged.
    ''' </summary>
    Sub grdSJyu_PASTE()
        Dim i As Integer
        Dim DNO As Integer
        Dim KNO As Integer
        Dim CHRMAX As Integer


        If Sentaku(SNo).JYU.numMAX > 0 Then

            CHRMAX = Sentaku(SNo).JYU.numMAX

            i = 1
            Do While i <= CHRMAX

                DNO = Sentaku(SNo).JYU.intDnum(i)
                KNO = Sentaku(SNo).JYU.intHnum(i)

                If DNO > 0 And KNO > 0 Then
                    sOutKakutei2(2, SNo, i, 0, DNO, KNO)
                End If

                i = i + 1
            Loop

        End If


        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

    End Sub

    Sub SentakuCHG()
        Dim i As Integer

        ' Any runtime error in this routine is ignored and cleared at the end.
        On Error Resume Next

        ComboS.Enabled = False
        ComboS.Items.Clear()
        ' The blank item at index 0 shifts the names so that list index i matches Sentaku(i).
        ComboS.Items.Insert(0, "")
        For i = 1 To gintSJyugyo
            ComboS.Items.Insert(i, Trim(Sentaku(i).strName))
        Next

        ' Clamps SNo to the last entry, for example after entries were removed.
        If SNo > gintSJyugyo Then
            SNo = gintSJyugyo

            ' The selection is pushed into ComboS only when grdSJyu.CausedByMouse is not set.
            If Not grdSJyu.CausedByMouse Then
                ComboS.SelectedIndex = SNo
            End If

        Else

            If Not grdSJyu.CausedByMouse Then
                ComboS.SelectedIndex = SNo
            End If

        End If

        ' ComboZ always receives the same fixed list: a blank at index 0 and fourteen labels at
        ' indices 1 to 14.
        ComboZ.Enabled = False
        ComboZ.Items.Clear()
        ComboZ.Items.Insert(0, "")
        ComboZ.Items.Insert(1, "同時展開")
        ComboZ.Items.Insert(2, "男女別展開")
        ComboZ.Items.Insert(3, "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)")
        ComboZ.Items.Insert(4, "少人数指導")
        ComboZ.Items.Insert(5, "習熟度別")
        ComboZ.Items.Insert(6, "選択")
        ComboZ.Items.Insert(7, "合同")
        ComboZ.Items.Insert(8, "総合")
        ComboZ.Items.Insert(9, "実習")
        ComboZ.Items.Insert(10, "抱き合わせ")
        ComboZ.Items.Insert(11, "会議")
        ComboZ.Items.Insert(12, "研修")
        ComboZ.Items.Insert(13, "行事")
        ComboZ.Items.Insert(14, "その他")
        ComboS.Visible = True
        ComboZ.Visible = True

        ComboS.Enabled = True
        ComboZ.Enabled = True
        Err.Clear()

    End Sub

    Sub SentakuCHG2()
        Dim i As Integer

        On Error Resume Next

        ComboS.Enabled = False
        ComboS.Items.Clear()
        ComboS.Items.Insert(0, "")

        For i = 1 To gintSJyugyo
            ComboS.Items.Insert(i, Trim(Sentaku(i).strName))
        Next


        ' Defaults SNo to the first entry only when more than one entry exists, so with exactly
        ' one entry SNo stays 0 and the blank item is selected.
        If SNo <= 0 Then
            If gintSJyugyo > 1 Then
                If Sentaku.Length > 1 Then
                    If ComboS.Items.Count > 1 Then
                        SNo = 1
                    End If
                End If
            End If
        End If

        ' Unlike SentakuCHG, this selects SNo without checking grdSJyu.CausedByMouse.
        If SNo > gintSJyugyo Then
            SNo = gintSJyugyo
            ComboS.SelectedIndex = SNo
        Else
            ComboS.SelectedIndex = SNo
        End If

        ComboS.Visible = True
        ComboS.Enabled = True
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Enter commits through comboC_Leave, while Escape first puts back the stored class so that
    ''' comboC_Leave sees no change and only hides the combo. Both keys mark the event handled.
    ''' </summary>
    Private Sub comboC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboC.KeyUp
        Dim KeyCode As Short = eventArgs.KeyValue
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode

            Case 13
                KeyCode = 0
                comboC_Leave(comboC, New System.EventArgs())
            Case 27
                comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
                KeyCode = 0
                comboC_Leave(comboC, New System.EventArgs())
        End Select

        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub comboC_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
        Dim i As Integer
        Dim MAEROW As Integer
        Dim KeepNO As Integer
        Dim ROOMNO As Integer
        Dim SRT As Integer
        Dim END_Renamed As Integer
        Dim T As Integer
        Dim tsub As Integer
        Dim JTIGIJI As String
        Dim MAX As Integer

        ' Edits are ignored until sFin is True, and the combo is then not even hidden.
        If sFin = False Then
            Exit Sub
        End If

        On Error Resume Next

        ' A change counts only if the selection differs from the stored class and is not -1.
        If comboC.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intC And comboC.SelectedIndex >= 0 Then

            TesuCNT += 1
            ItteCount += 1

            ' The counters, update flag and sItteS are handled before any field of Sentaku(SNo)
            ' changes.
            gintUpdateFlg = 1
            sItteS(SNo)

            KeepNO = Sentaku(SNo).CRLT(JNO).intC
            ROOMNO = Sentaku(SNo).CRLT(JNO).intR

            ' sSchange receives the old class, read from CRLT before intC is overwritten, followed
            ' by the new index and the row; the second argument 1 is the one passed from this
            ' class handler.
            sSchange(SNo, 1, Sentaku(SNo).CRLT(JNO).intC, comboC.SelectedIndex, JNO)

            ' Editing past the last row extends intCRLTMAX to JNO and sets the first numMAX jFlg
            ' characters of each row to "○". For example, intCRLTMAX=5 and JNO=8 marks rows 5 to
            ' 8.
            If JNO > Sentaku(SNo).intCRLTMAX Then

                MAEROW = Sentaku(SNo).intCRLTMAX

                Sentaku(SNo).intCRLTMAX = JNO

                For T = MAEROW To Sentaku(SNo).intCRLTMAX

                    For tsub = 1 To Sentaku(SNo).JYU.numMAX

                        Mid(Sentaku(SNo).CRLT(T).jFlg, tsub, 1) = "○"

                    Next

                Next

            End If

            If comboC.SelectedIndex >= 0 Then

                Sentaku(SNo).CRLT(JNO).intC = comboC.SelectedIndex

                ' The room is re-derived only when it still follows the old class, meaning it has
                ' the same index or the same name as that class, or when no room is set yet.
                If Sentaku(SNo).CRLT(JNO).intR = KeepNO Or Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName) = Trim(Class_Renamed(KeepNO).strName) Or Sentaku(SNo).CRLT(JNO).intR = 0 Then

                    ROOMNO = 0

                    For i = 1 To gintRoom

                        ' Looks for a room whose name matches the new class, for example class
                        ' "1-3" finding a room also named "1-3".
                        If Trim(Class_Renamed(Sentaku(SNo).CRLT(JNO).intC).strName) = Trim(Room(i).strName) Then

                            ROOMNO = i

                            Exit For

                        End If

                    Next i

                    ' With no matching name, the class index is used as the room index if it is
                    ' within gintRoom; otherwise the room becomes 0.
                    If ROOMNO = 0 And Sentaku(SNo).CRLT(JNO).intC <= gintRoom Then
                        ROOMNO = Sentaku(SNo).CRLT(JNO).intC
                    End If

                    Sentaku(SNo).CRLT(JNO).intR = ROOMNO

                    If JNO < grdSJyu.RowCount Then
                    End If

                    grdSJyu.Item(5, JNO).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)

                End If

                If JNO < grdSJyu.RowCount Then
                End If

                ' Column 4 receives the text that CMBGetItemString returns for the chosen index.
                grdSJyu.Item(4, JNO).Value = Trim(CMBGetItemString(comboC, comboC.SelectedIndex))

            End If


        End If

        comboC.Visible = False


        ' The condition reduces to FirstDisplayedScrollingRowIndex < 3, so a grid scrolled to row
        ' 0 moves to row 1, and this happens only in a normal-size window.
        If (JNO - grdSJyu.FirstDisplayedScrollingRowIndex) > (JNO - 3) And WindowState = System.Windows.Forms.FormWindowState.Normal Then
            grdSJyu.FirstDisplayedScrollingRowIndex += 1
        End If

        grdSJyu.Focus()

        If MAEROW < grdSJyu.RowCount Then
        End If

        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

        frmSJyugyo_Paint(Me)

    End Sub

    ''' <summary>
    ''' Same Enter and Escape handling as comboC, but it restores intL before calling ComboL_Leave.
    ''' </summary>
    Private Sub ComboL_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboL.KeyUp
        Dim KeyCode As Short = eventArgs.KeyValue
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode

            Case 13
                KeyCode = 0

                ComboL_Leave(comboL, New System.EventArgs())

            Case 27
                comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
                KeyCode = 0
                ComboL_Leave(comboL, New System.EventArgs())

        End Select

        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub ComboL_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        Dim i As Integer

        Dim MAEROW As Integer
        Dim KeepNO As Integer
        Dim ROOMNO As Integer
        Dim SRT As Integer
        Dim END_Renamed As Integer
        Dim MAX As Integer
        Dim JTIGIJI As String


        If sFin = False Then
            Exit Sub
        End If

        On Error Resume Next

        ' A lesson change counts only if the selection differs from intL and is not -1.
        If comboL.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intL And comboL.SelectedIndex >= 0 Then

            TesuCNT += 1
            ItteCount += 1

            gintUpdateFlg = 1
            sItteS(SNo)

            ' sSchange receives the old lesson, read from CRLT before intL is overwritten,
            ' followed by the new index and the row; the second argument 3 is the one passed from
            ' this lesson handler.
            sSchange(SNo, 3, Sentaku(SNo).CRLT(JNO).intL, comboL.SelectedIndex, JNO)

            If JNO > Sentaku(SNo).intCRLTMAX Then

                MAEROW = Sentaku(SNo).intCRLTMAX

                Sentaku(SNo).intCRLTMAX = JNO

                For i = MAEROW To Sentaku(SNo).intCRLTMAX

                    For MAX = 1 To Sentaku(SNo).JYU.numMAX

                        Mid(Sentaku(SNo).CRLT(i).jFlg, MAX, 1) = "○"

                    Next

                Next

            End If

            If comboL.SelectedIndex >= 0 Then

                KeepNO = Sentaku(SNo).CRLT(JNO).intL
                Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex

                ' A lesson with a positive intRoom overrides the row's room and updates column 5;
                ' otherwise the room is kept.
                If Lesson(comboL.SelectedIndex).intRoom > 0 Then

                    Sentaku(SNo).CRLT(JNO).intR = Lesson(comboL.SelectedIndex).intRoom

                    If JNO < grdSJyu.RowCount Then
                    End If

                    grdSJyu.Item(5, JNO).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)
                End If

                If JNO < grdSJyu.RowCount Then
                End If

                ' Column 3 shows the lesson text.
                grdSJyu.Item(3, JNO).Value = Trim(CMBGetItemString(comboL, comboL.SelectedIndex))

            End If

        End If

        comboL.Visible = False

        ' When the row still has no class, GrdFlg is 0 and MAEROW equals JNO, comboC opens over
        ' column 4 of the same row. The method then returns before the column-0 reset and repaint.
        If Sentaku(SNo).CRLT(JNO).intC = 0 And GrdFlg = 0 And MAEROW = JNO Then

            If MAEROW < grdSJyu.RowCount Then
            End If

            comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Top
            comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Left
            comboC.Visible = True

            If Sentaku(SNo).CRLT(JNO).intC > 0 Then
                comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
            End If

            comboC.Focus()

            Exit Sub

        Else

            If GrdFlg = 0 Then

                grdSJyu.Focus()

            End If

            If MAEROW < grdSJyu.RowCount Then
            End If


        End If


        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next

        frmSJyugyo_Paint(Me)

    End Sub

    Private Sub ComboN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboN.KeyUp
        Dim KeyCode As Short = eventArgs.KeyValue
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode

            Case 13
                KeyCode = 0
                ComboN_Leave(ComboN, New System.EventArgs())
            ' ComboN is disabled while it is reset to numMAX, so the SelectedIndexChanged raised
            ' by that assignment skips the counter and sItteS step.
            Case 27
                ComboN.Enabled = False
                ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                ComboN.Enabled = True
                KeyCode = 0
                ComboN_Leave(ComboN, New System.EventArgs())
        End Select

        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub ComboN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboN.SelectedIndexChanged
        Dim i As Integer
        Dim N As Integer
        Dim M As Integer
        Dim MAEROW As Integer
        Dim SRT As Integer
        Dim END_Renamed As Integer
        Dim MAX As Integer

        If sFin = False Then
            Exit Sub
        End If


        ' Without a selected entry, only a message box is shown and nothing is changed.
        If SNo < 1 Then
            MsgBox("[新規]ボタンをクリックして、選択科目を登録して下さい", MsgBoxStyle.OkOnly, "選択科目が存在しません")
        Else

            If ComboN.SelectedIndex <> Sentaku(SNo).JYU.numMAX Or ComboN.Text <> "" Then

                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then

                    ' Typed text is turned to narrow characters and parsed with Val, then clamped
                    ' to 0..32. For example, full-width "１２" gives 12, "40" gives 32, and text
                    ' that is not a number gives 0.
                    N = Val(StrConv(ComboN.Text, VbStrConv.Narrow))

                    If N <= 0 Then
                        N = 0
                    End If

                    If N > 32 Then
                        N = 32
                    End If

                    M = N

                Else

                    ' A list selection is taken directly as the new slot count.
                    M = ComboN.SelectedIndex

                End If

                If ComboN.Enabled = True Then
                    TesuCNT += 1
                    ItteCount += 1

                    gintUpdateFlg = 1
                    sItteS(SNo)
                End If

                ' When shrinking, each dropped slot's (intDnum, intHnum) cell in iOPT.iNM is
                ' copied back from gintKihon.
                If Sentaku(SNo).JYU.numMAX > M Then

                    For N = M + 1 To Sentaku(SNo).JYU.numMAX

                        i = Sentaku(SNo).JYU.intDnum(N)
                        END_Renamed = Sentaku(SNo).JYU.intHnum(N)

                        Sentaku(SNo).iOPT.iNM(i, END_Renamed) = gintKihon.iNM(i, END_Renamed)

                    Next


                End If

                MAX = Sentaku(SNo).JYU.numMAX

                Sentaku(SNo).JYU.numMAX = M

                ' CShort(True) is -1 and CShort(False) is 0, so -x*CShort(N<=M) keeps x for slots
                ' up to M and gives 0 beyond. For example, with M=4, slot 3 keeps its value and
                ' slot 5 becomes 0.
                For N = 1 To 32

                    ' A kept slot with no intHOPT gets 30.
                    If N <= M And Sentaku(SNo).JYU.intHOPT(N) = 0 Then
                        Sentaku(SNo).JYU.intHOPT(N) = 30
                    Else
                        ' When growing, each new slot gets intHOPT 30 and its intDnum and intHnum
                        ' are cleared, so new slots start unplaced.
                        If MAX < M And N > MAX Then
                            Sentaku(SNo).JYU.intHOPT(N) = -30 * CShort(N <= M)

                            Sentaku(SNo).JYU.intDnum(N) = 0
                            Sentaku(SNo).JYU.intHnum(N) = 0
                        Else
                            Sentaku(SNo).JYU.intHOPT(N) = -Sentaku(SNo).JYU.intHOPT(N) * CShort(N <= M)
                        End If
                    End If

                    ' In every row, new slots are marked "○"; when shrinking, all kept slots are
                    ' marked "○" again. Slots beyond M are set to a full-width space and have
                    ' intJnum and intKnum cleared.
                    For i = 1 To Sentaku(SNo).intCRLTMAX

                        If N <= M Then

                            If N > MAX Or MAX > M Then

                                Mid(Sentaku(SNo).CRLT(i).jFlg, N, 1) = "○"

                            End If

                        Else

                            Mid(Sentaku(SNo).CRLT(i).jFlg, N, 1) = "　"

                            Sentaku(SNo).JYU.intJnum(N) = 0
                            Sentaku(SNo).JYU.intKnum(N) = 0

                        End If

                    Next

                    Sentaku(SNo).JYU.intDnum(N) = -Sentaku(SNo).JYU.intDnum(N) * CShort(N <= M)
                    Sentaku(SNo).JYU.intHnum(N) = -Sentaku(SNo).JYU.intHnum(N) * CShort(N <= M)

                    ' An empty intJnum or intKnum defaults to the slot number for kept slots, so
                    ' slot 3 gets 3, and stays 0 beyond M.
                    If Sentaku(SNo).JYU.intJnum(N) = 0 Then
                        Sentaku(SNo).JYU.intJnum(N) = (0 - N) * CShort(N <= M)
                    End If

                    If Sentaku(SNo).JYU.intKnum(N) = 0 Then
                        Sentaku(SNo).JYU.intKnum(N) = (0 - N) * CShort(N <= M)
                    End If

                Next

                For N = 1 To grdSJyu.RowCount - 1

                    If N < grdSJyu.RowCount Then

                    End If

                    grdSJyu.Item(0, N).Value = ""

                Next

                If MAEROW < grdSJyu.RowCount Then

                End If

            End If

            ' sJSSETALL(False) runs only after a shrink. MAX stays 0 when nothing changed, so the
            ' call is skipped then.
            If MAX > M Then

                sJSSETALL(False)

            End If

            frmSJyugyo_Paint(Me)
            Call sfrmPaintALLnMe(Me)

        End If

    End Sub

End Class
