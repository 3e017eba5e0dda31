''' <summary>
''' Shared WinForms helpers for drawing and for DataGridView selection. Most bitmap routines open a
''' GDI+ Graphics on a Bitmap the caller passes in, draw one rectangle, line, string or scaled
''' image, then dispose the Graphics and the pen or brush. The P-prefixed routines draw on a
''' Graphics that the caller owns and keeps. RcaMaker and ImgMaker build a new bitmap the size of
''' the control and give a clone of it to the control as Image or BackgroundImage. Colors come
''' either as Color or as OLE integers converted by ColorTranslator.FromOle, and corner-pair
''' routines take width and height as x2 - x and y2 - y. SColRowRange and DataGrid_DeltaClick read
''' and change grid selection, and DataGrid_DeltaClick keeps row 0 and column 0 unselected as
''' headers.
''' </summary>
Public Module FandS

    ''' <summary>
    ''' Gives PicBox a new blank bitmap of its current size and returns True. When either dimension
    ''' is 0, it leaves the image alone and returns False, because New Bitmap throws on a zero
    ''' dimension. The previous Image is replaced, not drawn over.
    ''' </summary>
    Function ResetPictureBoxImage(PicBox As PictureBox) As Boolean

        'イニシ時の関数homebmpinit内でinitが行われる前段階で呼ばれた場合や
        'データを開くタイミングでよばれた場合に、まだPicBox.Imageのサイズが初期化されていない場合はnullrefエラーを出さない。Falseで返す
        If PicBox.Width > 0 AndAlso PicBox.Height > 0 Then
            PicBox.Image = New System.Drawing.Bitmap(PicBox.Width, PicBox.Height)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds the bounding block of the selected cells and returns its first and last row and column
    ''' through the ByRef arguments. Cells that are hidden or in frozen rows are ignored and
    ''' deselected. It returns False, with the arguments unchanged, when nothing is selected, or
    ''' when no usable cell remains and the grid is too small for the (1, 1) fallback. Example:
    ''' selected cells at (row 3, col 2) and (row 5, col 4) give First = (3, 2) and Last = (5, 4).
    ''' </summary>
    Function SColRowRange(ByRef FirstCellR As Integer, ByRef FirstCellC As Integer, ByRef LastCellR As Integer, ByRef LastCellC As Integer, ByRef DGV As DataGridView) As Boolean

        If DGV.SelectedCells.Count = 0 Then
            Return False
        Else
            Dim minC As Integer
            Dim minR As Integer
            Dim maxC As Integer
            Dim maxR As Integer
            Dim idx As Integer
            Dim noVisible As Boolean = True
            Dim cc As DataGridViewCell

            ' The first pass seeds minR and minC with the largest row and column index seen, so
            ' the second pass can only lower them. It also clears the selection on hidden or
            ' frozen-row cells so that they drop out of SelectedCells.
            For Each cc In DGV.SelectedCells
                idx = cc.RowIndex
                If idx > minR Then minR = idx
                idx = cc.ColumnIndex
                If idx > minC Then minC = idx
                If Not cc.Visible OrElse DGV.Rows(cc.RowIndex).Frozen Then cc.Selected = False
            Next

            ' The second pass takes the max and min over the remaining visible, non-frozen cells.
            ' maxR and maxC start at 0, which works because these indices are not negative.
            For Each cl As DataGridViewCell In DGV.SelectedCells
                If cl.Visible AndAlso Not DGV.Rows(cl.RowIndex).Frozen Then
                    noVisible = False
                    idx = cl.RowIndex
                    If idx > maxR Then maxR = idx
                    If idx < minR Then minR = idx
                    idx = cl.ColumnIndex
                    If idx > maxC Then maxC = idx
                    If idx < minC Then minC = idx
                End If
            Next

            ' When every selected cell was dropped, the selection falls back to the single cell at
            ' column 1, row 1. This needs at least three rows and two columns.
            If noVisible Then
                If DGV.RowCount > 2 AndAlso DGV.ColumnCount > 1 Then
                    DGV.ClearSelection()
                    DGV.Item(1, 1).Selected = True
                    FirstCellC = 1
                    FirstCellR = 1
                    LastCellC = 1
                    LastCellR = 1
                    Return True
                Else
                    Return False
                End If
            Else
                FirstCellC = minC
                FirstCellR = minR
                LastCellC = maxC
                LastCellR = maxR
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Replaces the control's BackgroundImage with a new control-sized bitmap. The bitmap holds one
    ''' rectangle filled with FColor, with STRS written inside it in black MS UI Gothic at STRsize
    ''' points. The rest of the bitmap stays transparent, so anything that was on the background
    ''' before is lost.
    ''' </summary>
    Public Sub RcaMaker(ByVal cntrl As Control, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single, ByVal FColor As Color, ByVal STRsize As Single, ByVal STRS As String)
        Dim kmBMP1 As New Bitmap(cntrl.Width, cntrl.Height)
        Dim kmGP3 As Graphics = Graphics.FromImage(kmBMP1)
        Dim sf As New StringFormat()
        Dim rct As New RectangleF(x, y, Wid, Hei)

        Using br As New SolidBrush(FColor)
            kmGP3.FillRectangle(br, rct)
        End Using

        ' DisplayFormatControl shows Unicode layout control characters as glyphs instead of hiding
        ' them.
        sf.FormatFlags = StringFormatFlags.DisplayFormatControl
        Using fnt As New Font("MS UI Gothic", (STRsize))
            kmGP3.DrawString(STRS, fnt, Brushes.Black, _
                        rct, sf)
        End Using

        ' A clone is assigned so the working bitmap can be disposed. The old background is
        ' disposed only after the new one is in place.
        Dim oldImage As Image = cntrl.BackgroundImage
        cntrl.BackgroundImage = kmBMP1.Clone
        If oldImage IsNot Nothing Then oldImage.Dispose()
        kmGP3.Dispose()
        kmBMP1.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Draws kmBMP2 scaled into the rectangle x, y, Wid, Hei on kmBMP3. The control's images are
    ''' not touched; the caller decides when kmBMP3 is shown. Low interpolation trades smooth
    ''' scaling for speed.
    ''' </summary>
    Public Sub RcaMaker(ByVal cntrl As Control, ByVal x As Single, ByVal y As Single, ByVal Wid As Single, ByVal Hei As Single, _
                        ByVal kmBMP2 As System.Drawing.Bitmap, ByVal kmBMP3 As Bitmap)
        Dim kmGP3 As Graphics = Graphics.FromImage(kmBMP3)

        kmGP3.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP3.DrawImage(kmBMP2, x, y, Wid, Hei)
        kmGP3.Dispose()
    End Sub

    ''' <summary>
    ''' Writes STRS on kmBMP2 at point (x, y) in the PictureBox's Font and ForeColor, as one
    ''' unwrapped line anchored top-left. The bitmap is not pushed to the control.
    ''' </summary>
    Public Sub StrMaker(ByVal cntrl As PictureBox, ByVal x As Single, ByVal y As Single, ByVal wid As Single, ByVal hei As Single, ByVal STRS As String, ByVal kmBMP2 As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim sf As New StringFormat

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low
        sf.FormatFlags = StringFormatFlags.NoWrap
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        Using br As New SolidBrush(cntrl.ForeColor)
            kmGP2.DrawString(STRS, cntrl.Font, br, x, y, sf)
        End Using

        kmGP2.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Works like the point form, but lays the text out in the rectangle x, y, wid, hei. It also
    ''' returns through ssize the size that MeasureString reports for STRS at that width and format.
    ''' </summary>
    Public Sub StrMaker(ByVal cntrl As PictureBox, ByVal x As Single, ByVal y As Single, ByVal wid As Single, _
        ByVal hei As Single, ByVal kmBMP2 As Bitmap, ByVal STRS As String, ByRef ssize As SizeF)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim sf As New StringFormat
        ' Rectangle takes Integer values, so the Single arguments are rounded here. Rounding is
        ' banker's rounding, so 10.5 becomes 10.
        Dim recp As New Rectangle(x, y, wid, hei)

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low
        sf.FormatFlags = StringFormatFlags.NoWrap
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near

        Using br As New SolidBrush(cntrl.ForeColor)
            kmGP2.DrawString(STRS, cntrl.Font, br, recp, sf)
        End Using

        ssize = kmGP2.MeasureString(STRS, cntrl.Font, wid, sf)   'テスト用
        kmGP2.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Plain DrawString at (x, y) with the control's Font and ForeColor and default string
    ''' formatting.
    ''' </summary>
    Public Sub StrMaker(ByVal cntrl As Control, ByVal x As Single, ByVal y As Single, ByVal STRS As String, ByVal kmBMP As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP)

        Using br As New SolidBrush(cntrl.ForeColor)
            kmGP2.DrawString(STRS, cntrl.Font, br, x, y)
        End Using

        kmGP2.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a control-sized bitmap, draws kmBMP2 stretched to wid by hei from the top-left
    ''' corner, and sets a clone as the PictureBox Image. Any area outside wid by hei stays
    ''' transparent.
    ''' </summary>
    Public Sub ImgMaker(ByVal cntrl As PictureBox, ByVal wid As Single, ByVal hei As Single, ByVal kmBMP2 As System.Drawing.Bitmap)
        Dim kmBMP1 As New Bitmap(cntrl.Width, cntrl.Height)
        Dim kmGP3 As Graphics = Graphics.FromImage(kmBMP1)

        kmGP3.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP3.DrawImage(kmBMP2, 0, 0, wid, hei)

        cntrl.Image = kmBMP1.Clone
        kmGP3.Dispose()
        kmBMP1.Dispose()
    End Sub

    ''' <summary>
    ''' Same as the PictureBox form, but sets the control's BackgroundImage instead of Image.
    ''' </summary>
    Public Sub ImgMaker(ByVal cntrl As Control, ByVal wid As Single, ByVal hei As Single, ByVal kmBMP2 As Bitmap, ByVal cntBool As Boolean)
        Dim kmBMP1 As New Bitmap(cntrl.Width, cntrl.Height)
        Dim kmGP3 As Graphics = Graphics.FromImage(kmBMP1)

        kmGP3.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP3.DrawImage(kmBMP2, 0, 0, wid, hei)

        cntrl.BackgroundImage = kmBMP1.Clone
        kmGP3.Dispose()
        kmBMP1.Dispose()
    End Sub

    ''' <summary>
    ''' Outlines the rectangle with corners (x, y) and (x2, y2) on kmBMP2 using a 1-pixel pen.
    ''' colorIN is an OLE color with red in the low byte, so &amp;HFF gives red and &amp;HFF0000
    ''' gives blue.
    ''' </summary>
    Public Sub RLNMaker(ByVal cntrl As Control, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN))

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        ' Width and height come from the corners. For example, (10, 20) to (50, 40) gives a 40 by
        ' 20 outline whose right and bottom edges fall on x2 and y2.
        kmGP2.DrawRectangle(kmPN1, x, y, x2 - x, y2 - y)

        kmGP2.Dispose()
        kmPN1.Dispose()
    End Sub

    ''' <summary>
    ''' Same outline as the form above, without the control argument.
    ''' </summary>
    Public Sub RLNMaker(ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN))

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP2.DrawRectangle(kmPN1, x, y, x2 - x, y2 - y)

        kmGP2.Dispose()
        kmPN1.Dispose()
    End Sub

    ''' <summary>
    ''' Outline with a chosen pen width. A wide pen is centred on the edges, so it extends half
    ''' inside and half outside the corner coordinates.
    ''' </summary>
    Public Sub RLNMaker(ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap, ByVal PenSize As Single)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN), PenSize)

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP2.DrawRectangle(kmPN1, x, y, x2 - x, y2 - y)

        kmGP2.Dispose()
        kmPN1.Dispose()
    End Sub

    ''' <summary>
    ''' Straight line from (x, y) to (x2, y2) in an OLE color with a 1-pixel pen.
    ''' </summary>
    Public Sub OLNMaker(ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN))

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP2.DrawLine(kmPN1, x, y, x2, y2)

        kmGP2.Dispose()
        kmPN1.Dispose()
    End Sub

    ''' <summary>
    ''' Straight line in an OLE color with a chosen pen width.
    ''' </summary>
    Public Sub OLNMaker(ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap, ByVal PenSize As Single)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN), PenSize)

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP2.DrawLine(kmPN1, x, y, x2, y2)

        kmGP2.Dispose()
        kmPN1.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the rectangle between the corner points with an OLE color. A fill covers x up to but
    ''' not including x2, so it is one pixel narrower and shorter than an outline with the same
    ''' corners.
    ''' </summary>
    Public Sub RFLMaker(ByVal cntrl As Control, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal kmBMP2 As Bitmap)
        Dim kmGP2 As Graphics = Graphics.FromImage(kmBMP2)
        Dim recp As New RectangleF(x, y, x2 - x, y2 - y)
        Dim kmBRS1 As Brush = New SolidBrush(ColorTranslator.FromOle(colorIN))

        kmGP2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP2.FillRectangle(kmBRS1, recp)
        kmGP2.Dispose()
        kmBRS1.Dispose()
    End Sub

    ''' <summary>
    ''' Fills with colorIN first and then outlines with colorIN2, so the border is painted over the
    ''' edge of the fill.
    ''' </summary>
    Public Sub FNLMaker(ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer, ByVal colorIN2 As Integer, ByVal kmBMP As Bitmap, ByVal PenSize As Single)
        Dim kmGP3 As Graphics = Graphics.FromImage(kmBMP)
        Dim recp As New RectangleF(x, y, x2 - x, y2 - y)
        Dim kmPN1 As New Pen(ColorTranslator.FromOle(colorIN2), PenSize)
        Dim kmBRS1 As Brush = New SolidBrush(ColorTranslator.FromOle(colorIN))

        kmGP3.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

        kmGP3.FillRectangle(kmBRS1, recp)

        kmGP3.DrawRectangle(kmPN1, x, y, x2 - x, y2 - y)

        kmGP3.Dispose()
        kmPN1.Dispose()
        kmBRS1.Dispose()
    End Sub

    'Picturebox用サブルーチン
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, _
        ByRef kmGPC As Graphics, ByVal STRS As String)
        ' The Graphics stays open for the caller to keep using; only the brush and the format are
        ' released here.
        Using br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, br, x, y, fmt)
        End Using
    End Sub

    ''' <summary>
    ''' Draws STRS at (x, y) and shrinks the font when the measured width exceeds Wid. The point
    ''' size is scaled by Wid divided by the measured width, so a string 200 wide at 10 pt with Wid
    ''' 150 is drawn at 7.5 pt. The smaller font is built from the family and size only, so it has
    ''' regular style.
    ''' </summary>
    Public Sub FitSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, _
        ByRef kmGPC As Graphics, ByVal STRS As String, ByVal Wid As Single)
        Dim sf As SizeF = kmGPC.MeasureString(STRS, STRFONT)
        ' Comparing a SizeF with Nothing tests for SizeF.Empty. An empty measurement skips the
        ' scaling and goes on to normal drawing.
        If sf <> Nothing Then
            If sf.Width > Wid Then
                Using fnt As New Font(STRFONT.FontFamily, STRFONT.SizeInPoints * Wid / sf.Width), br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
                    kmGPC.DrawString(STRS, fnt, br, x, y, fmt)
                End Using
                Exit Sub
            End If
        End If
        Using br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, br, x, y, fmt)
        End Using
    End Sub

    ''' <summary>
    ''' Draws STRS at (x, y), then advances the caller's x by 1.33 times the measured width.
    ''' Repeated calls with the same x variable therefore place strings one after another; a width
    ''' of 60 moves x by 79.8. y is passed ByRef but not changed.
    ''' </summary>
    Public Sub PSTRMakerXP(ByRef x As Single, ByRef y As Single, ByVal STRFONT As Font, ByVal colorC As Color, _
        ByRef kmGPC As Graphics, ByVal STRS As String)
        Using br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, br, x, y, fmt)
        End Using
        x += kmGPC.MeasureString(STRS, STRFONT).Width * 1.33F

    End Sub

    ''' <summary>
    ''' Same drawing as the other PSTRMaker, with the string placed before the font in the argument
    ''' list.
    ''' </summary>
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRS As String, ByVal STRFONT As Font, _
                             ByVal colorC As Color, ByRef GRP As Graphics)
        Using br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            GRP.DrawString(STRS, STRFONT, br, x, y, _
                fmt)
        End Using
    End Sub

    ''' <summary>
    ''' Lays the text out in a rectangle 1.3 times its measured size. A string measured at 100 by 20
    ''' gets a 130 by 26 box whose top-left corner is (x, y).
    ''' </summary>
    Public Sub PSTRMaker2(ByVal x As Single, ByVal y As Single, ByVal STRS As String, ByVal STRFONT As Font, _
                        ByVal colorC As Color, ByRef GRP As Graphics)

        Dim siz As SizeF = GRP.MeasureString(STRS, STRFONT)
        siz = New SizeF(siz.Width * 1.3, siz.Height * 1.3)

        Using br As New SolidBrush(colorC), fmt As New StringFormat(StringFormatFlags.NoClip)
            GRP.DrawString(STRS, STRFONT, br, New RectangleF(New PointF(x, y), siz), _
                fmt)
        End Using
    End Sub

    ''' <summary>
    ''' Outline between the corner points on a Graphics owned by the caller, with the color given as
    ''' an OLE integer.
    ''' </summary>
    Public Sub PRLNMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, _
                            ByVal y2 As Single, ByVal colorIN As Integer, ByVal PenSize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), PenSize)
            GRP.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    ''' <summary>
    ''' Outline with the color given as a Color.
    ''' </summary>
    Public Sub PRLNMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, _
                                ByVal y2 As Single, ByVal colorC As Color, ByVal PenSize As Single)
        Using pn As New Pen(colorC, PenSize)
            GRP.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    ''' <summary>
    ''' Fill between the corner points with an OLE color.
    ''' </summary>
    Public Sub PRFLMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorIN As Integer)
        Using br As New SolidBrush(ColorTranslator.FromOle(colorIN))
            GRP.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    ''' <summary>
    ''' Fill between the corner points with a Color.
    ''' </summary>
    Public Sub PRFLMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorC As Color)
        Using br As New SolidBrush(colorC)
            GRP.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub


    ''' <summary>
    ''' Fills and then outlines on a Graphics owned by the caller, so the border covers the edges of
    ''' the fill.
    ''' </summary>
    Public Sub PFNLMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, _
                        ByVal colorF As Color, ByVal colorL As Color, ByVal PenSize As Single)

        Using br As New SolidBrush(colorF), pn As New Pen(colorL, PenSize)
            GRP.FillRectangle(br, x, y, x2 - x, y2 - y)
            GRP.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    ''' <summary>
    ''' Fill and outline with both colors given as OLE integers.
    ''' </summary>
    Public Sub PFNLMaker(ByVal GRP As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, _
                        ByVal colorF As Integer, ByVal colorL As Integer, ByVal PenSize As Single)

        Using br As New SolidBrush(ColorTranslator.FromOle(colorF)), pn As New Pen(ColorTranslator.FromOle(colorL), PenSize)
            GRP.FillRectangle(br, x, y, x2 - x, y2 - y)
            GRP.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    ''' <summary>
    ''' Returns a new font of the same family at FSize points, raising any size below 0.1 to 0.1
    ''' because the Font constructor throws for sizes of zero or less. The style is not carried
    ''' over, and the caller must dispose the returned font.
    ''' </summary>
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        'ゼロの概念が入ったのでフォントサイズも0以上になる可能性がある. そしてゼロは想定していない
        If FSize < 0.1F Then
            Return New Font(fnt.FontFamily, 0.1F)
        Else
            Return New Font(fnt.FontFamily, FSize)
        End If
    End Function

    ''' <summary>
    ''' When ConsiderRatio is True, the size is multiplied by GSngSysFntHRatio; otherwise it is
    ''' multiplied by 1.
    ''' </summary>
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single, ByVal ConsiderRatio As Boolean) As Font
        '倍率考慮
        If FSize < 0.1F Then
            ' In Visual Basic, CInt(True) is -1 and CInt(False) is 0, so the Abs terms select
            ' exactly one factor. With FSize 10 and a ratio of 1.25, the result is 12.5 when True
            ' and 10 when False. The 0.1 floor is applied before the ratio.
            Return New Font(fnt.FontFamily, 0.1F * (GSngSysFntHRatio * Math.Abs(CInt(ConsiderRatio)) + 1 * Math.Abs(CInt(Not ConsiderRatio))))
        Else
            Return New Font(fnt.FontFamily, FSize * (GSngSysFntHRatio * Math.Abs(CInt(ConsiderRatio)) + 1 * Math.Abs(CInt(Not ConsiderRatio))))
        End If
    End Function

    ''' <summary>
    ''' Handles a middle-button click on a grid whose data rows come in pairs (1 with 2, 3 with 4,
    ''' and so on). Row 0 and column 0 act as headers. Returns True when the middle button was used;
    ''' otherwise it returns False and changes nothing. Clicking a header toggles a whole column or
    ''' a whole row pair, and clicking a data cell toggles that cell and the same column in its
    ''' partner row.
    ''' </summary>
    Public Function DataGrid_DeltaClick(ByRef DGView As DataGridView, e As DataGridViewCellMouseEventArgs) As Boolean
        Dim flg As Boolean = False
        Dim i As Integer
        Dim k As Integer
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            If e.ColumnIndex <> 0 And e.RowIndex = 0 Then
                ' The state of row 1 decides the toggle. If row 1 is selected, rows 1 onward are
                ' cleared; otherwise every row in the column is selected.
                If DGView.Item(e.ColumnIndex, e.RowIndex + 1).Selected Then
                    For i = 1 To DGView.RowCount - 1
                        DGView.Item(e.ColumnIndex, i).Selected = False
                    Next
                ElseIf Not DGView.Item(e.ColumnIndex, e.RowIndex + 1).Selected Then
                    For i = 0 To DGView.RowCount - 1
                        DGView.Item(e.ColumnIndex, i).Selected = True
                    Next
                End If
            ElseIf e.ColumnIndex = 0 And e.RowIndex <> 0 Then 'hreader
                ' Finds the partner row: an even row pairs with the row above and an odd row with
                ' the row below. Row 4 gives k = 3, and row 5 gives k = 6.
                If e.RowIndex Mod 2 = 0 Then
                    k = e.RowIndex - 1
                ElseIf (e.RowIndex + 1) Mod 2 = 0 Then
                    k = e.RowIndex + 1
                End If
                ' Both rows of the pair take the opposite of the state of column 1 in the clicked
                ' row, so they end up uniform even if they were mixed.
                Dim TFR As Boolean = Not DGView.Item(1, e.RowIndex).Selected
                For i = 0 To DGView.ColumnCount - 1
                    DGView.Item(i, e.RowIndex).Selected = TFR
                    DGView.Item(i, k).Selected = TFR
                Next
            ElseIf e.ColumnIndex <> 0 And e.RowIndex <> 0 Then
                If e.RowIndex Mod 2 = 0 Then
                    k = e.RowIndex - 1
                ElseIf (e.RowIndex + 1) Mod 2 = 0 Then
                    k = e.RowIndex + 1
                End If
                ' Each of the two cells is inverted on its own, so a pair that started mixed stays
                ' mixed.
                DGView.Item(e.ColumnIndex, e.RowIndex).Selected = Not DGView.Item(e.ColumnIndex, e.RowIndex).Selected
                DGView.Item(e.ColumnIndex, k).Selected = Not DGView.Item(e.ColumnIndex, k).Selected
            End If
            ' The header row and column are cleared after whichever branch ran, so they never stay
            ' selected.
            For i = 0 To DGView.ColumnCount - 1
                DGView.Item(i, 0).Selected = False
            Next

            For i = 0 To DGView.RowCount - 1
                DGView.Item(0, i).Selected = False
            Next

            ' If the grid has no current cell, the last entry in SelectedCells becomes current.
            If DGView.CurrentCell Is Nothing Then
                If DGView.SelectedCells.Count > 0 Then
                    DGView.CurrentCell = DGView.SelectedCells(DGView.SelectedCells.Count - 1)
                End If
            End If
            flg = True
        Else
        End If

        Return flg
    End Function

    ''' <summary>
    ''' Returns the display text of the item at Index as the ComboBox formats it, using
    ''' DisplayMember. An Index outside the list throws.
    ''' </summary>
    Public Function CMBGetItemString(ByVal cntComb As ComboBox, ByVal Index As Integer) As String
        Return cntComb.GetItemText(cntComb.Items.Item(Index))
    End Function

End Module
