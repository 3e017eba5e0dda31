' Shared helpers for WinForms screens, covering three areas. The first is grid work: header-row
' styling, row and column sizing, filling or clearing cells, turning a row into text, and pasting
' tab-separated clipboard text into a DBDataGridView. The second is thin GDI+ wrappers that draw
' rectangles, lines, ellipses, images and text, with colors given either as OLE integers or as
' Color values. The third is font helpers that scale sizes by the shared ratio GSngSysFntHRatio,
' while row heights and column widths are divided by that same ratio. DGVHead freezes row 0, and
' both paste routines step past a frozen row 0. The comma-joined text made by DGVSTRconvRow uses
' header text for checked boxes, which is the form DGVPasteT matches against headers.
Partial Public Module FandS

    Public CURico As Icon
    Public CurBring As Cursor

    Public Function ClsP(ByVal PicBox As PictureBox) As Boolean
        Dim imageMade As Boolean
        ' A Bitmap cannot be made with a zero width or height, so a collapsed box keeps its
        ' current image and the function returns False.
        If PicBox.Width > 0 AndAlso PicBox.Height > 0 Then
            PicBox.Image = New Bitmap(PicBox.Width, PicBox.Height)
            imageMade = True
        End If

        Return imageMade

    End Function
    ''' <summary>
    ''' The name CntMake uses for ClsP: a blank image the size of the box, False for a collapsed box.
    ''' </summary>
    Public Function ResetPictureBoxImage(ByVal PicBox As PictureBox) As Boolean
        Return ClsP(PicBox)
    End Function
    Public Function SentakuStrings(ByVal Sno As Integer) As String

        ' Only indexes from 1 to Length-1 are served, so entry 0 is never used. When Sno is out of
        ' range or the table has fewer than two entries, the function falls through and returns
        ' Nothing.
        If Sno > 0 AndAlso 定義.Sentaku.Length() > 1 AndAlso Sno <= 定義.Sentaku.Length() - 1 Then

            Dim strBuf As String = ""
            ' The strName of each Class_Renamed entry picked by intC is joined in CRLT order with
            ' no separator. For example, entries with names "1A" and "1B" give "1A1B".
            Array.ForEach(Of 定義.tblCRLT)(定義.Sentaku(Sno).CRLT, Sub(tbCRLT)
                                                                 strBuf += 定義.Class_Renamed(tbCRLT.intC).strName
                                                             End Sub)
            Return strBuf
        End If

    End Function
    Public Function CMBGetItemString(ByVal cntComb As ComboBox, ByVal Index As Integer) As String
        ' GetItemText gives the text the combo box would display for the item, not the item object
        ' itself. An Index outside Items throws.
        Return cntComb.GetItemText(cntComb.Items(Index))
    End Function
    Public Sub DGV_DeleteAll(ByRef cntDGV As DBDataGridView)
        If cntDGV.SelectedCells IsNot Nothing Then
            If cntDGV.SelectedCells.Count > 0 Then
                For Each DGVCEL As DataGridViewCell In cntDGV.SelectedCells
                    DGVCEL.Value = Nothing
                Next
                ' EndEdit commits the cleared values, so a cell that was being edited does not
                ' keep its old text.
                cntDGV.EndEdit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This overload sets BackgroundImage rather than Image, unlike the PictureBox function of the
    ''' same name, and it has no check for a zero size.
    ''' </summary>
    Public Sub ClsP(ByVal Cnt As Control)
        Cnt.BackgroundImage = Nothing
        Cnt.BackgroundImage = New Bitmap(Cnt.Width, Cnt.Height)
    End Sub
    Public Sub DGVconvertALL(ByRef cntDGV As DBDataGridView, ByVal CinD As Integer)
        If cntDGV.RowCount > 0 And cntDGV.ColumnCount > 0 Then
            ' Row 0 of column CinD decides the new value for the whole column. If it holds a
            ' String equal to the header text, every row becomes True. If it holds a Boolean,
            ' every row gets its inverse, so repeated calls toggle the column. Any other value
            ' gives False.
            If TypeOf cntDGV(CinD, 0) Is DataGridViewCheckBoxCell Then
                Dim ByH As Boolean
                If TypeOf cntDGV(CinD, 0).Value Is String Then
                    ByH = cntDGV(CinD, 0).Value = cntDGV.Columns(CinD).HeaderText
                ElseIf TypeOf cntDGV(CinD, 0).Value Is Boolean Then
                    ByH = Not cntDGV(CinD, 0).Value
                End If
                For Ri = 0 To cntDGV.RowCount - 1
                    cntDGV(CinD, Ri).Value = ByH
                Next
            End If
        End If
    End Sub
    Public Function DGVSTRconvRow(ByVal rowDGV As DataGridViewRow) As String
        ' This builds one comma-separated line per row. Commas are removed from text cells so each
        ' cell stays one field. For a checkbox cell, the header text is output when the box is
        ' checked, and an empty field otherwise. For example, with text "a,b" and boxes headed A
        ' (True) and B (False), the result is "ab,A,".
        Dim OuT As String = ""
        For I = 0 To rowDGV.Cells.Count - 1
            If TypeOf rowDGV.Cells(I) IsNot DataGridViewCheckBoxCell Then
                OuT &= Replace(rowDGV.Cells(I).Value, ",", "")
            Else
                If TypeOf rowDGV.Cells(I) Is DataGridViewCheckBoxCell Then
                    If TypeOf rowDGV.Cells(I).Value Is Boolean AndAlso rowDGV.Cells(I).Value = True Then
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
                ' Wrapping lets long cell text grow the row height instead of being cut off. This
                ' overload also removes cell padding, while the DataGridView overload below leaves
                ' padding as it is.
                DGVCOL.DefaultCellStyle.WrapMode = DataGridViewTriState.True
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
        ' Row 0 must exist. It is styled as a header: its selection colors match its back color,
        ' so selecting it shows no highlight, and it is frozen and read-only. The paste routines
        ' rely on the frozen flag to skip it.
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
        ' The Integer conversion rounds the result. For example, with Hei 20 and a ratio of 1.25,
        ' every row is 16 high and the column headers are 19.
        Dim HeiAF As Integer = Hei / GSngSysFntHRatio
        cntDGV.RowTemplate.Height = HeiAF
        ' The grid is disabled while the rows are resized and is re-enabled afterwards, whereas
        ' the DBDataGridView overload suspends layout instead.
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
        cntDGV.ResumeLayout(False)
    End Sub
    Public Sub DGVColWidAdjust(ByRef cntDGV As DBDataGridView)
        cntDGV.SuspendLayout()
        Dim I As Integer
        If cntDGV.ColumnCount >= 1 Then
            For I = 0 To cntDGV.ColumnCount - 1
                ' Each call divides the current widths again, so two calls with a ratio of 1.25
                ' turn 100 into 80 and then 64. Call it once per grid.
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
            ' Split on CRLF or LF alone, so text copied with a trailing line end gives a final empty
            ' line, and so one extra row.
            ClipRows = Split(Replace(Clipboard.GetText(), vbCrLf, vbLf), vbLf)
            ' Steps 177 and 178 call Replace on each line in turn.
            Array.ForEach(Of String)(ClipRows, Sub(str) Replace(str, vbLf, ""))
            Array.ForEach(Of String)(ClipRows, Sub(str) Replace(str, vbCr, ""))
            DGVClipPrepare = True
        Else
            ' When there is no text, the message is written to every ToolStripStatusLabel in any
            ' StatusStrip placed directly on the form. Strips nested inside other containers are
            ' not searched.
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
        ' A frozen row 0 is the header styled by DGVHead, so the paste starts one row lower.
        If iY0 = 0 And cntDGV.Rows(iY0).Frozen Then
            iY0 += 1
        End If
        ' The grid grows enough rows to hold every clipboard line below the start row. A trailing
        ' line break in the clipboard text adds one extra row.
        If iY0 + ClipRows.Length > cntDGV.RowCount Then
            cntDGV.RowCount = iY0 + ClipRows.Length
        End If
        For I = 0 To ClipRows.Length - 1
            ' Leading tabs are added so that, after the split, item indexes match column indexes.
            ' For example, with iX0 = 2, "x<Tab>y" becomes three tabs' worth of fields: "", "",
            ' "x", "y".
            If iX0 > 0 Then
                For Xi = 0 To iX0 - 1
                    ClipRows(I) = vbTab & ClipRows(I)
                Next
            End If
            ItemCut = Split(ClipRows(I), vbTab)
            ' Without force, a line that is too wide stops the paste. With force, the extra items
            ' beyond the last column are dropped.
            If cntDGV.ColumnCount < ItemCut.Length + iX0 Then
                If Not force Then
                    Return False
                Else
                    ReDim Preserve ItemCut(cntDGV.ColumnCount - 1)
                End If
            End If
            For Xi = iX0 To cntDGV.Columns.Count - 1
                ' For each hidden column, an empty slot is inserted at its index, so the hidden
                ' column gets Nothing and the later values move one column right. For example,
                ' with ["a","b","c"] and column 1 hidden, the result is ["a",Nothing,"b","c"].
                If Not cntDGV.Columns(Xi).Visible AndAlso Xi <= ItemCut.Length Then
                    Dim tCut(ItemCut.Length) As String
                    Array.Copy(ItemCut, tCut, Xi)
                    Array.Copy(ItemCut, Xi, tCut, Xi + 1, ItemCut.Length - Xi)
                    ReDim ItemCut(ItemCut.Length)
                    Array.Copy(tCut, ItemCut, tCut.Length)
                End If
            Next
            cntDGV.Rows(iY0 + I).SetValues(ItemCut)
        Next

    End Function
    ''' <summary>
    ''' This follows the same setup as DGVPaste, but it reports problems in message boxes, asks
    ''' before forcing, and writes cells one at a time by cell type.
    ''' </summary>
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
                        ' force is passed ByRef. Setting it here means later lines in this paste
                        ' do not ask again, and the caller sees that the user agreed.
                        force = True
                    Else
                        Return False
                    End If
                Else
                    ReDim Preserve ItemCut(cntDGV.ColumnCount - 1)
                End If
            End If
            ' Only the items from the start column onward are written. Text cells take the item as
            ' it is, and cells of any other type besides checkboxes are left unchanged.
            For Xi = iX0 To ItemCut.Length - 1
                If TypeOf cntDGV.Rows(iY0 + I).Cells(Xi) Is DataGridViewTextBoxCell Then
                    cntDGV.Rows(iY0 + I).Cells(Xi).Value = ItemCut(Xi)
                ElseIf TypeOf cntDGV.Rows(iY0 + I).Cells(Xi) Is DataGridViewCheckBoxCell Then
                    ' A comma list inside one checkbox item is spread over this column and the
                    ' ones after it. Each part ticks its column when it contains that column's
                    ' header text, which matches the output of DGVSTRconvRow.
                    If InStr(ItemCut(Xi), ",") > 0 Then
                        Dim tCHK() As String
                        tCHK = Split(ItemCut(Xi), ",")
                        For Ji = 0 To tCHK.Length - 1
                            ' Only the grid named "DGVteach" stops at the last column here.
                            If cntDGV.Name = "DGVteach" And Xi + Ji > cntDGV.ColumnCount - 1 Then
                                Exit For
                            End If
                            If InStr(tCHK(Ji), cntDGV.Columns(Xi + Ji).HeaderText) > 0 Then
                                cntDGV.Rows(iY0 + I).Cells(Xi + Ji).Value = True
                            End If

                        Next
                    Else
                        ' A single checkbox item is ticked only when it contains this fixed text.
                        ' Boxes are only ever set to True here, never cleared.
                        If InStr(ItemCut(Xi), "非常勤") > 0 Then
                            cntDGV.Rows(iY0 + I).Cells(Xi).Value = True
                        End If
                    End If
                End If
            Next
        Next
        ' EndEdit commits the values written straight into the cells.
        cntDGV.EndEdit()
    End Function
    Public Sub PRcaMaker(ByVal kmBMP2 As Bitmap, ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single)
        kmGPC.DrawImage(kmBMP2, x, y, Wid, Hei)
    End Sub
    Public Sub TRcaMaker(ByVal kmBMP2 As Bitmap, ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single)
        kmGPC.DrawImage(kmBMP2, x, y, Wid, Hei)
    End Sub
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Using BRUSH1 As Brush = New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, fmt)
        End Using
    End Sub
    Public Sub PSTRMakerXP(ByRef x As Single, ByRef y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Using BRUSH1 As Brush = New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, fmt)
        End Using
        ' After drawing, x is moved past the string by its measured width times 1.33, so the next
        ' call continues on the same line. y is passed ByRef but is left unchanged.
        x += kmGPC.MeasureString(STRS, STRFONT).Width * 1.33F
    End Sub
    Public Sub TSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByVal STRS As String)
        Using BRUSH1 As Brush = New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, fmt)
        End Using
    End Sub
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As System.Drawing.Graphics, ByRef sSize As SizeF, ByVal STRS As String)
        ' The string is measured before drawing, and its size is returned to the caller through
        ' sSize for use in later layout.
        sSize = kmGPC.MeasureString(STRS, STRFONT)
        Using BRUSH1 As Brush = New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, BRUSH1, x, y, fmt)
        End Using
    End Sub
    Public Sub PRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal PenSize As Single)
        ' The color is read as an OLE color integer, where the low byte is red, so &HFF gives pure
        ' red. The corner points are turned into width x2-x and height y2-y.
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), PenSize)
            kmGPC.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub TRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal PenSize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), PenSize)
            kmGPC.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub PRLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorC As Color, ByVal PenSize As Single)
        Using pn As New Pen(colorC, PenSize)
            kmGPC.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub PRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer)
        Using br As New SolidBrush(ColorTranslator.FromOle(colorIN))
            kmGPC.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub TRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer)
        Using br As New SolidBrush(ColorTranslator.FromOle(colorIN))
            kmGPC.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub PRFLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorC As Color)
        Using br As New SolidBrush(colorC)
            kmGPC.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub PFNLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorF As Color, ByVal colorL As Color, ByVal PenSize As Single)
        Using br As New SolidBrush(colorF), pn As New Pen(colorL, PenSize)
            ' The fill is drawn first so the outline is painted on top of its edge.
            kmGPC.FillRectangle(br, x, y, x2 - x, y2 - y)
            kmGPC.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub
    Public Sub POLNMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal Pensize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), Pensize)
            kmGPC.DrawLine(pn, x, y, x2, y2)
        End Using
    End Sub
    Public Sub PELLMaker(ByVal kmGPC As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal wid As Single, ByVal hei As Single, ByVal colorIN As Integer, ByVal Pensize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), Pensize)
            kmGPC.DrawEllipse(pn, x, y, wid, hei)
        End Using
    End Sub
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        ' The size is multiplied by the ratio, while row heights and column widths are divided by
        ' it. Math.Abs turns a negative size positive, but a size of zero still makes the Font
        ' constructor throw.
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
        ' Zero and negative sizes are raised to 0.1 because a Font cannot have a size of zero or
        ' less.
        If FSize > 0 Then
            Return New Font(fnt.FontFamily, Math.Abs(FSize))
        Else
            Return New Font(fnt.FontFamily, CSng(Math.Abs(0.1)))
        End If

    End Function
    Public Function RSWid(ByVal STR As String, ByVal fnt As Font) As Single
        ' This is a rough width estimate: character count times point size. For example, "abc" at
        ' 10 pt gives 30, with no measuring.
        Return STR.Length * fnt.SizeInPoints
    End Function
    Public Function CFontStrike(ByVal fnt As Font, ByVal Bol As Boolean) As Font
        ' The new font has only Strikeout or only Regular style, so any bold or italic in the
        ' original font is lost.
        If Bol Then
            Return New Font(fnt.FontFamily, fnt.Size, FontStyle.Strikeout)
        Else
            Return New Font(fnt.FontFamily, fnt.Size, FontStyle.Regular)
        End If
    End Function
    Public Function IntState(ByVal ConvInt As Integer) As CheckState
        ' Only positive values count as checked. Zero and negatives both give Unchecked.
        If ConvInt > 0 Then
            Return CheckState.Checked
        Else
            Return CheckState.Unchecked
        End If
    End Function

End Module
