' Shows one class's lessons in grdJyu and lets the user edit a lesson's teacher, subject, room or
' period count from combo boxes laid over the grid cells. frmClassJS_Paint reads the class number
' from lblClass and sets the title, the check box and the total label. It then calls prnClsJYUGYO,
' which rebuilds the rows from 定義.Sentaku and 定義.JUGYO. grdJyu_DblClick reads the hidden columns 6
' and 7 into JNO and SNo, opens the matching lesson window and places a combo over the clicked
' cell. Each combo's Leave handler writes the chosen index back into 定義, updates TesuCNT,
' ItteModosi.ItteCount and gintUpdateFlg, and calls MainAndSub to redraw. Form and column sizes
' are saved with SaveSetting under "nordaLixT" and read back in sGetRegC.
Partial Friend Class frmClassJS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextName_Leave opens the teacher combo or refocuses the grid only while this is 0;
    ''' grdJyu_DblClick resets it to 0 on each double-click.
    ''' </summary>
    Dim GrdFlg As Integer
    ''' <summary>
    ''' Class index, kept equal to Val(lblClass.Text); frmClassJS_Paint re-reads it from the label,
    ''' so the label must be set before any repaint.
    ''' </summary>
    Dim cNO As Integer 'クラス配列用
    ''' <summary>
    ''' Index into 定義.Sentaku for the row last double-clicked, read from hidden column 7; 0 means
    ''' the row is a plain JUGYO entry.
    ''' </summary>
    Dim SNo As Integer
    ''' <summary>
    ''' Index of the edited entry, read from hidden column 6: a JUGYO index when SNo is 0, otherwise
    ''' an index into Sentaku(SNo).CRLT. The combo and TextName handlers all read it, so they act on
    ''' the row chosen by the last double-click.
    ''' </summary>
    Dim JNO As Integer

    ''' <summary>
    ''' Set by grdJyu_CellMouseUp to the first displayed grid row when the click falls below the
    ''' header.
    ''' </summary>
    Dim rNO As Integer
    Dim fonSZ As Single '文字の大きさをもちます
    Dim fonSZW As Single

    Dim DwnFlg As Integer
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim optGflg As Integer '0=クラス単位　1=教室単位　2=個人単位
    ''' <summary>
    ''' The three flags start at -1 in Load before the first RoomCHG, LessonCHG and TeachCHG calls
    ''' and are passed again each time a combo is refilled on double-click.
    ''' </summary>
    Dim RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer
    Dim TCHGFlg0 As Integer
    ''' <summary>
    ''' Row count returned by prin.subClsJyuPRN; it sizes the grid (plus the header row) before
    ''' prnClsJYUGYO appends rows.
    ''' </summary>
    Dim SJyugyo As Integer '選択授業の数
    ''' <summary>
    ''' Grid row of the last double-click; comboT_Leave writes the chosen teacher name into column 2
    ''' of this row.
    ''' </summary>
    Dim CurRowin As Integer '行の指示
    ''' <summary>
    ''' Stays False until Load has filled the grid and read saved sizes; CheckSS, Resize and
    ''' ColumnWidthChanged return early until then, so the widths set in sGetRegC are not written
    ''' back while loading.
    ''' </summary>
    Dim sFin As Boolean = False
    ''' <summary>
    ''' redoRunning, undoRunning and paintRunning keep Command10_Click, Command9_Click and frmClassJS_Paint from running twice
    ''' at once.
    ''' </summary>
    Dim redoRunning As Boolean
    Dim undoRunning As Boolean
    ''' <summary>
    ''' fx is True only while grdJyu_Scroll hides the editors.
    ''' </summary>
    Dim paintRunning, fx As Boolean

    ''' <summary>
    ''' Fills grid rows from 1 upward (row 0 is the header): first one or more rows per elective
    ''' group that has a CRLT entry for class cNO, then one row per JUGYO entry whose CRLT.intC is
    ''' cNO. Hidden column 6 receives the CRLT or JUGYO index and column 7 the elective index, or ""
    ''' for plain lessons, so grdJyu_DblClick can tell the two kinds apart.
    ''' </summary>
    Public Sub prnClsJYUGYO()
        ' A failing statement, such as an index past an array bound, is skipped and the fill goes
        ' on with the next statement.
        On Error Resume Next
        Dim i, j, ii, jj, jiko, x, y, xx As Integer
        Dim sw As Integer
        Dim as1, bb1, cs As Integer
        Dim cc, dd, ss As Integer
        Dim ww, uu As Integer
        Dim flg As Integer


        sw = 0
        ' The grid is disabled and hidden while rows are rewritten and shown again at the end of
        ' the method.
        grdJyu.Enabled = False '均一授業
        grdJyu.Visible = False
        Me.Text = "クラスの詳細（" & Trim(定義.Class_Renamed(cNO).strName) & ")"

        ' RowCount is reset to this count plus the header, which also drops rows left from a
        ' previously shown class; rows beyond the count are added one at a time below.
        SJyugyo = prin.subClsJyuPRN(CShort(cNO))
        ss = SJyugyo
        grdJyu.RowCount = SJyugyo + 1
        For ii = 1 To 定義.gintSJyugyo
            ' jiko becomes ii when any CRLT entry of elective ii has a class, room, lesson or
            ' teacher index of 0 or above its table size; the group name cell is then coloured as
            ' unusable. Example: gintRoom = 10 and CRLT(2).intR = 0 sets jiko. Exit For only
            ' leaves the y loop.
            jiko = 0
            xx = Sentaku(ii).intCRLTMAX
            For y = 1 To xx
                If 定義.Sentaku(ii).CRLT(y).intC = 0 Or 定義.Sentaku(ii).CRLT(y).intC > 定義.gintClass Then
                    jiko = ii
                    Exit For
                End If
                If 定義.Sentaku(ii).CRLT(y).intR = 0 Or 定義.Sentaku(ii).CRLT(y).intR > 定義.gintRoom Then
                    jiko = ii
                    Exit For
                End If
                If 定義.Sentaku(ii).CRLT(y).intL = 0 Or 定義.Sentaku(ii).CRLT(y).intL > 定義.gintLesson Then
                    jiko = ii
                    Exit For
                End If
                If 定義.Sentaku(ii).CRLT(y).intT = 0 Or 定義.Sentaku(ii).CRLT(y).intT > 定義.gintTeach Then
                    jiko = ii
                    Exit For
                End If
            Next y
            uu = Sentaku(ii).intCRLTMAX
            ' Only CRLT entries whose intC equals this class produce rows.
            For j = 1 To uu
                If Sentaku(ii).CRLT(j).intC = cNO Then
                    ' SViewFLG 0 (CheckSS unchecked) lists just the matching CRLT entry; otherwise
                    ' the Else branch lists every CRLT entry of the elective.
                    If 定義.SViewFLG = 0 Then
                        sw = sw + 1
                        ' When sw reaches RowCount, the row index sw does not exist yet; raising
                        ' RowCount to sw + 1 creates it. Example: RowCount 3 holds rows 0 to 2, so
                        ' sw = 3 grows it to 4.
                        If grdJyu.RowCount = sw Then
                            grdJyu.RowCount = sw + 1
                        End If
                        '選択授業
                        grdJyu(0, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12648447) '選択授業
                        grdJyu(0, sw).Value = Trim(Sentaku(ii).JName(j)) '授業名
                        If jiko = ii Then 'jiko=0ならOK
                            grdJyu(1, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                        Else
                            grdJyu(1, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12648447) '選択授業
                        End If
                        grdJyu(1, sw).Value = Trim(Sentaku(ii).strName) '選択授業名
                        grdJyu(2, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                        grdJyu(2, sw).Value = Trim(定義.Teach(Sentaku(ii).CRLT(j).intT).strName) '先生
                        grdJyu(3, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                        grdJyu(3, sw).Value = Trim(定義.Lesson(Sentaku(ii).CRLT(j).intL).strName) '科目
                        grdJyu(4, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                        grdJyu(4, sw).Value = Trim(定義.Room(Sentaku(ii).CRLT(j).intR).strName) '教室
                        flg = 0
                        bb1 = 0
                        as1 = 0
                        If 定義.Sentaku(ii).JYU.numMAX > 0 Then
                            ww = 定義.Sentaku(ii).JYU.numMAX
                            For x = 1 To ww
                                If Mid(Sentaku(ii).CRLT(j).jFlg, x, 1) = "○" Then
                                    as1 = as1 + 1 '1個2個3個などの数
                                    If 定義.Sentaku(ii).JYU.intJnum(x) <> bb1 Then '新しい授業なら
                                        flg = flg + 1 'ーーー1回2回などをー数する

                                        bb1 = 定義.Sentaku(ii).JYU.intJnum(x) '次のための仮受
                                    End If
                                End If
                            Next x
                        End If
                        grdJyu(5, sw).Value = Str(as1) '単位数
                        cs = cs + as1
                        ' Str adds a leading space to positive numbers, for example " 3";
                        ' grdJyu_DblClick reads these cells back with CShort, which accepts it.
                        grdJyu(6, sw).Value = Str(j) '分類FLG
                        grdJyu(7, sw).Value = Str(ii) 'サブインデックス
                    Else
                        ' Lists all CRLT entries of the elective, including those for other
                        ' classes. Unlike the single-entry branch, each teacher, subject and room
                        ' index is range-checked and shown as 未設定 in the unusable colour when out
                        ' of range.
                        For jj = 1 To uu
                            sw = sw + 1
                            If grdJyu.RowCount = sw Then
                                grdJyu.RowCount = sw + 1
                            End If
                            '選択授業
                            grdJyu(0, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12648447) '選択授業
                            grdJyu(0, sw).Value = Trim(定義.Sentaku(ii).JName(jj)) '授業名
                            If jiko = ii Then
                                grdJyu(1, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                            Else
                                grdJyu(1, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12648447) '選択授業
                            End If
                            grdJyu(1, sw).Value = Trim(定義.Sentaku(ii).strName) '選択授業名
                            If 定義.Sentaku(ii).CRLT(jj).intT <= 0 Or 定義.Sentaku(ii).CRLT(jj).intT > 定義.gintTeach Then
                                grdJyu(2, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                                grdJyu(2, sw).Value = "未設定" '先生
                            Else
                                grdJyu(2, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                                grdJyu(2, sw).Value = Trim(定義.Teach(定義.Sentaku(ii).CRLT(jj).intT).strName) '先生
                            End If
                            If 定義.Sentaku(ii).CRLT(jj).intL <= 0 Or 定義.Sentaku(ii).CRLT(jj).intL > 定義.gintLesson Then
                                grdJyu(3, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                                grdJyu(3, sw).Value = "未設定" '科目
                            Else
                                grdJyu(3, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                                grdJyu(3, sw).Value = Trim(定義.Lesson(定義.Sentaku(ii).CRLT(jj).intL).strName) '科目
                            End If
                            If 定義.Sentaku(ii).CRLT(jj).intR <= 0 Or 定義.Sentaku(ii).CRLT(jj).intR > 定義.gintRoom Then
                                grdJyu(4, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                                grdJyu(4, sw).Value = "未設定" '教室
                            Else
                                grdJyu(4, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                                grdJyu(4, sw).Value = Trim(定義.Room(定義.Sentaku(ii).CRLT(jj).intR).strName) '教室
                            End If
                            flg = 0
                            bb1 = 0
                            as1 = 0
                            If 定義.Sentaku(ii).JYU.numMAX > 0 Then
                                uu = 定義.Sentaku(ii).JYU.numMAX
                                For x = 1 To uu
                                    If Mid(Sentaku(ii).CRLT(jj).jFlg, x, 1) = "○" Then
                                        as1 = as1 + 1 '1個2個3個などの数
                                        If 定義.Sentaku(ii).JYU.intJnum(x) <> bb1 Then '新しい授業なら

                                            flg = flg + 1 'ーーー1回2回などをー数する

                                            bb1 = 定義.Sentaku(ii).JYU.intJnum(x) '次のための仮受
                                        End If
                                    End If
                                Next x
                            End If
                            grdJyu(5, sw).Value = Str(as1) '単位数
                            cs = cs + as1
                            grdJyu(6, sw).Value = Str(jj) '分類FLG
                            grdJyu(7, sw).Value = Str(ii) 'サブインデックス
                        Next jj
                        ' Leaves the j loop so that a second CRLT entry of the same elective
                        ' matching this class does not list the whole group again.
                        Exit For
                    End If
                End If
            Next j
        Next ii

        ' Plain lessons have no elective name, and column 7 stays "" so a double-click treats them
        ' as SNo = 0.
        For ii = 1 To 定義.gintJyugyo
            If 定義.JUGYO(ii).CRLT.intC = cNO Then
                sw = sw + 1
                If grdJyu.RowCount = sw Then
                    grdJyu.RowCount = sw + 1
                End If
                grdJyu(0, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(15790320) '均一授業
                grdJyu(0, sw).Value = Trim(定義.JUGYO(ii).strName) '授業名
                grdJyu(1, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005) 'システムカラー
                grdJyu(1, sw).Value = "" '選択授業名はなし
                If 定義.JUGYO(ii).CRLT.intT <= 0 Or 定義.JUGYO(ii).CRLT.intT > 定義.gintTeach Then
                    grdJyu(2, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                    grdJyu(2, sw).Value = "未設定" '先生
                Else
                    grdJyu(2, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                    grdJyu(2, sw).Value = Trim(定義.Teach(定義.JUGYO(ii).CRLT.intT).strName) '先生
                End If
                If 定義.JUGYO(ii).CRLT.intL <= 0 Or 定義.JUGYO(ii).CRLT.intL > 定義.gintLesson Then
                    grdJyu(3, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                    grdJyu(3, sw).Value = "未設定" '科目
                Else
                    grdJyu(3, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                    grdJyu(3, sw).Value = Trim(定義.Lesson(定義.JUGYO(ii).CRLT.intL).strName) '科目
                End If
                If 定義.JUGYO(ii).CRLT.intR <= 0 Or 定義.JUGYO(ii).CRLT.intR > 定義.gintRoom Then
                    grdJyu(4, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16761087) '不能領域
                    grdJyu(4, sw).Value = "未設定" '教室
                Else
                    grdJyu(4, sw).Style.BackColor = System.Drawing.ColorTranslator.FromOle(16777215) '白 
                    grdJyu(4, sw).Value = Trim(定義.Room(定義.JUGYO(ii).CRLT.intR).strName) '教室
                End If
                flg = 0
                bb1 = 0
                If 定義.JUGYO(ii).JYU.numMAX > 0 Then

                    uu = JUGYO(ii).JYU.numMAX
                    For x = 1 To uu
                        If 定義.JUGYO(ii).JYU.intJnum(x) <> bb1 Then '新しい授業なら
                            flg = flg + 1
                            bb1 = 定義.JUGYO(ii).JYU.intJnum(x) '次のための仮受
                        End If
                    Next x
                End If

                ' Unlike elective rows, which count "○" marks, the unit count here is JYU.numMAX
                ' itself.
                grdJyu(5, sw).Value = Str(定義.JUGYO(ii).JYU.numMAX) '単位数
                cs = cs + 定義.JUGYO(ii).JYU.numMAX
                grdJyu(6, sw).Value = Str(ii) '分類FLG
                grdJyu(7, sw).Value = "" 'サブインデックス
            End If
        Next ii

        grdJyu.Enabled = True '均一授業
        grdJyu.Visible = True
    End Sub

    ''' <summary>
    ''' sFin blocks this handler until Load has finished. frmClassJS_Paint also sets CheckState;
    ''' that nested call into frmClassJS_Paint returns at once because paintRunning is set.
    ''' </summary>
    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged
        If sFin = False Then
            Exit Sub
        End If
        If CheckSS.CheckState = 0 Then
            定義.SViewFLG = 0
        Else
            定義.SViewFLG = 1
        End If
        ' Persists the choice under OPTION/SVIEWFLG before the repaint rebuilds the grid in the
        ' selected listing mode.
        SaveSetting("nordaLixT", "OPTION", "SVIEWFLG", SViewFLG)
        frmClassJS_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Private Sub ComboL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboL.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)


        ' Enter commits the current pick through ComboL_Leave, just as leaving the combo does.
        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' Esc puts back the lesson index stored in JUGYO(JNO), or in Sentaku(SNo).CRLT(JNO)
            ' for an elective row, and commits through
            ' ComboL_Leave. Setting KeyAscii to 0 marks the key as handled, so the combo does not
            ' process it.
            If SNo = 0 Then
                comboL.SelectedIndex = 定義.JUGYO(JNO).CRLT.intL
            Else
                comboL.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intL
            End If
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        On Error Resume Next
        Dim i, SC, SJ, CC, JJ As Integer
        Dim UWRITEFLG As Short
        Dim dd As Integer
        Dim SubControl As System.Windows.Forms.Control
        Dim RowIndex As Integer

        ' With no selected cell the method returns before hiding the combo, so it stays visible.
        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        CC = grdJyu.SelectedCells.Item(0).ColumnIndex
        RowIndex = grdJyu.SelectedCells.Item(0).RowIndex


        ' SelectedIndex 0 (the first item) or -1 (nothing chosen) changes nothing; the combo is
        ' only hidden at the end.
        If comboL.SelectedIndex > 0 Then
            If SNo = 0 Then
                UWRITEFLG = 1
                ' Returning here when nothing changed hides the combo first.
                If comboL.SelectedIndex = 定義.JUGYO(JNO).CRLT.intL Then
                    comboL.Visible = False
                    Exit Sub
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック

                ' ItteModosi.sItteJ and TENAOSI.sJchange run before the new index is stored, so
                ' they still see the old entry; sJchange gets the old and new lesson index
                ' together with kind 3 (room edits pass 2, teacher edits 4).
                ItteModosi.sItteJ(JNO)

                TENAOSI.sJchange(JNO, 3, 定義.JUGYO(JNO).CRLT.intL, comboL.SelectedIndex)
                If comboL.SelectedIndex > 0 Then ''以上ならば選択ｃｈｇ

                    定義.JUGYO(JNO).CRLT.intL = comboL.SelectedIndex

                    '教室も検出する

                    If 定義.Lesson(comboL.SelectedIndex).intRoom > 0 Then '0.ならば変更せず
                        定義.JUGYO(JNO).CRLT.intR = 定義.Lesson(comboL.SelectedIndex).intRoom
                        grdJyu(CC, RowIndex).Value = Trim(定義.Room(定義.JUGYO(JNO).CRLT.intR).strName) '科目
                    End If
                End If
                ' Runs after 定義 has been changed, so the redraw uses the new values.
                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()

            Else

                UWRITEFLG = 2

                If comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL Then
                    comboL.Visible = False
                    Exit Sub
                End If
                If comboL.SelectedIndex > 0 Then

                    TesuCNT = TesuCNT + 1
                    ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                    gintUpdateFlg = 1 '変更保存をチェック

                    ItteModosi.sItteS(SNo)
                    TENAOSI.sSchange(SNo, 3, Sentaku(SNo).CRLT(JNO).intL, comboL.SelectedIndex, JNO)
                    ' When JNO lies past intCRLTMAX, the count is raised to JNO and positions SC+1
                    ' to JYU.numMAX of that entry's jFlg are marked "○". Example: intCRLTMAX 3,
                    ' JNO 4, numMAX 5 marks positions 4 and 5.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        SC = Sentaku(SNo).intCRLTMAX '交差交流点数 
                        Sentaku(SNo).intCRLTMAX = JNO '交差交流点数 
                        dd = SC + 1
                        SJ = Sentaku(SNo).JYU.numMAX
                        For i = dd To SJ
                            Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                        Next
                    End If


                    If comboL.SelectedIndex > 0 Then
                        定義.Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex
                        ' A lesson with a room index above 0 also moves the entry to that room; 0
                        ' leaves the room as it was.
                        If 定義.Lesson(comboL.SelectedIndex).intRoom > 0 Then '0.ならば変更せず
                            Sentaku(SNo).CRLT(JNO).intR = 定義.Lesson(comboL.SelectedIndex).intRoom
                            grdJyu(CC, RowIndex).Value = Trim(定義.Room(定義.Sentaku(SNo).CRLT(JNO).intR).strName) '科目
                        End If
                        Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                        Call MainAndSub.sfrmPaintALL()

                    End If
                End If
            End If
        End If
        comboL.Visible = False
        ' DoEvents lets queued messages, such as pending repaints, run before control returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ComboN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboN.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' ComboN items are "未設定" at index 0 and the counts 1 to 32 at indexes 1 to 32, so
            ' selecting index numMAX shows the current count.
            ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only plain lessons (SNo = 0) can change their unit count here; elective rows get a message
    ''' and no change.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboN.Leave
        On Error Resume Next
        Dim i, j, CC, SC, dd As Integer

        If SNo = 0 Then '２１太郎＝均一授業の単位数設定
            If ComboN.SelectedIndex <> 定義.JUGYO(JNO).JYU.numMAX Then
                ' Typed text with no list selection is narrowed with StrConv, so full-width digits
                ' are read, and then clamped to 1..32. Examples: "５" gives 5, "40" gives 32, and
                ' "abc" gives 0, which becomes 1.
                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then '変更後の文字 と　選択値が　（未選択＝-１） JYU.numMAX≠-1　から
                    j = Val(StrConv(ComboN.Text, VbStrConv.Narrow))
                    If j <= 0 Then j = 1 '数字が戻らない
                    If j > 32 Then j = 32
                    SC = j
                Else '選択がチェックされたならば
                    ' A list pick is used as is, so "未設定" at index 0 sets the count to 0; -1 with
                    ' empty text gives 1.
                    If ComboN.SelectedIndex >= 0 Then
                        SC = ComboN.SelectedIndex
                    Else
                        SC = 1
                    End If
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック
                ItteModosi.sItteJ(JNO)

                ' When the count shrinks, each dropped period j copies gintKihon.iNM at
                ' (intDnum(j), intHnum(j)) back into the entry's iOPT.iNM.
                If 定義.JUGYO(JNO).JYU.numMAX > SC Then
                    For j = SC + 1 To 定義.JUGYO(JNO).JYU.numMAX
                        i = 定義.JUGYO(JNO).JYU.intDnum(j)
                        dd = 定義.JUGYO(JNO).JYU.intHnum(j)
                        定義.JUGYO(JNO).iOPT.iNM(i, dd) = gintKihon.iNM(i, dd)
                    Next j
                End If
                定義.JUGYO(JNO).JYU.numMAX = SC '単位数
                ' CShort(True) is -1 and CShort(False) is 0, so -x * CShort(j <= SC) keeps x for j
                ' up to SC and gives 0 beyond it. Example with SC = 3: intJnum and intKnum become
                ' 1, 2, 3, 0, ..., jFlg gets three "○" and ideographic spaces after them, and
                ' intHOPT keeps its values in positions 1 to 3 (0 becomes 10) and is 0 from
                ' position 4 on.
                For j = 1 To 32
                    If j <= SC And 定義.JUGYO(JNO).JYU.intHOPT(j) = 0 Then
                        定義.JUGYO(JNO).JYU.intHOPT(j) = 10
                    Else
                        定義.JUGYO(JNO).JYU.intHOPT(j) = -定義.JUGYO(JNO).JYU.intHOPT(j) * (CShort(j <= SC))
                    End If

                    If j <= SC Then
                        Mid$(定義.JUGYO(JNO).CRLT.jFlg, j, 1) = "○"
                    Else
                        Mid$(定義.JUGYO(JNO).CRLT.jFlg, j, 1) = ChrW(12288)
                    End If
                    定義.JUGYO(JNO).JYU.intDnum(j) = -定義.JUGYO(JNO).JYU.intDnum(j) * CShort(j <= SC)
                    定義.JUGYO(JNO).JYU.intHnum(j) = -定義.JUGYO(JNO).JYU.intHnum(j) * CShort(j <= SC)
                    定義.JUGYO(JNO).JYU.intJnum(j) = (-j) * CShort(j <= SC) '<= SC
                    定義.JUGYO(JNO).JYU.intKnum(j) = (-j) * CShort(j <= SC) '<= SC
                Next j


                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()

            End If
        Else
            ' Elective period counts are shown but not changed from this form.
            MsgBox("ここからは変更できません。選択授業の設定を使って変更して下さい", MsgBoxStyle.OkOnly, "注意!!")

        End If
        ComboN.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub comboR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboR.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            If SNo = 0 Then
                ' Esc puts back the stored room index and commits it through comboR_Leave, which
                ' then finds nothing changed.
                comboR.SelectedIndex = 定義.JUGYO(JNO).CRLT.intR
            Else
                comboR.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intR
            End If
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ComboL_Leave for the room index, with change kind 2; no lesson default is
    ''' applied.
    ''' </summary>
    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        On Error Resume Next
        Dim i, IDX, CC, ss, dd As Integer

        If comboR.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboR.SelectedIndex = 定義.JUGYO(JNO).CRLT.intR Then
                    comboR.Visible = False
                    Exit Sub
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック

                ItteModosi.sItteJ(JNO)
                TENAOSI.sJchange(JNO, 2, 定義.JUGYO(JNO).CRLT.intR, comboR.SelectedIndex)
                If comboR.SelectedIndex > 0 Then ''以上ならば選択ｃｈｇ
                    定義.JUGYO(JNO).CRLT.intR = comboR.SelectedIndex
                End If

                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()

            Else
                If comboR.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intR Then
                    comboR.Visible = False
                    Exit Sub
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック

                ItteModosi.sItteS(SNo)
                TENAOSI.sSchange(SNo, 2, Sentaku(SNo).CRLT(JNO).intR, comboR.SelectedIndex, JNO)
                ' Extends intCRLTMAX and marks the new entry's periods in the same way as
                ' ComboL_Leave.
                If JNO > Sentaku(SNo).intCRLTMAX Then
                    IDX = Sentaku(SNo).intCRLTMAX '交差交流点数 
                    Sentaku(SNo).intCRLTMAX = JNO '交差交流点数 
                    CC = IDX + 1
                    dd = Sentaku(SNo).JYU.numMAX
                    For i = CC To dd
                        Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                    Next
                End If
                If comboR.SelectedIndex > 0 Then
                    定義.Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
                End If
                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()

            End If
        End If
        comboR.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub comboT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboT.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            comboT_Leave(comboT, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            If SNo = 0 Then
                comboT.SelectedIndex = 定義.JUGYO(JNO).CRLT.intT
            Else
                comboT.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intT
            End If
            KeyAscii = 0
            comboT_Leave(comboT, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow for the teacher index with change kind 4; for plain lessons the teacher name is
    ''' also written straight into the grid row CurRowin.
    ''' </summary>
    Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave
        On Error Resume Next
        Dim i, IDX, CC, ss, dd As Integer

        If comboT.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboT.SelectedIndex = 定義.JUGYO(JNO).CRLT.intT Then
                    comboT.Visible = False
                    Exit Sub
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック

                ItteModosi.sItteJ(JNO)
                TENAOSI.sJchange(JNO, 4, 定義.JUGYO(JNO).CRLT.intT, comboT.SelectedIndex)
                If comboT.SelectedIndex > 0 Then ''以上ならば選択ｃｈｇ
                    定義.JUGYO(JNO).CRLT.intT = comboT.SelectedIndex
                    ' CMBGetItemString is passed the new index, so the cell shows the text of the
                    ' chosen item.
                    grdJyu(2, CurRowin).Value = Trim(CMBGetItemString(comboT, comboT.SelectedIndex)) '先生
                End If

                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()
            Else

                If comboT.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intT Then
                    comboT.Visible = False
                    Exit Sub
                End If
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1 '変更保存をチェック

                ItteModosi.sItteS(SNo)
                TENAOSI.sSchange(SNo, 4, 定義.Sentaku(SNo).CRLT(JNO).intT, comboT.SelectedIndex, JNO)
                If JNO > Sentaku(SNo).intCRLTMAX Then
                    IDX = Sentaku(SNo).intCRLTMAX '交差交流点数 
                    Sentaku(SNo).intCRLTMAX = JNO '交差交流点数 
                    CC = IDX + 1
                    dd = Sentaku(SNo).JYU.numMAX
                    For i = CC To dd
                        Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                    Next
                End If
                If comboT.SelectedIndex > 0 Then
                    定義.Sentaku(SNo).CRLT(JNO).intT = comboT.SelectedIndex
                End If
                Call MainAndSub.sJSSETALL(False) ''特別 点線表示さし関数
                Call MainAndSub.sfrmPaintALL()

            End If
        End If
        comboT.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()

    End Sub

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        '一手戻しUndo
        If redoRunning = True Then Exit Sub
        ' Nothing happens while gintDAME is positive. redoRunning stops a second click from re-entering
        ' while the first runs.
        If gintDAME > 0 Then Exit Sub
        redoRunning = True

        Call ItteModosi.sItteModosiUndo()

        redoRunning = False
    End Sub

    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click

        ' Puts the form and the visible columns back to their starting sizes scaled by
        ' GSngSysFntHRatio. After loading, the Resize and ColumnWidthChanged handlers then save
        ' these sizes as the new stored values.
        Me.Width = 443 / GSngSysFntHRatio '幅
        Me.Height = 352 / GSngSysFntHRatio '高
        grdJyu.Columns(0).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(1).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(2).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(3).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(4).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(5).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
        grdJyu.Columns(8).Visible = False

    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Moves to the next class, wrapping past gintClass to 1. Example: gintClass 8 and cNO 8
        ' give 9 and then 1.
        cNO = cNO + 1

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        If cNO > 定義.gintClass Then cNO = 1

        Dim frm As Object
        ' frm is late-bound, so lblClass is found at run time. If another class window already
        ' shows the target class, that window is brought forward and this one closes, so this path
        ' never leaves two windows on one class.
        For Each frm In My.Forms.mdi2019.MdiChildren
            If "frmClassJS" = frm.Name AndAlso frm IsNot Me Then '友好名が同じなら
                If Val(frm.lblClass.Text) = cNO Then
                    frm.Show()
                    frm.WindowState = FormWindowState.Normal
                    frm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next

        ' The label is set before frmClassJS_Paint because the paint routine reads the class from
        ' it.
        lblClass.Text = Str(cNO)
        frmClassJS_Paint(Me)

    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        ' Moves to the previous class, wrapping from 0 to gintClass; otherwise it works like
        ' Command4_Click.
        cNO = cNO - 1

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        If cNO <= 0 Then cNO = 定義.gintClass

        On Error Resume Next
        Dim frm As Object
        For Each frm In My.Forms.mdi2019.MdiChildren

            If "frmClassJS" = frm.Name AndAlso frm IsNot Me Then '友好名が同じなら
                If Val(frm.lblClass.Text) = cNO Then
                    frm.Show()
                    frm.WindowState = FormWindowState.Normal
                    frm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        lblClass.Text = Str(cNO)
        frmClassJS_Paint(Me)


    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        '一手戻し
        '1つ前の操作前に戻す一手戻し
        If undoRunning = True Then Exit Sub
        ' Nothing happens while gintDAME is positive. undoRunning stops a second click from re-entering
        ' while the first runs.
        If gintDAME > 0 Then Exit Sub
        undoRunning = True

        Call ItteModosi.sItteModosi()
        undoRunning = False
    End Sub

    Sub frmClassJS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' Closes the form when the label's class is 0 or gintClass no longer reaches it.
        cNO = Val(lblClass.Text)
        If cNO = 0 Or cNO > 定義.gintClass Then Me.Close()
    End Sub

    ''' <summary>
    ''' Handles Shown, so this runs when the form is first displayed. The class comes from
    ''' 定義.gintCNO, and the combos are filled before any row can be double-clicked.
    ''' </summary>
    Private Sub frmClassJS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown


        定義.gintUpdateFlg = 1

        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1
        cNO = 定義.gintCNO

        lblClass.Text = Str(cNO)

        optGflg = 0

        Me.Width = 443 / GSngSysFntHRatio '幅
        Me.Height = 352 / GSngSysFntHRatio '高

        Me.Text = "クラスの詳細（" & Trim(定義.Class_Renamed(cNO).strName) & ")"
        SJyugyo = prin.subClsJyuPRN(CShort(cNO))
        RoomCHG(comboR, RCHGFlg0)
        LessonCHG(comboL, LCHGFlg0)
        TeachCHG(comboT, TCHGFlg0)

        grdJyu.Enabled = False
        ' Nine columns: 0 to 5 are visible; 6 and 7 hold the indices that prnClsJYUGYO writes; 8
        ' stays hidden and empty.
        grdJyu.ColumnCount = 9


        grdJyu.RowCount = 1 + SJyugyo
        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(0, 0).Value = "授業ID"
        grdJyu(1, 0).Value = "選択授業"
        grdJyu.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(2, 0).Value = "先生"
        grdJyu.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(3, 0).Value = "科目"
        grdJyu.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(4, 0).Value = "教室"
        grdJyu.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(5, 0).Value = "単位数"
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdJyu(6, 0).Value = "JJ"
        grdJyu.Columns(6).Visible = False
        grdJyu(7, 0).Value = "SS"
        grdJyu.Columns(7).Visible = False
        grdJyu(8, 0).Value = ""
        grdJyu.Columns(8).Visible = False

        ComboN.Enabled = False

        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        Dim i As Integer
        ' i - 6 gives 1 to 32, inserted at indexes 1 to 32, so a count's item index equals the
        ' count.
        For i = 7 To 38 '単位数コンボボックス
            ComboN.Items.Insert(i - 6, Str(i - 6))
        Next i
        ' sGetRegC runs while sFin is still False, so the widths it sets do not trigger a save;
        ' sFin is then set so later size changes are stored.
        Call sGetRegC()
        sFin = True
        ComboN.Visible = False
        ComboN.Enabled = True
        Call frmClassJS_Paint(Me)
        Me.grdJyu.Enabled = True
        ' The guide text is shown through frmAutoReport only while MESfrmClassJS is 0, and the
        ' flag is then set to 1.
        If 定義.MESfrmClassJS = 0 Then
            定義.gstrGuideMES(1) = "クラスに登録されている授業時数と選択・合同・展開・ＴＴ授業時数の明細をクラス単位に表示します。" & Chr(13) & Chr(13) & "明細行をダブルクリックしてコンボボックスから修正したり、授業や選択・合同・展開・ＴＴ授業のウインドウを開いて明細を確認し編集できます"
            定義.gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            定義.MESfrmClassJS = 1
        End If

    End Sub
    ''' <summary>
    ''' Called directly by other handlers, not by the Paint event; it refreshes the title, check
    ''' box, total label, grid rows and the undo and redo buttons.
    ''' </summary>
    Public Sub frmClassJS_Paint(ByVal eventSender As System.Object)
        Dim i, x, y, xx, xy As Integer
        Dim ret As Integer
        ' paintRunning blocks re-entry, for example from CheckSS_CheckStateChanged while CheckState is set
        ' below.
        If paintRunning = True Then Exit Sub
        paintRunning = True

        ' lblClass is the source of the class number; an out-of-range value closes the form
        ' instead of drawing it.
        cNO = Val(lblClass.Text)
        If cNO = 0 Or cNO > 定義.gintClass Then
            Me.Close()
            Exit Sub
        End If
        Me.Text = "クラスの詳細（" & Trim(定義.Class_Renamed(cNO).strName) & ")"

        ' Disabling CheckSS does not suppress CheckStateChanged. The handler's call back into this
        ' method is stopped by paintRunning.
        CheckSS.Enabled = False
        ' SViewFLG 0 or 1 maps to Unchecked or Checked.
        CheckSS.CheckState = 定義.SViewFLG
        CheckSS.Enabled = True
        ret = fCJcheck(cNO, x, y, i, xx)
        ' The sign of ret sets Label1's colour: positive red, negative blue, zero the system text
        ' colour; Label1 then shows i as the total hours.
        If ret > 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(255) 'RED
        ElseIf ret < 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000) '青
        Else
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)

        End If

        Label1.Text = "合計 " & Str(i) & " 時間"
        Call prnClsJYUGYO()
        ' Command9 is enabled while ItteCount is above 0, and Command10 while ItteCount is below a
        ' nonzero ItteCountMAX. Example: ItteCountMAX 5 and ItteCount 3 enable both; ItteCount 5
        ' disables Command10.
        If ItteModosi.ItteCount > 0 Then
            Command9.Enabled = True
        Else
            Command9.Enabled = False
        End If
        If ItteModosi.ItteCountMAX = 0 Or ItteModosi.ItteCount = ItteModosi.ItteCountMAX Then
            Command10.Enabled = False
        Else
            Command10.Enabled = True
        End If

        ' paintRunning is cleared before OnResize, which raises Resize so the grid is resized and the window
        ' size saved.
        paintRunning = False
        OnResize(New System.EventArgs())
        ' Header and row-height formatting is applied after prnClsJYUGYO has rebuilt the rows.
        Call FandS.DGVHead(grdJyu)
        Call FandS.DGVRowH(grdJyu, 16)

    End Sub

    Private Sub frmClassJS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        If sFin = False Then
            Exit Sub
        End If
        If Me.Visible = False Then
            Exit Sub
        End If

        ' The grid fills the form less a fixed margin: width (15W - 450/r)/15 = W - 30/r and
        ' height H - 90/r, where r is GSngSysFntHRatio. Example with r = 1: a 443 by 352 form
        ' gives a 413 by 262 grid.
        If Not (Me.WindowState = System.Windows.Forms.FormWindowState.Minimized) Then


            If 15 * Me.Width > 500 Then
                grdJyu.Width = 1 / 15 * ((15 * Me.Width) - 450 / GSngSysFntHRatio) '幅
            End If
            If 15 * Me.Height > 1400 Then
                grdJyu.Height = 1 / 15 * ((15 * Me.Height) - 1350 / GSngSysFntHRatio) '高
            End If
        End If
        ' Sizes are stored multiplied by 15 and GSngSysFntHRatio; sGetRegC divides by both to read
        ' them back.
        SaveSetting("nordaLixT", "CSIZE", "MeW", 15 * (Me.Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "CSIZE", "MeH", 15 * (Me.Height * GSngSysFntHRatio))

    End Sub

    Private Sub frmClassJS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call sSaveRegC()

    End Sub


    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub
    ''' <summary>
    ''' Opens an editor for the cell at (Colin, Rowin). Row 0 is the header and negative rows are
    ''' header clicks, so both are ignored.
    ''' </summary>
    Public Sub grdJyu_DblClick(ByVal Colin As Integer, ByVal Rowin As Integer)

        If Rowin <= 0 Then Exit Sub
        If Me.grdJyu.RowCount <= 1 Then Exit Sub

        System.Windows.Forms.Application.DoEvents()
        ' Any open editor is committed first, while JNO and SNo still name its row; changing them
        ' first would write the pending pick into the newly clicked entry.
        If comboL.Visible = True Then
            Call ComboL_Leave(comboL, New System.EventArgs())
        End If
        If comboR.Visible = True Then
            Call comboR_Leave(comboR, New System.EventArgs())
        End If
        If comboT.Visible = True Then
            Call comboT_Leave(comboT, New System.EventArgs())
        End If
        If ComboN.Visible = True Then
            Call ComboN_Leave(ComboN, New System.EventArgs())
        End If

        If TextName.Visible = True Then
            Call TextName_Leave(TextName, New System.EventArgs())
        End If
        System.Windows.Forms.Application.DoEvents()

        GrdFlg = 0
        CurRowin = Rowin

        Dim k As Rectangle
        Dim jiko, GRDSJUGYO, GRDJUGYO As Integer

        ' An empty column 7 marks a plain lesson (SNo = 0); column 6 gives JNO.
        If grdJyu(7, Rowin).Value <> "" Then
            GRDSJUGYO = CShort(grdJyu(7, Rowin).Value) 'GRDSJUGYO
        Else
            GRDSJUGYO = 0
        End If

        If grdJyu(6, Rowin).Value <> "" Then
            GRDJUGYO = CShort(grdJyu(6, Rowin).Value)
        Else
            GRDJUGYO = 0
        End If

        ' The rectangle is relative to the grid, so grdJyu.Top and Left are added to place each
        ' combo over the cell in form coordinates.
        k = grdJyu.GetCellDisplayRectangle(Colin, Rowin, False)


        If GRDSJUGYO = 0 Then
            JNO = GRDJUGYO
            SNo = 0

            ' The frmJyugyo grid is indexed by JUGYO number, so JNO is used directly to scroll it
            ' and select the row; an index beyond gintJyugyo sets JNO to 0 and no editor opens.
            If JNO <= 定義.gintJyugyo Then

                frmJyugyo.Show()
                System.Windows.Forms.Application.DoEvents()
                frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = GRDJUGYO
                frmJyugyo.Activate()
                frmJyugyo.grdJyu.ClearSelection()
                frmJyugyo.grdJyu.Item(1, JNO).Selected = True

                Me.BringToFront()
            Else
                JNO = 0
            End If
            ' Columns 0 and 1 open nothing. Columns 2 to 5 refill and show the teacher, subject,
            ' room or count combo and preselect the stored index when it is above 0, since combo
            ' item k stands for entry k.
            If GRDJUGYO > 0 Then
                Select Case Colin
                    Case 0
                    Case 1

                    Case 2
                        If JNO > 0 Then
                            TeachCHG(comboT, TCHGFlg0)
                            comboT.Top = (grdJyu.Top + k.Top)
                            comboT.Left = (grdJyu.Left + k.Left)
                            comboT.Width = k.Width
                            comboT.Visible = True
                            If 定義.JUGYO(JNO).CRLT.intT > 0 Then
                                comboT.SelectedIndex = 定義.JUGYO(JNO).CRLT.intT
                            End If
                            comboT.Focus()
                        End If

                    Case 3
                        If JNO > 0 Then
                            LessonCHG(comboL, LCHGFlg0)
                            comboL.Top = (grdJyu.Top + k.Top)
                            comboL.Left = (grdJyu.Left + k.Left)
                            comboL.Width = k.Width
                            comboL.Visible = True
                            If 定義.JUGYO(JNO).CRLT.intL > 0 Then
                                comboL.SelectedIndex = 定義.JUGYO(JNO).CRLT.intL
                            End If
                            comboL.Focus()
                        End If

                    Case 4
                        If (JNO > 0) Then
                            RoomCHG(comboR, RCHGFlg0)
                            comboR.Top = (grdJyu.Top + k.Top)
                            comboR.Left = (grdJyu.Left + k.Left)
                            comboR.Width = k.Width
                            comboR.Visible = True
                            If 定義.JUGYO(JNO).CRLT.intR > 0 Then
                                comboR.SelectedIndex = 定義.JUGYO(JNO).CRLT.intR
                            End If
                            comboR.Focus()
                        End If
                    Case 5

                        If (JNO > 0) Then
                            ComboN.Top = (grdJyu.Top + k.Top)
                            ComboN.Left = (grdJyu.Left + k.Left)
                            ComboN.Width = k.Width
                            ComboN.Visible = True
                            If 定義.JUGYO(JNO).JYU.numMAX > 0 Then
                                ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX
                            End If
                            ComboN.Focus()
                        End If

                End Select
            End If
        Else
            SNo = GRDSJUGYO
            JNO = GRDJUGYO
            ' An elective index beyond gintSJyugyo sets SNo and JNO to 0, and the JNO > 0 test
            ' below then opens no editor.
            If SNo <= 定義.gintSJyugyo Then

                frmSJyugyo.Show()
                System.Windows.Forms.Application.DoEvents()
                frmSJyugyo.ComboS.SelectedIndex = GRDSJUGYO
                Me.BringToFront()
            Else
                SNo = 0
                JNO = 0
            End If
            If JNO <= Sentaku(SNo).intCRLTMAX And JNO > 0 Then
                Select Case Colin
                    Case 0
                    Case 1

                    Case 2
                        comboT.Top = (grdJyu.Top + k.Top)
                        comboT.Left = (grdJyu.Left + k.Left)
                        comboT.Width = k.Width
                        comboT.Visible = True
                        If 定義.Sentaku(SNo).CRLT(JNO).intT > 0 Then
                            comboT.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intT
                        End If
                        comboT.Focus()
                    Case 3
                        LessonCHG(comboL, LCHGFlg0)
                        comboL.Top = (grdJyu.Top + k.Top)
                        comboL.Left = (grdJyu.Left + k.Left)
                        comboL.Width = k.Width
                        comboL.Visible = True
                        If 定義.Sentaku(SNo).CRLT(JNO).intL > 0 Then
                            comboL.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intL
                        End If
                        comboL.Focus()
                    Case 4

                        RoomCHG(comboR, RCHGFlg0)
                        comboR.Top = (grdJyu.Top + k.Top)
                        comboR.Left = (grdJyu.Left + k.Left)
                        comboR.Width = k.Width
                        comboR.Visible = True
                        If 定義.Sentaku(SNo).CRLT(JNO).intR > 0 Then
                            comboR.SelectedIndex = 定義.Sentaku(SNo).CRLT(JNO).intR
                        End If
                        comboR.Focus()

                    Case 5
                        MsgBox("ここからは変更できません。選択授業の設定を使って変更して下さい", MsgBoxStyle.OkOnly, "注意")


                End Select
            End If
        End If
        ' Keeps this form above the lesson window that was just shown.
        Me.BringToFront()
        End Sub

    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub grdJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp

        ' Enter and Space act like a double-click on the first selected cell.
        If Me.grdJyu.SelectedCells.Count > 0 Then
            Dim Rowin, Colin As Integer
            Colin = Me.grdJyu.SelectedCells.Item(0).ColumnIndex
            Rowin = Me.grdJyu.SelectedCells.Item(0).RowIndex
            Select Case e.KeyValue
                Case Keys.Enter
                    grdJyu_DblClick(Colin, Rowin)
                Case Keys.Space
                    grdJyu_DblClick(Colin, Rowin)
            End Select
        End If

    End Sub

    Private Sub grdJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyDown
        ' Enter keeps the current row selected so that KeyUp acts on it.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    Private Sub grdJyu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Call sSaveRegC()

    End Sub

    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim cy As Single = e.Y

        '1行目を合わせる
        cy = cy - grdJyu.Rows(0).Height
        If cy <= 0 Or grdJyu.RowCount <= 1 Then Exit Sub

        Dim FIRSTDISP As Integer

        FIRSTDISP = grdJyu.FirstDisplayedScrollingRowIndex
        rNO = FIRSTDISP '生徒ならば
        While cy > 0 And FIRSTDISP < grdJyu.RowCount
            cy = cy - grdJyu.Rows(e.RowIndex).Height
            FIRSTDISP = FIRSTDISP + 1
        End While
        FIRSTDISP = FIRSTDISP - 1
        If FIRSTDISP > gintJyugyo + 1 Then Exit Sub 'JUGYO
    End Sub


    ''' <summary>
    ''' The combos sit at fixed form positions taken from cell rectangles, so they are hidden once
    ''' the rows move.
    ''' </summary>
    Private Sub grdJyu_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        fx = True
        If comboT.Visible = True Then
            comboT.Visible = False
        End If
        If comboR.Visible = True Then
            comboR.Visible = False
        End If
        If comboL.Visible = True Then
            comboL.Visible = False
        End If
        If ComboN.Visible = True Then
            ComboN.Visible = False
        End If
        If TextName.Visible = True Then
            TextName.Visible = False
        End If
        fx = False
    End Sub

    Private Sub TextName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            TextName_Leave(TextName, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' Esc puts back the stored name and commits through TextName_Leave.
            TextName.Text = 定義.JUGYO(JNO).strName
            KeyAscii = 0
            TextName_Leave(TextName, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits the lesson name from TextName. A JNO past gintJyugyo first appends a new JUGYO
    ''' entry; the edit is then counted once, and for a new entry without a teacher the teacher
    ''' combo opens next.
    ''' </summary>
    Private Sub TextName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim UWRITEFLG, CC, RowIndex As Integer
        CC = grdJyu.SelectedCells.Item(0).ColumnIndex
        RowIndex = grdJyu.SelectedCells.Item(0).RowIndex


        UWRITEFLG = 0

        ' Example: gintJyugyo 20 and JNO 21 make gintJyugyo 21 and grow the array to index 22, so
        ' one cleared slot stays beyond the last entry. sItteJ is called with the new index before
        ' the count rises.
        If JNO > 定義.gintJyugyo Then
            TesuCNT = TesuCNT + 1

            ItteModosi.ItteCount = ItteModosi.ItteCount + 1

            UWRITEFLG = 1
            gintUpdateFlg = 1
            ItteModosi.sItteJ(gintJyugyo + 1)
            gintJyugyo = gintJyugyo + 1
            ReDim Preserve 定義.JUGYO(gintJyugyo + 1)
            定義.JUGYO(gintJyugyo + 1).Initialize()

            定義.JUGYO(0).strName = ""
            定義.JUGYO(0).strName1 = ""
            定義.JUGYO(0).strName2 = ""

            frmJyugyo.grdjyu_INS()

            定義.JUGYO(gintJyugyo) = New tblJYUGYO(True)
            定義.JUGYO(定義.gintJyugyo).iOPT.iNM = 定義.gintKihon.iNM.Clone

            定義.JUGYO(定義.gintJyugyo).strName = ""
            定義.JUGYO(定義.gintJyugyo).strName1 = ""
            定義.JUGYO(定義.gintJyugyo).strName2 = ""
            定義.JUGYO(定義.gintJyugyo).JYU.numMAX = 0
            ' The new entry starts with one period: position 1 of jFlg marked "○", intJnum and
            ' intKnum 1, intHOPT 10, and all class, room, lesson and teacher indices 0.
            Mid$(定義.JUGYO(定義.gintJyugyo).CRLT.jFlg, 1, 1) = "○"

            定義.JUGYO(定義.gintJyugyo).CRLT.intC = 0
            定義.JUGYO(定義.gintJyugyo).CRLT.intR = 0
            定義.JUGYO(定義.gintJyugyo).CRLT.intL = 0
            定義.JUGYO(定義.gintJyugyo).CRLT.intT = 0
            定義.JUGYO(定義.gintJyugyo).JYU.intJnum(1) = 1
            定義.JUGYO(定義.gintJyugyo).JYU.intKnum(1) = 1
            定義.JUGYO(定義.gintJyugyo).JYU.intHOPT(1) = 10

            System.Windows.Forms.Application.DoEvents()

        End If
        If Trim$(Me.TextName.Text) <> Trim$(定義.JUGYO(JNO).strName) Then
            ' UWRITEFLG 1 means the append already counted this edit step, so a rename of a new
            ' entry is not counted twice.
            If UWRITEFLG = 0 Then
                TesuCNT = TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1
                ItteModosi.sItteJ(JNO)
            End If
            定義.JUGYO(JNO).strName = Me.TextName.Text
            grdJyu(1, JNO).Value = Trim$(TextName.Text)


        End If

        TextName.Visible = False
        '先生を選択させる
        If 定義.JUGYO(JNO).CRLT.intT = 0 And GrdFlg = 0 And JNO = RowIndex Then

            comboT.Top = (grdJyu.Top + grdJyu.GetCellDisplayRectangle(CC, RowIndex, False).Top)
            comboT.Left = (grdJyu.Left + grdJyu.GetCellDisplayRectangle(CC, RowIndex, False).Left)
            comboT.Visible = True

            If JNO > 1 Then
                If 定義.JUGYO(JNO - 1).CRLT.intT > 0 Then
                    comboT.SelectedIndex = 定義.JUGYO(JNO - 1).CRLT.intT
                End If
            Else
                If 定義.JUGYO(JNO).CRLT.intT > 0 Then
                    comboT.SelectedIndex = 定義.JUGYO(JNO).CRLT.intT
                End If
            End If
            comboT.Focus()

        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
                grdJyu.Focus()
            End If
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Stores the form size and columns 0 to 5 in the same ×15 ×GSngSysFntHRatio units that
    ''' sGetRegC divides out. Example with ratio 1.25: a width of 400 is stored as 7500 and read
    ''' back as 7500 / 15 / 1.25 = 400.
    ''' </summary>
    Private Sub sSaveRegC()

        SaveSetting("nordaLixT", "CSIZE", "MeW", 15 * (Me.Width * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "CSIZE", "MeH", 15 * (Me.Height * GSngSysFntHRatio))
        SaveSetting("nordaLixT", "CSIZE", "COLW00", 15 * grdJyu.Columns(0).Width * GSngSysFntHRatio)
        SaveSetting("nordaLixT", "CSIZE", "COLW01", 15 * grdJyu.Columns(1).Width * GSngSysFntHRatio)
        SaveSetting("nordaLixT", "CSIZE", "COLW02", 15 * grdJyu.Columns(2).Width * GSngSysFntHRatio)
        SaveSetting("nordaLixT", "CSIZE", "COLW03", 15 * grdJyu.Columns(3).Width * GSngSysFntHRatio)
        SaveSetting("nordaLixT", "CSIZE", "COLW04", 15 * grdJyu.Columns(4).Width * GSngSysFntHRatio)
        SaveSetting("nordaLixT", "CSIZE", "COLW05", 15 * grdJyu.Columns(5).Width * GSngSysFntHRatio)

    End Sub
    Private Sub sGetRegC()

        ' A missing MeW defaults to 5860, and any width below 5860/ratio in stored units resets to
        ' 443/ratio. Example with ratio 1: a stored 3000 gives 200, and 3000 < 5860 resets it.
        Me.Width = 1 / 15 * CSng(GetSetting("nordaLixT", "CSIZE", "MeW", CStr(5860))) / GSngSysFntHRatio '幅
        If 15 * Me.Width < 5860 / GSngSysFntHRatio Then
            Me.Width = 443 / GSngSysFntHRatio '幅
        End If
        ' A missing MeH defaults to the current height; anything below 4000/ratio in stored units
        ' resets to 352/ratio. Example with ratio 1: a stored 3000 gives 200, and 3000 < 4000
        ' resets it.
        Me.Height = 1 / 15 * CSng(GetSetting("nordaLixT", "CSIZE", "MeH", CStr(15 * Me.Height))) / GSngSysFntHRatio  '高
        If 15 * Me.Height < 60000 / 15 / GSngSysFntHRatio Then
            Me.Height = 352 / GSngSysFntHRatio '高
        End If

        ' Missing column widths default to 900, which gives 60/ratio, the same width
        ' Command12_Click uses.
        grdJyu.Columns(0).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW00", CStr(60 * 15)) / GSngSysFntHRatio '幅
        grdJyu.Columns(1).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW01", CStr(60 * 15)) / GSngSysFntHRatio '幅
        grdJyu.Columns(2).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW02", CStr(60 * 15)) / GSngSysFntHRatio '幅
        grdJyu.Columns(3).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW03", CStr(60 * 15)) / GSngSysFntHRatio '幅
        grdJyu.Columns(4).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW04", CStr(60 * 15)) / GSngSysFntHRatio '幅
        grdJyu.Columns(5).Width = 1 / 15 * GetSetting("nordaLixT", "CSIZE", "COLW05", CStr(60 * 15)) / GSngSysFntHRatio '幅

    End Sub


    Private Sub frmClassJS_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Moves focus to the grid so that it takes the following wheel input.
        grdJyu.Focus()

    End Sub

    Private Sub grdJyu_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdJyu.ColumnWidthChanged
        ' Each width change after loading is saved at once, so the stored widths match the screen
        ' when the form next opens.
        If sFin = False Then Exit Sub
        Call sSaveRegC()

    End Sub

End Class
