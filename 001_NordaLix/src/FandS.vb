Public Module FandS

    Public CURico As Icon
    Public CurBring As Cursor

    Public Function ClsP(ByVal PicBox As PictureBox) As Boolean
        Dim br As Boolean
        ' A Bitmap cannot have a zero dimension, so a collapsed box keeps its old image and the
        ' function returns False.
        If PicBox.Width > 0 AndAlso PicBox.Height > 0 Then
            PicBox.Image = New Bitmap(PicBox.Width, PicBox.Height)
            br = True
        End If

        Return br

    End Function
    ''' <summary>
    ''' The name CntMake uses for ClsP: a blank image the size of the box, False for a collapsed box.
    ''' </summary>
    Public Function ResetPictureBoxImage(ByVal PicBox As PictureBox) As Boolean
        Return ClsP(PicBox)
    End Function
    Public Function SentakuStrings(ByVal Sno As Integer) As String

        ' Index 0 is excluded. An out-of-range Sno falls through and returns Nothing.
        If Sno > 0 AndAlso 定義.Sentaku.Length() > 1 AndAlso Sno <= 定義.Sentaku.Length() - 1 Then

            Dim strBuf As String = ""
            ' Class names are joined with no separator.
            Array.ForEach(Of 定義.tblCRLT)(定義.Sentaku(Sno).CRLT, Sub(tbCRLT)
                                                                 strBuf += 定義.Class_Renamed(tbCRLT.intC).strName
                                                             End Sub)
            Return strBuf
        End If

    End Function
    Public Sub IcnMakeT2(ByRef NIcn As Icon, ByRef DIcn As Bitmap, ByVal Frm As Form)
        Dim IcnW, IcnH As Single
        ' This icon is cloned before the arrows are drawn, so PictIcnDrg shows the plain image and
        ' PictIcnDrg2 shows it with the arrows. The clone rectangle is the cursor size, so DIcn
        ' must be at least that big.
        NIcn = Icon.FromHandle(DIcn.Clone(New Rectangle(0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height), Imaging.PixelFormat.DontCare).GetHicon)

        Dim g As Graphics
        g = Graphics.FromImage(CType(DIcn, Image))
        ' CInt(True) is -1 in VB, so Abs(...) * 2 adds 2 only when a tenth of the cursor width is
        ' zero or less. A 32-pixel cursor gives a 3.2 pen with nothing added.
        Dim p As Pen = New Pen(Brushes.Red, SystemInformation.CursorSize.Width / 10 + Math.Abs(CInt(SystemInformation.CursorSize.Width / 10 <= 0)) * 2)

        p.SetLineCap(Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Round)
        IcnW = SystemInformation.CursorSize.Width / 20 : IcnH = SystemInformation.CursorSize.Height / 20
        Dim LineP1() As PointF = {New PointF(4 * IcnW, IcnH * 16), New PointF(3 * IcnW, IcnH * 10), New PointF(4 * IcnW, IcnH * 4)}
        g.DrawCurve(p, LineP1)
        Dim LineP2() As PointF = {New PointF(16 * IcnW, IcnH * 4), New PointF(IcnW * 17, IcnH * 10), New PointF(IcnW * 16, IcnH * 16)}
        g.DrawCurve(p, LineP2)
        Dim DIcn2 As Icon
        DIcn2 = Icon.FromHandle(DIcn.Clone(New Rectangle(0, 0, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height), Imaging.PixelFormat.DontCare).GetHicon)
        PictIcnDrg2 = New Cursor(DIcn2.Handle)

        PictIcnDrg = New Cursor(NIcn.Handle)
        ' The caller's bitmap is disposed here even though it is passed ByRef, so it must not be
        ' used after this call.
        DIcn.Dispose()
    End Sub
    Public Function CMBGetItemString(ByVal cntComb As ComboBox, ByVal Index As Integer) As String
        ' An Index outside Items throws. The text follows the combo box's display formatting.
        Return cntComb.GetItemText(cntComb.Items(Index))
    End Function
    Public Sub DGV_DeleteAll(ByRef cntDGV As DBDataGridView)
        If cntDGV.SelectedCells IsNot Nothing Then
            If cntDGV.SelectedCells.Count > 0 Then
                For Each DGVCEL As DataGridViewCell In cntDGV.SelectedCells
                    DGVCEL.Value = Nothing
                Next
                ' EndEdit commits the cleared values to the cell being edited.
                cntDGV.EndEdit()
            End If
        End If
    End Sub
    Public Sub ClsP(ByVal Cnt As Control)
        Cnt.BackgroundImage = Nothing
        ' There is no size guard here, so a zero-width or zero-height control throws.
        Cnt.BackgroundImage = New Bitmap(Cnt.Width, Cnt.Height)
    End Sub
    Public Sub DGVconvertALL(ByRef cntDGV As DBDataGridView, ByVal CinD As Integer)
        If cntDGV.RowCount > 0 And cntDGV.ColumnCount > 0 Then
            If TypeOf cntDGV(CinD, 0) Is DataGridViewCheckBoxCell Then
                Dim ByH As Boolean
                ' A String value in row 0 counts as True only when it equals the header text. A
                ' Boolean value is inverted. Any other value, including Nothing, leaves ByH False,
                ' so every row is cleared.
                If TypeOf cntDGV(CinD, 0).Value Is String Then
                    ByH = cntDGV(CinD, 0).Value = cntDGV.Columns(CinD).HeaderText
                ElseIf TypeOf cntDGV(CinD, 0).Value Is Boolean Then
                    ByH = Not cntDGV(CinD, 0).Value
                End If
                ' Row 0 is included, so a header row holding check boxes is overwritten too.
                For Ri = 0 To cntDGV.RowCount - 1
                    cntDGV(CinD, Ri).Value = ByH
                Next
            End If
        End If
    End Sub
    Public Function DGVSTRconvRow(ByVal rowDGV As DataGridViewRow) As String
        Dim OuT As String = ""
        For I = 0 To rowDGV.Cells.Count - 1
            If TypeOf rowDGV.Cells(I) IsNot DataGridViewCheckBoxCell Then
                ' Commas are removed from text cells so the comma stays a safe field separator. A
                ' checked box exports its column header, and an unchecked one exports an empty
                ' field.
                OuT &= Replace(rowDGV.Cells(I).Value, ",", "")
            Else
                If TypeOf rowDGV.Cells(I) Is DataGridViewCheckBoxCell Then
                    If TypeOf rowDGV.Cells(I).Value Is Boolean AndAlso rowDGV.Cells(I).Value = True Then
                        ' Columns(I) assumes the cell index equals the column index.
                        OuT &= rowDGV.Cells(I).DataGridView.Columns(I).HeaderText
                    ElseIf TypeOf rowDGV.Cells(I).Value Is String AndAlso rowDGV.Cells(I).DataGridView.Columns(I).HeaderText = rowDGV.Cells(I).Value Then
                        OuT &= rowDGV.Cells(I).DataGridView.Columns(I).HeaderText
                    End If
                End If

            End If
            If I <> rowDGV.Cells.Count - 1 Then
                OuT &= ","
            End If
        Next
        Return OuT
    End Function
    Public Sub DGVWrap(ByRef cntDGV As DBDataGridView)
        If cntDGV.ColumnCount > 0 Then
            For Each DGVCOL As DataGridViewColumn In cntDGV.Columns
                DGVCOL.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                ' Only this overload also zeroes the cell padding.
                DGVCOL.DefaultCellStyle.Padding = New Padding(0, 0, 0, 0)
            Next
        End If

    End Sub
    Public Sub DGVWrap(ByRef cntDGV As DataGridView)
        If cntDGV.ColumnCount > 0 Then
            For Each DGVCOL As DataGridViewColumn In cntDGV.Columns
                DGVCOL.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
        End If

    End Sub
    Public Sub DGVHead(ByRef cntDGV As DataGridView)
        ' Row 0 must exist. It becomes a frozen, read-only header row, which the paste routines
        ' then skip.
        With cntDGV.Rows(0)
            .DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control                                                                                        '保護色を選択
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Frozen = True
            .ReadOnly = True
        End With
        DGVWrap(cntDGV)
    End Sub
    Public Sub DGVHead(ByRef cntDGV As DBDataGridView)
        With cntDGV.Rows(0)
            .DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control                                                                                        '保護色を選択
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Frozen = True
            .ReadOnly = True
        End With
        DGVWrap(cntDGV)
    End Sub
    Public Sub DGVRowH(ByRef cntDGV As DataGridView, ByVal Hei As Integer)
        ' Hei is divided by the font ratio and rounded to Integer, so 20 at 1.25 gives 16. The
        ' column header is kept 3 pixels taller than the rows.
        Dim HeiAF As Integer = Hei / GSngSysFntHRatio
        cntDGV.RowTemplate.Height = HeiAF
        cntDGV.Enabled = False
        If cntDGV.RowCount >= 1 Then
            For I = 0 To cntDGV.RowCount - 1
                cntDGV.Rows(I).Height = HeiAF
            Next
        End If
        cntDGV.ColumnHeadersHeight = HeiAF + 3
        cntDGV.Enabled = True
    End Sub
    Public Sub DGVRowH(ByRef cntDGV As DBDataGridView, ByVal Hei As Integer)
        Dim HeiAF As Integer = Hei / GSngSysFntHRatio
        cntDGV.RowTemplate.Height = HeiAF
        cntDGV.SuspendLayout()
        If cntDGV.RowCount >= 1 Then
            For I = 0 To cntDGV.RowCount - 1
                cntDGV.Rows(I).Height = HeiAF
            Next
        End If
        cntDGV.ColumnHeadersHeight = HeiAF + 3
        ' False skips an immediate layout pass, and the new heights apply on the next layout.
        cntDGV.ResumeLayout(False)
    End Sub
    Public Sub DGVColWidAdjust(ByRef cntDGV As DBDataGridView)
        cntDGV.SuspendLayout()
        Dim I As Integer
        If cntDGV.ColumnCount >= 1 Then
            For I = 0 To cntDGV.ColumnCount - 1
                ' Each call divides the current width again. At a ratio of 1.25 a width of 100
                ' becomes 80, then 64 on a second call.
                cntDGV.Columns(I).Width = cntDGV.Columns(I).Width / GSngSysFntHRatio
            Next
        End If
        cntDGV.ResumeLayout(False)
    End Sub
    Public Sub DGVColWidAdjust(ByRef cntDGV As DataGridView)
        cntDGV.SuspendLayout()
        Dim I As Integer
        If cntDGV.ColumnCount >= 1 Then
            For I = 0 To cntDGV.ColumnCount - 1
                cntDGV.Columns(I).Width = cntDGV.Columns(I).Width / GSngSysFntHRatio
            Next
        End If
        cntDGV.ResumeLayout(False)
    End Sub
    Public Function DGVClipPrepare(ByRef cntDGV As DBDataGridView, ByRef ClipRows() As String) As Boolean
        DGVClipPrepare = False
        If Clipboard.ContainsText Then
            ' Split on vbCrLf alone, so text copied with a trailing CRLF gives a final empty line,
            ' and so one extra row.
            ClipRows = Split(Clipboard.GetText(), vbCrLf)
            Array.ForEach(Of String)(ClipRows, Sub(str) Replace(str, vbLf, ""))
            Array.ForEach(Of String)(ClipRows, Sub(str) Replace(str, vbCr, ""))
            DGVClipPrepare = True
        Else
            ' Only direct children of the form are searched. Every status label on a top-level
            ' StatusStrip gets the message, and the function returns False.
            For Each ctrl As Control In cntDGV.FindForm.Controls
                If TypeOf ctrl Is StatusStrip Then
                    Dim ctrS As StatusStrip
                    ctrS = CType(ctrl, StatusStrip)
                    For Each o As ToolStripItem In ctrS.Items
                        If TypeOf o Is ToolStripStatusLabel Then
                            o.Text = "クリップボードにデータがありません。"
                        End If

                    Next
                End If
            Next
        End If
    End Function
    Public Function DGVPaste(ByRef cntDGV As DBDataGridView, ByVal force As Boolean) As Boolean
        Dim Ri, Xi As Integer
        Dim ClipRows() As String
        Dim ItemCut() As String
        If Not DGVClipPrepare(cntDGV, ClipRows) Then
            Return False
        End If
        If cntDGV.SelectedCells.Count = 0 Then
            Return False
        End If
        Dim iX0 As Integer = cntDGV.SelectedCells(0).ColumnIndex
        Dim iY0 As Integer = cntDGV.SelectedCells(0).RowIndex
        ' Row 0 frozen by DGVHead is the header row, so a paste started on it moves down one row.
        If iY0 = 0 And cntDGV.Rows(iY0).Frozen Then
            iY0 += 1
        End If
        ' The grid grows to fit every clipboard line before any row is written. A later rejection
        ' leaves the added rows and the rows already pasted in place.
        If iY0 + ClipRows.Length > cntDGV.RowCount Then
            cntDGV.RowCount = iY0 + ClipRows.Length
        End If
        For I = 0 To ClipRows.Length - 1
            If iX0 > 0 Then
                ' Leading tabs pad the row so item indices match column indices. With iX0 = 2,
                ' "a<Tab>b" splits to {"", "", "a", "b"}.
                For Xi = 0 To iX0 - 1
                    ClipRows(I) = vbTab & ClipRows(I)
                Next
            End If
            ItemCut = Split(ClipRows(I), vbTab)
            If cntDGV.ColumnCount < ItemCut.Length + iX0 Then
                If Not force Then
                    Return False
                Else
                    ReDim Preserve ItemCut(cntDGV.ColumnCount - 1)
                End If
            End If
            For Xi = iX0 To cntDGV.Columns.Count - 1
                ' When a column is hidden, an empty item is inserted at its index so it takes no
                ' clipboard value. With column 3 hidden, items {.., "a", "b"} at 2 and 3 become
                ' "a" at 2, empty at 3 and "b" at 4.
                If Not cntDGV.Columns(Xi).Visible AndAlso Xi <= ItemCut.Length Then
                    Dim tCut(ItemCut.Length) As String
                    Array.Copy(ItemCut, tCut, Xi)
                    Array.Copy(ItemCut, Xi, tCut, Xi + 1, ItemCut.Length - Xi)
                    ReDim ItemCut(ItemCut.Length)
                    Array.Copy(tCut, ItemCut, tCut.Length)
                End If
            Next
            ' SetValues fills from column 0, so the padding items are written into the cells left
            ' of the anchor as well.
            cntDGV.Rows(iY0 + I).SetValues(ItemCut)
        Next

    End Function
    Public Function DGVPasteT(ByRef cntDGV As DBDataGridView, ByRef force As Boolean) As Boolean
        Dim Ri, Xi, Ji, OptC As Integer
        Dim ClipRows() As String
        Dim ItemCut() As String
        If Not DGVClipPrepare(cntDGV, ClipRows) Then
            MsgBox("貼り付けに失敗しました。クリップボードにデータがありません。")
            Return False
        End If
        If cntDGV.SelectedCells.Count = 0 Then
            MsgBox("貼り付けるセルの開始位置を指定してください。")
            Return False
        End If
        Dim iX0 As Integer = cntDGV.SelectedCells(0).ColumnIndex
        Dim iY0 As Integer = cntDGV.SelectedCells(0).RowIndex
        If iY0 = 0 And cntDGV.Rows(iY0).Frozen Then
            iY0 += 1
        End If
        If iY0 + ClipRows.Length > cntDGV.RowCount Then
            cntDGV.RowCount = iY0 + ClipRows.Length
        End If
        For I = 0 To ClipRows.Length - 1
            If iX0 > 0 Then
                For Xi = 0 To iX0 - 1
                    ClipRows(I) = vbTab & ClipRows(I)
                Next
            End If
            ItemCut = Split(ClipRows(I), vbTab)
            If cntDGV.ColumnCount < ItemCut.Length + iX0 Then
                If Not force Then
                    If MsgBox("貼り付け元のデータと適合しません。強制的に貼り付けを実行しますか？", vbYesNo) = vbYes Then
                        ReDim Preserve ItemCut(cntDGV.ColumnCount - 1)
                        ' After one confirmation force stays True, so the remaining rows are
                        ' trimmed without asking again and the caller sees the choice through
                        ' ByRef.
                        force = True
                    Else
                        Return False
                    End If
                Else
                    ReDim Preserve ItemCut(cntDGV.ColumnCount - 1)
                End If
            End If
            ' Cells are written one by one from iX0, so the padding items never reach the columns
            ' left of the anchor.
            For Xi = iX0 To ItemCut.Length - 1
                If TypeOf cntDGV.Rows(iY0 + I).Cells(Xi) Is DataGridViewTextBoxCell Then
                    cntDGV.Rows(iY0 + I).Cells(Xi).Value = ItemCut(Xi)
                ElseIf TypeOf cntDGV.Rows(iY0 + I).Cells(Xi) Is DataGridViewCheckBoxCell Then
                    ' A comma list is matched to successive columns by header text. Each part that
                    ' contains the next column's header ticks that cell. Cells are only ever set
                    ' True here, never cleared.
                    If InStr(ItemCut(Xi), ",") > 0 Then
                        Dim tCHK() As String
                        tCHK = Split(ItemCut(Xi), ",")
                        For Ji = 0 To tCHK.Length - 1
                            ' Only the grid named DGVteach stops before running past the last
                            ' column.
                            If cntDGV.Name = "DGVteach" And Xi + Ji > cntDGV.ColumnCount - 1 Then
                                Exit For
                            End If
                            If InStr(tCHK(Ji), cntDGV.Columns(Xi + Ji).HeaderText) > 0 Then
                                cntDGV.Rows(iY0 + I).Cells(Xi + Ji).Value = True
                            End If

                        Next
                    Else
                        ' A single value ticks the cell only when it contains this literal.
                        If InStr(ItemCut(Xi), "非常勤") > 0 Then
                            cntDGV.Rows(iY0 + I).Cells(Xi).Value = True
                        End If
                    End If
                End If
            Next
        Next
        cntDGV.EndEdit()
    End Function
    Public Sub ClassPicture1_Paint(ByRef pBox As PictureBox, ByVal cno As Integer, ByVal fonSZ As Single, Optional ByVal JyuFLG As Integer = 0, Optional ByVal sjFlg As Short = 0, Optional ByVal intSSJJ As Integer = 0)

        Dim CB As TENAOSI.tblTEIAN
        Dim HK As AIgogo.tblHYOUKA
        Dim i, j, K, Xi, Yi, od, ss, itteFLG As Integer
        Dim odw As Single  'カレント表示
        Dim x, y, w, h, p, q, HFonSZ, FonM, colorCI, colorFI As Single
        Dim hh As Single

        Dim dd As Object
        Dim sFlg, colorT, NowItte, ItteModosiQ, sHo, OptC As Integer
        Dim strOut As String
        Dim sjctX, sjctY As Single
        Dim Dframe, colorL, ClsPenSize, FonT2 As Single
        Dim pCI, pCF As Color
        colorL = 2 : ClsPenSize = 2
        ' 1.333 converts points to pixels at 96 DPI and is used as the height of one text line.
        ' The second line is drawn one HFonSZ lower.
        HFonSZ = fonSZ * 1.333F

        Dim tdd As System.Drawing.Graphics
        Dim selSize As SizeF

        ' Each cell takes 0.95 of a stride plus a 0.05 margin. With gintDay = 5 the divisor is
        ' 4.8, so a 480-wide box gives w = 100, a stride p = 95 and a drawn width x = 90.
        w = pBox.ClientSize.Width / (gintDay * 0.05 + gintDay * 0.9 + 0.05)
        h = pBox.ClientSize.Height / (gintHour * 0.05 + gintHour * 0.9 + 0.05)
        x = w * 0.9 : p = w * 0.95 : y = h * 0.9 : q = h * 0.95

        Call fandS.ClsP(pBox)
        tdd = Graphics.FromImage(pBox.Image)

        pBox.Font = fandS.CFontSize(pBox.Font, fonSZ)
        For I = 1 To gintDay
            sjctX = p * (I - 1) + p * 0.05
            For J = 1 To gintHour   '表示時限は固定

                sjctY = q * (J - 1) + q * 0.07
                K = Class_Renamed(cno).iOPT.iNM(I, J)
                sFlg = 0 : sHo = 0
                ss = InClass(cno).DDHH(I, J).intNum(0)
                itteFLG = 0
                ' Only when JyuFLG = 1 does the HOPT category replace the picture index K taken
                ' from iOPT. sFlg is 1 for codes 10 to 23, 2 for codes 30 to 43, and 0 otherwise.
                If JyuFLG = 1 Then

                    Select Case InClass2(cno).DDHH(I, J).intHOPT(1)
                        Case 0, 1, 2, 3 '日、小、中、高、特等
                        Case 10            ' 書写
                            K = 2
                            sFlg = 1
                        Case 11, 12, 13   ' 選択　国語　英語　数学
                            K = 58
                            sFlg = 1
                        Case 20             ' 日本語
                            K = 6
                            sFlg = 1
                        Case 21, 22, 23  '中(国語、社会、数学、理科、英語、保健体育、技術、家庭、音楽、美術、道徳、特別活動、総合的な学習の時間 選択
                            K = 62
                            sFlg = 1
                        Case 30             ' 自立活動
                            K = 3
                            sFlg = 2
                        Case 31, 32, 33    ' 選択　書写　図工
                            K = 59
                            sFlg = 2
                        Case 40             ' 自立活動
                            K = 4
                            sFlg = 2
                        Case 41, 42, 43    ' 自立活動
                            K = 60
                            sFlg = 2
                        Case 90, 91               ' 通級　日本語、自立
                            K = 41
                        Case 99            ' その他
                            K = 49
                    End Select
                End If
                CB.intDDD = I
                CB.intDHH = J
                CB.intJnum = InClass2(cno).DDHH(I, J).intJnum(1)
                CB.intKnum = InClass(cno).DDHH(I, J).intKnum(1)     '授業名、教員名のコードにあわせ１コマ目時間数
                CB.intNum = InClass(cno).DDHH(I, J).intNum(1)
                CB.intLEN = 1
                ' A code of exactly 29 takes the fWatchS path here but falls into the lesson
                ' branch when the text is drawn further down.
                If InClass2(cno).DDHH(I, J).intHOPT(1) < 29 Then
                    CB.intSJ = 1
                    ' HK is filled by fWatchJ or fWatchS, and its StatFLG later picks the warning
                    ' frame colour.
                    dd = AIgogo.fWatchJ(CB, HK)
                    If sjFlg = 1 And intSSJJ = InClass(cno).DDHH(I, J).intNum(1) Then
                        itteFLG = 1
                    End If

                Else
                    CB.intSJ = 2
                    dd = AIgogo.fWatchS(CB, HK)
                    If sjFlg = 2 And intSSJJ = InClass(cno).DDHH(I, J).intNum(1) Then
                        itteFLG = 1
                    End If
                End If
                ' Later drawing covers earlier drawing. The picture goes first, then the mask
                ' lines, then the frames and text, and the magenta frame goes last.
                Call PRcaMaker(ClsO(K), tdd, sjctX, sjctY, x, y) '曜日・時限のpictureに記載
                If JyuFLG = 1 Then
                    ' gintMASK.iNM(0, 0) works as an on switch. When this diagonal and the one
                    ' from fTeachMASKCheck are both drawn, they form an X.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(I, J) > 0 Then
                        Call POLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 自立　学校間教員＞４日　TEACH
                    If AIgogo.fTeachMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), InClass(cno).DDHH(I, J).intKnum(1)) Then
                        Call POLNMaker(tdd, sjctX + x, sjctY, sjctX, sjctY + y, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 自立　クラスローテーション２日を超える場合　クラス
                    If gintClassMASK > 0 And Class_Renamed(cno).optMASK > 0 Or AIgogo.fClassMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), 0) Then
                        Call POLNMaker(tdd, sjctX + x, sjctY + y / 2, sjctX, sjctY + y / 2, RGB(255, 0, 0), ClsPenSize)
                    End If
                    '/// 選択、一日の複数授業　レッスン
                    If AIgogo.fLessonMASKCheck(InClass(cno).DDHH(I, J).intNum(1), InClass2(cno).DDHH(I, J).intHOPT(1), 0) Then
                        ' This is the same horizontal midline as the class mask, so the two marks
                        ' cannot be told apart.
                        Call POLNMaker(tdd, sjctX + x, sjctY + y / 2, sjctX, sjctY + y / 2, RGB(255, 0, 0), ClsPenSize)
                    End If
                End If

                ' Only the first-slot code decides the item state, even when ss shows more than
                ' one entry.
                od = InClass(cno).DDHH(I, J).intNum(1)  '１コマ目コードのみで判定
                NowItte = ItteModosi.sItteModosiTZN(sFlg, od, 0, I, J)
                '/// 15時間以上の支援指導　カレントフレーム
                If JyuFLG = 1 Then
                    If ItteModosi.gintItteView > 0 And NowItte > 0 Then
                        Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(0, 0, 255), ClsPenSize)
                    End If
                    If gintJOHOV = 0 Then
                        ' Status 4 to 6 draws a yellow frame and 7 to 9 a red frame over the same
                        ' rectangle as the blue frame, so the later colour covers it.
                        Select Case HK.StatFLG
                            Case 4, 5, 6
                                Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 240, 0), ClsPenSize)
                            Case 7, 8, 9
                                Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 10, 0), ClsPenSize)
                        End Select
                    End If
                    '''自立活動　クラスを表示
                    If InClass2(cno).DDHH(I, J).intHOPT(1) > 29 Then
                        OptC = InClass(cno).DDHH(I, J).intNum(1)
                        If gintSColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Sentaku(OptC).lngColor)
                        End If
                        strOut = MainAndSub.fstrSSName(CShort(OptC), InClass2(cno).DDHH(I, J).intJnum(1), 0, CShort(cno), 0)
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + q * 0.05, pBox.Font, pBox.ForeColor, tdd, strOut)
                        Call colorSet.picPrnSentakuT(pBox, OptC, InClass2(cno).DDHH(I, J).intJnum(1), 1, cno, InClass(cno).DDHH(I, J).intKnum(1), p * (I - 1) + p * 0.1, q * (J - 1) + HFonSZ + q * 0.05, tdd)
                    Else
                        OptC = InClass(cno).DDHH(I, J).intNum(1)
                        If gintLColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(OptC).CRLT.intL).lngColor)
                        End If
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Trim(Lesson(JUGYO(OptC).CRLT.intL).strName))
                        If gintTColorFlg = 0 Then
                            pBox.ForeColor = ColorTranslator.FromOle(0)
                        Else
                            pBox.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(OptC).CRLT.intT).lngColor)
                        End If
                        Call PSTRMaker(p * (I - 1) + p * 0.1, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Trim(Teach(JUGYO(OptC).CRLT.intT).strName))
                    End If
                    pBox.ForeColor = ColorTranslator.FromOle(0)
                    If ss > 1 And gintOPTDBLV = 0 Then
                        ' dd holds the current point size so the font can be shrunk to 60% for the
                        ' count and then rebuilt.
                        dd = pBox.Font.SizeInPoints
                        pBox.Font = fandS.CFontSize(pBox.Font, dd * 0.6)
                        ' Str puts a leading space before positive numbers and Right keeps two
                        ' characters. ss = 7 gives " 7" and ss = 12 gives "12", so counts up to 99
                        ' fit right-aligned.
                        Call PSTRMaker(p * I - 20 - HFonSZ, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, Microsoft.VisualBasic.Right("  " & Str(ss), 2))
                        pBox.Font = fandS.CFontSize(pBox.Font, dd)
                    ElseIf ss > 1 And gintOPTDBLV = 1 Then
                        Call PRFLMaker(tdd, sjctX + x, sjctY, sjctX + x + 2, sjctY + y + 2, RGB(0, 0, 0))
                        Call PRFLMaker(tdd, sjctX, sjctY + y, sjctX + x + 2, sjctY + y + 2, RGB(0, 0, 0))
                        ' Only one character is drawn here, so counts above 9 show as "*". The two
                        ' filled strips along the right and bottom edges mark the cell as holding
                        ' several entries.
                        strOut = Str(CDbl(Trim(ss)))
                        If ss > 9 Then
                            strOut = "*"
                        End If
                        pBox.ForeColor = ColorTranslator.FromOle(0)
                        Call PSTRMaker(p * I - 20 - HFonSZ, q * (J - 1) + HFonSZ + q * 0.05, pBox.Font, pBox.ForeColor, tdd, strOut)
                    End If
                End If
                If itteFLG > 0 And JyuFLG = 1 Then
                    Call PRLNMaker(tdd, sjctX, sjctY, sjctX + x, sjctY + y, RGB(255, 0, 240), ClsPenSize)
                End If
            Next
        Next
    End Sub
    Public Sub PRcaMaker(ByVal kmBMP2 As Bitmap, ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single)
        kmGPC.DrawImage(kmBMP2, x, y, Wid, Hei)
    End Sub
    Public Sub TRcaMaker(ByVal kmBMP2 As Bitmap, ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single)
        kmGPC.DrawImage(kmBMP2, x, y, Wid, Hei)
    End Sub
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Dim BRUSH1 As Brush
        BRUSH1 = New SolidBrush(colorC)
        kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, New StringFormat(StringFormatFlags.NoClip))
    End Sub
    Public Sub PSTRMakerXP(ByRef x As Single, ByRef y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Dim BRUSH1 As Brush
        BRUSH1 = New SolidBrush(colorC)
        kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, New StringFormat(StringFormatFlags.NoClip))
        ' x is ByRef and moves past the drawn text by its measured width times 1.33, so repeated
        ' calls place strings side by side.
        x += kmGPC.MeasureString(STRS, STRFONT).Width * 1.33F
    End Sub
    Public Sub TSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Dim BRUSH1 As Brush
        BRUSH1 = New SolidBrush(colorC)
        kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, New StringFormat(StringFormatFlags.NoClip))
    End Sub
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByRef sSize As SizeF, ByVal STRS As String)
        Dim BRUSH1 As Brush
        sSize = kmGPC.MeasureString(STRS, STRFONT)
        BRUSH1 = New SolidBrush(colorC)
        kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, New StringFormat(StringFormatFlags.NoClip))
    End Sub
    Public Sub PRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal PenSize As Single)
        kmGPC.DrawRectangle(New Pen(ColorTranslator.FromOle(colorIN), PenSize), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub TRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal PenSize As Single)
        kmGPC.DrawRectangle(New Pen(ColorTranslator.FromOle(colorIN), PenSize), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub PRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorC As Color, ByVal PenSize As Single)
        kmGPC.DrawRectangle(New Pen(colorC, PenSize), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub PRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer)
        kmGPC.FillRectangle(New SolidBrush(ColorTranslator.FromOle(colorIN)), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub TRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer)
        kmGPC.FillRectangle(New SolidBrush(ColorTranslator.FromOle(colorIN)), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub PRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorC As Color)
        kmGPC.FillRectangle(New SolidBrush(colorC), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub PFNLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorF As Color, ByVal colorL As Color, ByVal PenSize As Single)
        kmGPC.FillRectangle(New SolidBrush(colorF), x, y, x2 - x, y2 - y)
        kmGPC.DrawRectangle(New Pen(colorL, PenSize), x, y, x2 - x, y2 - y)
    End Sub
    Public Sub POLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal Pensize As Single)
        kmGPC.DrawLine(New Pen(ColorTranslator.FromOle(colorIN), Pensize), x, y, x2, y2)
    End Sub
    Public Sub PELLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal wid As Single, ByVal hei As Single, ByVal colorIN As Integer, ByVal Pensize As Single)
        kmGPC.DrawEllipse(New Pen(ColorTranslator.FromOle(colorIN), Pensize), x, y, wid, hei)
    End Sub
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        ' The size is scaled by GSngSysFntHRatio. Abs keeps a negative size from reaching Font,
        ' but a zero size still throws.
        Return New Font(fnt.FontFamily, Math.Abs(FSize * GSngSysFntHRatio))
    End Function
    ''' <summary>
    ''' With ConsiderRatio the size is scaled by GSngSysFntHRatio as in the two-argument form;
    ''' without it the size is used as given, with NFontSize's floor of 0.1.
    ''' </summary>
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single, ByVal ConsiderRatio As Boolean) As Font
        If ConsiderRatio Then Return CFontSize(fnt, FSize)
        Return NFontSize(fnt, FSize)
    End Function
    Public Function NFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        ' Font rejects a size of zero or less, so such sizes are replaced by 0.1.
        If FSize > 0 Then
            Return New Font(fnt.FontFamily, Math.Abs(FSize))
        Else
            Return New Font(fnt.FontFamily, CSng(Math.Abs(0.1)))
        End If

    End Function
    Public Function RSWid(ByVal STR As String, ByVal fnt As Font) As Single
        ' This is a rough width of length times point size: 4 characters at 10 pt give 40.
        Return STR.Length * fnt.SizeInPoints
    End Function
    ''' <summary>
    ''' Only Strikeout or Regular is applied, so bold or italic on the source font is dropped.
    ''' </summary>
    Public Function CFontStrike(ByVal fnt As Font, ByVal Bol As Boolean) As Font
        If Bol Then
            Return New Font(fnt.FontFamily, fnt.Size, FontStyle.Strikeout)
        Else
            Return New Font(fnt.FontFamily, fnt.Size, FontStyle.Regular)
        End If
    End Function
    Public Function IntState(ByVal ConvInt As Integer) As CheckState
        ' Only positive values are checked. Zero and negative values are unchecked.
        If ConvInt > 0 Then
            Return CheckState.Checked
        Else
            Return CheckState.Unchecked
        End If
    End Function

End Module
