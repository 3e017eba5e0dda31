' Extends DataGridView with spreadsheet-like copy and paste. On copy, DataOBJConfirm rebuilds the
' base text and offers it as both CSV and tab text. On paste, PasteData splits clipboard text into
' lines and values and writes them into the block that starts at the selection's top-left corner.
' It adds rows or clips the block as needed, and it gets the selection's bounds from SColRowRange.
' Mouse handling stores the clicked row in StartingIndex and keeps a multi-cell selection intact,
' and greyed read-only cells are removed from any selection.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class DBDataGridView
    Inherits DataGridView

    ''' <summary>
    ''' Row of the last cell mouse-down or mouse-up; mouse-up also stores -1 for a column header,
    ''' while mouse-down ignores header clicks.
    ''' </summary>
    Public Property StartingIndex As Integer
    ''' <summary>
    ''' Set at the start of PasteData and cleared on each of its normal returns; an exception during
    ''' the paste leaves it True.
    ''' </summary>
    Public Property Pasting As Boolean

    Public Sub New()
        DoubleBuffered = True
        ' Header text is copied only in header-select modes with a header selected, so
        ' DataOBJConfirm must allow for an optional leading header row and column.
        ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
    End Sub


    Protected Overrides Sub OnCellMouseUp(ByVal e As DataGridViewCellMouseEventArgs)
        StartingIndex = e.RowIndex
        MyBase.OnCellMouseUp(e)
    End Sub

    '読み取り専用セルを選択不可にする
    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        For Each cell As DataGridViewCell In MyBase.SelectedCells
            ' Only cells that are read-only and whose own Style back color is exactly
            ' SystemColors.Control are dropped; grey inherited from a column or default style does
            ' not match.
            If cell.ReadOnly AndAlso cell.Style.BackColor = SystemColors.Control Then
                cell.Selected = False
            End If
        Next cell
        MyBase.OnSelectionChanged(e)
    End Sub

    '移動不可
    Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnCellMouseDown(e)
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If
        ' A click inside the current selection leaves it unchanged, so a multi-cell block survives
        ' the click; a click outside selects just that cell.
        If Me(e.ColumnIndex, e.RowIndex).Selected = False Then
            Me.ClearSelection()
            Me(e.ColumnIndex, e.RowIndex).Selected = True
        End If
        StartingIndex = e.RowIndex
    End Sub

    Public Overrides Function GetClipboardContent() As DataObject
        Dim content As DataObject = MyBase.GetClipboardContent()
        ' The base returns Nothing when there is nothing to copy; the user is told and Nothing is
        ' passed on.
        If content Is Nothing Then
            MsgBox("データが格納されていません。")
            Return Nothing
        End If
        ' content is replaced ByRef with a new DataObject that holds only the rebuilt formats.
        DataOBJConfirm(content)
        Return content
    End Function

    Public Function DeleteSelection() As Boolean
        ' An exception ends the loop and returns False; cells already cleared stay empty.
        Try
            For Each cell As DataGridViewCell In Me.SelectedCells
                cell.Value = Nothing
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.Control Then
            If e.KeyCode = Keys.V Then
            ElseIf e.KeyCode = Keys.X Then
                If Me.SelectedCells.Count > 0 Then
                End If
            ElseIf e.KeyCode = Keys.Z Then
            End If
        End If
        If e.KeyCode = Keys.Delete Then
        End If
    End Sub

    '一括更新可能なCellの範囲に関する処理
    Public Function SColRowRange(ByRef FirstCellR As Integer, ByRef FirstCellC As Integer, ByRef LastCellR As Integer, ByRef LastCellC As Integer) As Boolean
        ' Bounding rectangle of the selection, even when the selection is not rectangular: cells
        ' at (row 2, col 3) and (row 5, col 1) give first (2, 1) and last (5, 3). Rows come before
        ' columns in the parameters. With no selection it returns False and leaves the arguments
        ' unchanged.
        If Me.SelectedCells.Count = 0 Then Return False

        Dim column1 As Integer = 0
        Dim row1 As Integer = 0
        Dim column2 As Integer = 0
        Dim row2 As Integer = 0
        Dim work As Integer = 0

        column1 = Me.SelectedCells(0).ColumnIndex
        column2 = column1
        row1 = Me.SelectedCells(0).RowIndex
        row2 = row1

        For Each cell As DataGridViewCell In Me.SelectedCells
            work = cell.RowIndex
            If work > row2 Then
                row2 = work
            ElseIf work < row1 Then
                row1 = work
            End If
            work = cell.ColumnIndex
            If work > column2 Then
                column2 = work
            ElseIf work < column1 Then
                column1 = work
            End If
        Next cell
        FirstCellC = column1
        FirstCellR = row1
        LastCellC = column2
        LastCellR = row2
        Return True
    End Function


    '貼り付け関係
    '貼り付け方法 1:スライド貼り付け 2:重ね貼り付け 3:行連番 4:列連番 5:行コピー 6:列コピー
    Public Sub PasteData(ByVal PasteMode As Integer)
        ' Only mode 1 writes values; the other modes still raise Pasted and set the flags. With no
        ' selection or no clipboard text, nothing is written.
        Pasting = True

        Dim ColumnC As Integer = 0
        Dim RowR As Integer = 0
        Dim FirstCellC As Integer = 0
        Dim FirstCellR As Integer = 0
        Dim SelLastIndex As Integer


        Dim PasteStr As String
        Dim StrWs() As String
        Dim cell()() As String
        If Not (Me.SelectedCells Is Nothing OrElse Me.SelectedCells.Count = 0) Then
            If Clipboard.ContainsText Then

                'クリップボードのデータを取得する
                'クリップボード内のテキストを取得する
                PasteStr = Clipboard.GetText

                ' True when every visible cell in the grid is selected; it extends the row growth
                ' below to whole-grid selections.
                Dim FirstCellSelected As Boolean = (Me.AreAllCellsSelected(False))

                If PasteStr.Length = 0 Then
                    定義.gintUpdateFlg = 1
                    Pasting = False
                    Exit Sub
                End If

                '末尾の\r\nの削除
                If PasteStr.Length > 2 AndAlso PasteStr(PasteStr.Length - 1) = vbLf AndAlso PasteStr(PasteStr.Length - 2) = vbCr Then
                    PasteStr = PasteStr.Remove(PasteStr.Length - 2, 2)
                ElseIf PasteStr.Length > 1 AndAlso PasteStr(PasteStr.Length - 1) = vbLf Then
                    PasteStr = PasteStr.Remove(PasteStr.Length - 1, 1)
                End If

                'CRLFでデータを分割
                StrWs = PasteStr.Replace(vbCr & vbLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
                '仮にセパレートはTAB もしくはCOMAとする
                cell = Array.ConvertAll(StrWs, Function(strs) strs.Split({CChar(vbTab), ","c}))

                SelLastIndex = Me.GetCellCount(DataGridViewElementStates.Selected) - 1

                'Cellの選択範囲
                If Not Me.SColRowRange(FirstCellR, FirstCellC, RowR, ColumnC) Then
                    定義.gintUpdateFlg = 1
                    Pasting = False
                    Exit Sub
                End If


                '行数の拡張
                If (Me(ColumnC, RowR) Is Me(FirstCellC, FirstCellR) OrElse FirstCellSelected) AndAlso (Me.RowCount - FirstCellR) < StrWs.Length AndAlso PasteMode <= 2 Then
                    Me.RowCount = StrWs.Length + FirstCellR + 1
                    If FirstCellSelected Then
                        Call Me.SelectAll()
                    Else
                        Me.ClearSelection()
                        Me(FirstCellC, FirstCellR).Selected = True
                        Me(ColumnC, RowR).Selected = True
                    End If
                    Call Me.SColRowRange(FirstCellR, FirstCellC, RowR, ColumnC)
                End If

                Select Case PasteMode
                    Case 1
                        ' Cuts each line to the fully displayed column count minus the first
                        ' column index, never below zero; Array.Resize pads shorter lines with
                        ' Nothing. With 5 displayed columns, first column 3 and 4 values, 2 values
                        ' are kept.
                        If Me.DisplayedColumnCount(False) - FirstCellC < cell(0).Length Then
                            cell = Array.ConvertAll(cell, Function(strs)
                                                              Array.Resize(strs, Math.Max(0, Me.DisplayedColumnCount(False) - FirstCellC))
                                                              Return strs
                                                          End Function)
                        End If

                        If Me(ColumnC, RowR) Is Me(FirstCellC, FirstCellR) AndAlso Me.RowCount < FirstCellR + cell.Length Then
                            'ひとマスコピーで行数増えちゃう問題
                            Me.RowCount = RowR + cell.Length + 1
                        ElseIf Not Me(ColumnC, RowR) Is SelectedCells(SelLastIndex) Then
                            If ColumnC <> FirstCellC AndAlso ColumnC - FirstCellC < cell(0).Length Then
                                cell = Array.ConvertAll(cell, Function(strs)
                                                                  Array.Resize(strs, ColumnC - FirstCellC + 1)
                                                                  Return strs
                                                              End Function)
                            End If
                            If RowR - FirstCellR + 1 < cell.Length Then Array.Resize(cell, RowR - FirstCellR + 1)
                        End If


                        ' ColO walks lines (grid rows) and RowO walks values (grid columns). The
                        ' whole target block is emptied first, so checkbox and combo cells without
                        ' a matching value end up Nothing.
                        For ColO As Integer = 0 To cell.Length - 1
                            For RowO As Integer = 0 To cell(ColO).Length - 1
                                Me(FirstCellC + RowO, FirstCellR + ColO).Value = Nothing
                            Next RowO
                        Next ColO


                        ' The selection is rebuilt so that it shows only the cells that received a
                        ' value.
                        Me.ClearSelection()
                        For ColO As Integer = 0 To cell.Length - 1
                            For Rowo As Integer = 0 To cell(ColO).Length - 1
                                ' Hidden or frozen targets receive no value.
                                If Me(FirstCellC + Rowo, FirstCellR + ColO).Visible Then
                                    If Not Me(FirstCellC + Rowo, FirstCellR + ColO).Frozen Then
                                        If TypeOf (Me(FirstCellC + Rowo, FirstCellR + ColO)) Is DataGridViewTextBoxCell Then
                                            Me(FirstCellC + Rowo, FirstCellR + ColO).Value = cell(ColO)(Rowo)
                                            Me(FirstCellC + Rowo, FirstCellR + ColO).Selected = True
                                        ElseIf TypeOf (Me(FirstCellC + Rowo, FirstCellR + ColO)) Is DataGridViewCheckBoxCell Then
                                            ' A checkbox turns True when the pasted text contains
                                            ' its column's header text, which reverses
                                            ' DataOBJConfirm: with header "Done", both "Done" and
                                            ' "Not Done" check it. Comma-separated parts go to the
                                            ' following columns, each tested against its own
                                            ' header, stopping at the last column.
                                            If InStr(cell(ColO)(Rowo), ",") > 0 Then
                                                Dim CBXtxt() As String = Split(cell(ColO)(Rowo), ",")
                                                For CBXRow As Integer = 0 To CBXtxt.Length - 1
                                                    If Rowo + FirstCellC + CBXRow > Me.ColumnCount - 1 Then
                                                        Exit For
                                                    End If
                                                    If InStr(CBXtxt(CBXRow), Me.Columns(Rowo + FirstCellC + CBXRow).HeaderText) > 0 Then
                                                        Me(FirstCellC + Rowo + CBXRow, FirstCellR + ColO).Value = True
                                                        Me(FirstCellC + Rowo + CBXRow, FirstCellR + ColO).Selected = True
                                                    End If
                                                Next CBXRow
                                            Else
                                                If InStr(cell(ColO)(Rowo), Me.Columns(Rowo + FirstCellC).HeaderText) > 0 Then
                                                    Me(FirstCellC + Rowo, FirstCellR + ColO).Value = True
                                                    Me(FirstCellC + Rowo, FirstCellR + ColO).Selected = True
                                                End If
                                            End If
                                        ElseIf TypeOf (Me(FirstCellC + Rowo, FirstCellR + ColO)) Is DataGridViewComboBoxCell Then
                                            ' Combo cells take the text only when it is in the
                                            ' column's Items list.
                                            Dim ComboCol As DataGridViewComboBoxColumn = TryCast(Me.Columns(Rowo + FirstCellC), DataGridViewComboBoxColumn)
                                            If Not (cell(ColO)(Rowo) Is Nothing OrElse ComboCol Is Nothing) Then
                                                If ComboCol.Items.Contains(cell(ColO)(Rowo)) Then
                                                    Me(FirstCellC + Rowo, FirstCellR + ColO).Value = cell(ColO)(Rowo)
                                                    Me(FirstCellC + Rowo, FirstCellR + ColO).Selected = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next Rowo
                        Next ColO
                    Case 2

                    Case 3

                End Select
                RaiseEvent Pasted()
            End If
        End If
        定義.gintUpdateFlg = 1
        Pasting = False
    End Sub

    ''' <summary>
    ''' Rebuilds the copied data with checkbox cells as header text, or empty when unchecked. It
    ''' assumes the base text is tab-separated, holds the visible rows and columns that contain
    ''' selected cells, and may start with a header row and a header column. It sets
    ''' CSV and Text formats, both CRLF-separated with no trailing CRLF.
    ''' </summary>
    Public Function DataOBJConfirm(ByRef DOBJ As DataObject) As Boolean
        Dim DBstr As String = DOBJ.GetText
        ' Removes LF, splits the text on CR, then splits each line on tab, giving one array per
        ' copied row.
        Dim StrWs() As String = DBstr.Replace(vbLf, "").Split(CChar(vbCr))
        Dim DBS()() As String = Array.ConvertAll(StrWs, Function(WWSTR) WWSTR.Split(CChar(vbTab)))
        Dim ColumnC As Integer = Me.SelectedCells(0).ColumnIndex
        Dim RowR As Integer = Me.SelectedCells(0).RowIndex
        ' Marks the columns and rows that hold a visible selected cell.
        Dim ColUsed(Me.ColumnCount - 1) As Boolean
        Dim RowUsed(Me.RowCount - 1) As Boolean
        For i As Integer = 0 To Me.SelectedCells.Count - 1
            If Me.SelectedCells(i).ColumnIndex < ColumnC Then ColumnC = Me.SelectedCells(i).ColumnIndex
            If Me.SelectedCells(i).RowIndex < RowR Then RowR = Me.SelectedCells(i).RowIndex
            If Me.SelectedCells(i).Visible Then
                ColUsed(Me.SelectedCells(i).ColumnIndex) = True
                RowUsed(Me.SelectedCells(i).RowIndex) = True
            End If
        Next
        ' Extra leading values beyond the marked columns or rows are headers: 3 values per line
        ' against 2 marked columns give ColOff 1.
        Dim ColOff As Integer = DBS(0).Length - CountTrue(ColUsed, 0, ColUsed.Length - 1)
        Dim RowOff As Integer = DBS.Length - CountTrue(RowUsed, 0, RowUsed.Length - 1)
        For Each Cell As DataGridViewCell In Me.SelectedCells
            If TypeOf (Cell) Is DataGridViewCheckBoxCell AndAlso Cell.Visible Then
                ' Position in the text is the offset plus the marked rows or columns before the
                ' cell: top row 4, cell row 7 and rows 4 and 6 marked give R = RowOff + 2.
                Dim R As Integer = RowOff + CountTrue(RowUsed, RowR, Cell.RowIndex - 1)
                Dim C As Integer = ColOff + CountTrue(ColUsed, ColumnC, Cell.ColumnIndex - 1)
                ' Cell.Value is Object, so these comparisons bind late; a string equal to the
                ' header also counts as checked.
                If TypeOf (Cell.Value) Is Boolean AndAlso Cell.Value = True Then
                    DBS(R)(C) = Me.Columns(Cell.ColumnIndex).HeaderText
                ElseIf TypeOf (Cell.Value) Is String AndAlso Cell.Value = Me.Columns(Cell.ColumnIndex).HeaderText Then
                    DBS(R)(C) = Me.Columns(Cell.ColumnIndex).HeaderText
                Else
                    DBS(R)(C) = ""
                End If
            End If
        Next Cell
        ' The caller's object is replaced, so no other format set by the base is passed on.
        DOBJ = New DataObject
        DBstr = ""

        Array.ForEach(Array.ConvertAll(DBS, Function(WWSTR) As String
                                                Dim StrW As String = ""
                                                Array.ForEach(WWSTR, Sub(CWWSTR) StrW += CWWSTR & ",")
                                                ' Split always gives at least one value, so a
                                                ' trailing separator always exists to remove.
                                                Return StrW.Remove(StrW.Length - 1, 1)
                                            End Function),
                      Sub(StrW) DBstr += StrW & vbCr & vbLf)

        DOBJ.SetData(DataFormats.CommaSeparatedValue, DBstr.Remove(DBstr.Length - 2, 2))
        DBstr = ""
        Array.ForEach(Array.ConvertAll(DBS, Function(WWSTR) As String
                                                Dim StrW As String = ""
                                                Array.ForEach(WWSTR, Sub(CWWSTR) StrW += CWWSTR & vbTab)
                                                Return StrW.Remove(StrW.Length - 1, 1)
                                            End Function),
                     Sub(StrW) DBstr += StrW & vbCr & vbLf)
        DOBJ.SetData(DataFormats.Text, DBstr.Remove(DBstr.Length - 2, 2))

    End Function

    ''' <summary>
    ''' Inclusive count; when Last is below First, as for a cell in the top row or left column, the
    ''' result is 0.
    ''' </summary>
    Private Shared Function CountTrue(ByVal Flags() As Boolean, ByVal First As Integer, ByVal Last As Integer) As Integer
        Dim n As Integer = 0
        For i As Integer = First To Last
            If Flags(i) Then n += 1
        Next
        Return n
    End Function

    Public Event Pasted()
    Public Event Deleted()
End Class
