''' <summary>
''' Extends DataGridView with keyboard cut, paste, delete and select-all, with copying that writes
''' ticked checkbox cells as their column header text, and with mouse handling that keeps multi-cell
''' selections. Copy and paste mirror each other: GetClipboardContent sends the base clipboard data
''' through DataOBJConfirm to build tab- and comma-separated text with header names for ticked
''' boxes, and PasteData reads tab-separated text back, turning header names into ticks and
''' accepting combo values only when the column lists them. PasteData calls SColRowRange first to
''' get the selected rectangle over visible cells in unfrozen rows. The Pasting flag stops a second
''' paste from starting while one runs, and IsReadOnly blocks the V, X and Delete keys.
''' </summary>
Public Class DBDataGridView : Inherits DataGridView

#Region "プロパティと変数"
    ''' <summary>
    ''' Row index from the last cell mouse-up or in-cell mouse-down; a header-row mouse-up stores
    ''' -1, while OnCellMouseDown leaves it unchanged for header clicks.
    ''' </summary>
    Public Property StartingIndex As Integer
    ''' <summary>
    ''' True while PasteData runs; any call made during that time returns at once without pasting.
    ''' </summary>
    Public Property Pasting As Boolean
    ''' <summary>
    ''' Set only in OnCellMouseDown and cleared only after the base mouse-up handling ends, so
    ''' CellMouseUp and SelectionChanged handlers raised between the two still see True.
    ''' </summary>
    Public Property CausedByMouse As Boolean

    'データの入力・編集が可能かどうか（DBとの連動前提で、データの入力が禁止されているならTrue）
    Private _IsReadOnly As Boolean = False
    ''' <summary>
    ''' Independent of DataGridView.ReadOnly; only OnKeyUp checks it, for the V, X and Delete keys.
    ''' </summary>
    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property

    'セルに貼り付けが行われた時に発生します。
    Public Event Pasted()
    'セルに削除が行われた時に発生します。
    Public Event Deleted()

#End Region

#Region "コンストラクタ"
    ''' <summary>このクラスの新しいインスタンスの初期化</summary>
    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
        ' With no header text in copies, the first text row is the topmost selected row, which
        ' DataOBJConfirm relies on when it maps cells to rows by RowIndex minus that row.
        Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
    End Sub
#End Region

#Region "クリック時の動作"

    Protected Overrides Sub OnCellMouseUp(ByVal e As DataGridViewCellMouseEventArgs)
        StartingIndex = e.RowIndex
        MyBase.OnCellMouseUp(e)
        ' Cleared after the base call so that events raised inside the base mouse-up still see
        ' True.
        CausedByMouse = False
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        ' Read-only cells whose own Style.BackColor is SystemColors.Control are deselected before
        ' the base raises SelectionChanged, so listeners never see them selected; other read-only
        ' cells stay selectable.
        For Each c As DataGridViewCell In SelectedCells
            If c.ReadOnly = True Then
                If c.Style.BackColor = SystemColors.Control Then
                    c.Selected = False
                End If
            End If
        Next
        MyBase.OnSelectionChanged(e)
    End Sub


    Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        CausedByMouse = True
        MyBase.OnCellMouseDown(e)
        ' Header clicks, with index -1, keep only the base behaviour and leave StartingIndex
        ' unchanged.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub
        ' Clicking a cell already in the selection keeps the whole selection; any other cell
        ' replaces it unless Ctrl is held.
        If Not Me(e.ColumnIndex, e.RowIndex).Selected AndAlso (ModifierKeys And Keys.Control) <> Keys.Control Then
            ClearSelection()
            Me(e.ColumnIndex, e.RowIndex).Selected = True
        End If
        StartingIndex = e.RowIndex
    End Sub


#End Region

#Region "クリップボードへコピー"
    ''' <summary>クリップボードへコピー</summary>
    Public Overrides Function GetClipboardContent() As DataObject
        Dim d As DataObject
        d = MyBase.GetClipboardContent()

        ' With nothing selected the base returns Nothing, so a message is shown and DataOBJConfirm
        ' is never given Nothing.
        If d Is Nothing Then
            MsgBox("データが格納されていません。")
            Return Nothing
        End If

        '再構成
        DataOBJConfirm(d)

        ' d is passed ByRef, so this returns the new DataObject built by DataOBJConfirm rather
        ' than the one from the base.
        Return d
    End Function

#End Region

#Region "セルの値を削除"
    ''' <summary>セルの値を削除する</summary>
    ''' <returns>成否</returns>
    Public Function DeleteSelection() As Boolean
        ' If setting any value throws, the loop stops and False is returned; cells cleared before
        ' that stay cleared.
        Try
            For Each c As DataGridViewCell In SelectedCells
                c.Value = Nothing
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "キー入力時の動作"
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        'Ctrlキーを押しながら
        If e.Control Then
            'V貼り付け   
            If e.KeyCode = Keys.V AndAlso Me.IsReadOnly = False Then
                ' Mode 1 is the only mode for which PasteData writes values.
                Call PasteData(1)
            ElseIf e.KeyCode = Keys.X AndAlso Me.IsReadOnly = False Then
                'X切り取り
                If SelectedCells.Count > 0 Then
                    ' The copy goes through the overridden GetClipboardContent, so cut text has
                    ' the same header-name format as copied text; unlike Delete, cutting raises no
                    ' Deleted event.
                    Clipboard.SetDataObject(GetClipboardContent())
                    '削除
                    For i As Integer = 0 To SelectedCells.Count - 1
                        SelectedCells(i).Value = Nothing
                    Next
                End If
            ElseIf e.KeyCode = Keys.Z Then
                'Z戻す
            ElseIf e.KeyCode = Keys.A Then
                'A:全選択
                ClearSelection()
                SelectAll()
            End If
        End If

        ' The four listed modes are every edit mode except EditProgrammatically, which allows
        ' deletion only on m_frmSJyugyo or m_frmJyugyo; Deleted is raised even when
        ' DeleteSelection returns False.
        If e.KeyCode = Keys.Delete AndAlso Me.IsReadOnly = False Then
            If (Me.EditMode = DataGridViewEditMode.EditOnEnter OrElse _
                Me.EditMode = DataGridViewEditMode.EditOnKeystroke OrElse _
                Me.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2 OrElse _
                Me.EditMode = DataGridViewEditMode.EditOnF2) OrElse _
               (Me.EditMode = DataGridViewEditMode.EditProgrammatically AndAlso _
                    (Me.FindForm() Is My.Forms.m_frmSJyugyo OrElse Me.FindForm() Is My.Forms.m_frmJyugyo)) Then
                DeleteSelection()
                RaiseEvent Deleted()
            End If
        End If
    End Sub
#End Region

#Region "選択領域の開始カラムインデックス、行インデックス、終点カラムインデックス、行インデックスを取得"
    ''' <summary>
    ''' Returns the selection's top-left and bottom-right row and column through the ByRef
    ''' arguments, counting only visible cells in unfrozen rows, and deselects every other cell as a
    ''' side effect. The first loop seeds WRow and WCol with the largest indexes so the second loop
    ''' can lower them to the minimum: cells at (row 3, col 2) and (row 5, col 4) give WRow 5 and
    ''' WCol 4 after pass one, then the range (3,2) to (5,4).
    ''' </summary>
    Public Function SColRowRange(ByRef FirstCellR As Integer, ByRef FirstCellC As Integer, ByRef LastCellR As Integer, ByRef LastCellC As Integer) As Boolean

        ' An empty selection returns False and leaves every ByRef argument untouched.
        If SelectedCells.Count = 0 Then
            Return False
        Else
            Dim WCol As Integer = 0
            Dim WRow As Integer = 0
            Dim WEndCol As Integer = 0
            Dim WEndRow As Integer = 0

            Dim WFrz As Boolean = True
            Dim WValue As Integer = 0

            For Each w1cell As DataGridViewCell In SelectedCells
                WValue = w1cell.RowIndex
                If WValue > WRow Then WRow = WValue
                WValue = w1cell.ColumnIndex
                If WValue > WCol Then WCol = WValue
                If Not w1cell.Visible OrElse Rows(w1cell.RowIndex).Frozen Then
                    w1cell.Selected = False
                End If
            Next

            For Each w1cell As DataGridViewCell In SelectedCells

                If w1cell.Visible AndAlso Not Rows(w1cell.RowIndex).Frozen Then

                    WFrz = False
                    WValue = w1cell.RowIndex
                    If WValue > WEndRow Then WEndRow = WValue
                    If WValue < WRow Then WRow = WValue
                    WValue = w1cell.ColumnIndex
                    If WValue > WEndCol Then WEndCol = WValue
                    If WValue < WCol Then WCol = WValue
                End If

            Next

            ' WFrz is still True when no selected cell was visible in an unfrozen row; the
            ' selection then moves to column 1, row 1 if the grid has more than two rows and more
            ' than one column, and otherwise the call fails.
            If WFrz Then
                If RowCount > 2 AndAlso ColumnCount > 1 Then
                    ClearSelection()
                    Me(1, 1).Selected = True
                    FirstCellC = 1
                    FirstCellR = 1
                    LastCellC = 1
                    LastCellR = 1
                    Return True
                Else
                    Return False
                End If
            Else
                FirstCellC = WCol
                FirstCellR = WRow
                LastCellC = WEndCol
                LastCellR = WEndRow
                Return True
            End If
        End If
    End Function
#End Region

#Region "クリップボードへの貼り付け"
    ''' <param name="PasteMode">Case 1：そのまま追加</param>
    Public Sub PasteData(PasteMode As Integer)
        ' Flag set here and cleared at every exit below, so a Ctrl+V during a paste is ignored.
        If Pasting Then Exit Sub
        Pasting = True

        'SuspendLayout():  Update()が呼ばれるまで配置されない
        SuspendLayout()

        ' With no selection or no text on the clipboard nothing is written, but layout is resumed,
        ' Update runs and gintUpdateFlg is set below.
        If SelectedCells IsNot Nothing AndAlso SelectedCells.Count > 0 AndAlso Clipboard.ContainsText Then

            Dim WFRow As Integer
            Dim WFCol As Integer
            Dim WEndRow As Integer
            Dim WEndCol As Integer

            Dim WBool As Boolean
            Dim WKomokuMei As String = ""

            Dim WCBoardtext As String = Clipboard.GetText

            ' Records whether every visible cell was selected before SColRowRange can deselect
            ' any, so the row growth below can restore a full selection.
            WBool = AreAllCellsSelected(False)

            ' This exit resets Pasting and resumes layout but skips Update and gintUpdateFlg.
            If WCBoardtext.Length = 0 Then
                Me.ResumeLayout()
                Pasting = False
                Exit Sub
            ElseIf WCBoardtext.Length > 2 AndAlso WCBoardtext(WCBoardtext.Length - 1) = vbLf Then
                If WCBoardtext(WCBoardtext.Length - 2) = vbCr Then
                    WCBoardtext = WCBoardtext.Remove((WCBoardtext.Length - 2), 2)
                Else
                    WCBoardtext = WCBoardtext.Remove((WCBoardtext.Length - 1), 1)
                End If
            End If

            ' Rows split on CRLF, CR or LF alone.
            Dim ClipRows As String() = WCBoardtext.Replace(vbCr & vbLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
            ' Only tabs separate fields, so a value holding a comma stays in one cell.
            Dim RowsDT As String()() = Array.ConvertAll(Of String, String())(ClipRows, Function(strs) strs.Split(CChar(vbTab)))
            '選択範囲を取得
            Dim WEIndex As Integer = GetCellCount(DataGridViewElementStates.Selected) - 1
            ' Aborts when no usable cell is selected and the grid is too small for the fallback to
            ' cell (1,1).
            If Not SColRowRange(WFRow, WFCol, WEndRow, WEndCol) Then
                Me.ResumeLayout()
                Pasting = False
                Exit Sub
            End If

            ' For a single-cell or full selection with fewer rows left below WFRow than clipboard
            ' rows, RowCount becomes rows plus start plus one: start 5, 3 rows and RowCount 7 give
            ' 7-5=2<3, so RowCount becomes 9; the selection is then rebuilt and the range
            ' recomputed. Any other selection only grows RowCount, in the ElseIf below.
            If (Me(WEndCol, WEndRow) Is Me(WFCol, WFRow) OrElse WBool) AndAlso (RowCount - WFRow) < ClipRows.Length AndAlso PasteMode <= 2 Then
                RowCount = ClipRows.Length + WFRow + 1
                If WBool Then
                    SelectAll()
                Else
                    ClearSelection()
                    Me(WFCol, WFRow).Selected = True
                    Me(WEndCol, WEndRow).Selected = True
                End If
                SColRowRange(WFRow, WFCol, WEndRow, WEndCol)
            ElseIf (RowCount - WFRow) < ClipRows.Length AndAlso PasteMode <= 2 Then
                RowCount = ClipRows.Length + WFRow + 1
            End If

            Select Case PasteMode
                Case 1
                    ' Each row is cut to what fits between WFCol and ColumnCount.
                    ' Example: 10 columns, start 7 keeps 3 values.
                    If (ColumnCount - WFCol) < RowsDT(0).Length Then
                        RowsDT = Array.ConvertAll(RowsDT, Function(strs As String())
                                                              Array.Resize(strs, ColumnCount - WFCol)
                                                              Return strs
                                                          End Function)
                    End If

                    ' A single-cell start grows the grid again if the rows are still too few.
                    If Me(WEndCol, WEndRow) Is Me(WFCol, WFRow) AndAlso RowCount < WFRow + RowsDT.Length Then
                        RowCount = WEndRow + RowsDT.Length + 1
                    ElseIf SelectedCells.Count > WEIndex AndAlso Not (Me(WEndCol, WEndRow) Is SelectedCells(WEIndex)) Then
                        If WEndCol <> WFCol AndAlso (WEndCol - WFCol) < RowsDT(0).Length Then
                            RowsDT = Array.ConvertAll(RowsDT, Function(strs As String())
                                                                  Array.Resize(strs, WEndCol - WFCol + 1)
                                                                  Return strs
                                                              End Function)
                        End If
                        If (WEndRow - WFRow + 1) < RowsDT.Length Then
                            Array.Resize(RowsDT, WEndRow - WFRow + 1)
                        End If
                    End If
                    ' Cleared so that when the paste ends only the cells that took a value stay
                    ' selected.
                    ClearSelection()
                    ' Only visible target cells in unfrozen rows are blanked first and then
                    ' refilled. Unticked boxes stay Nothing, not False.
                    For i = 0 To RowsDT.Length - 1
                        For j = 0 To RowsDT(i).Length - 1
                            If Me(WFCol + j, WFRow + i).Visible AndAlso Not Rows(WFRow + i).Frozen Then Me(WFCol + j, WFRow + i).Value = Nothing
                        Next
                    Next

                    For i = 0 To RowsDT.Length - 1
                        For j = 0 To RowsDT(i).Length - 1
                            If Me(WFCol + j, WFRow + i).Visible AndAlso Not Rows(WFRow + i).Frozen Then

                                ' Text cells take the raw string without any type conversion.
                                If TypeOf Me(WFCol + j, WFRow + i) Is DataGridViewTextBoxCell Then
                                    Me(WFCol + j, WFRow + i).Value = RowsDT(i)(j)
                                    Me(WFCol + j, WFRow + i).Selected = True
                                ElseIf TypeOf Me(WFCol + j, WFRow + i) Is DataGridViewCheckBoxCell Then
                                    If InStr(RowsDT(i)(j), ",") > 0 Then '授業クラスならば、複数行である可能性がある。
                                        Dim WRows() As String
                                        ' A comma-separated value spreads over this column and the
                                        ' ones to its right; each part ticks its column when it
                                        ' contains that column's header text, so "A,B" under
                                        ' headers A and B ticks both.
                                        WRows = RowsDT(i)(j).Split(CChar(","))
                                        For WWR = 0 To WRows.Length - 1

                                            ' Parts beyond the last column are dropped.
                                            If WFCol + j + WWR > ColumnCount - 1 Then Exit For

                                            Me(WFCol + j + WWR, WFRow + i).Selected = False
                                            If InStr(WRows(WWR), Columns(WFCol + j + WWR).HeaderText) > 0 Then
                                                Me(WFCol + j + WWR, WFRow + i).Value = True
                                                Me(WFCol + j + WWR, WFRow + i).Selected = True
                                            End If

                                        Next
                                    Else
                                        ' The same header-text match DataOBJConfirm writes for a
                                        ' ticked box, so copied checkbox cells paste back ticked.
                                        If RowsDT(i)(j).Contains(Me.Columns(WFCol + j).HeaderText) Then
                                            Me(WFCol + j, WFRow + i).Value = True
                                            Me(WFCol + j, WFRow + i).Selected = True
                                        End If
                                    End If


                                ElseIf TypeOf Me(WFCol + j, WFRow + i) Is DataGridViewComboBoxCell Then
                                    ' The value is written only when the column's Items contain
                                    ' it. The header of the first column holding a non-empty
                                    ' unlisted value is kept in WKomokuMei for the message below,
                                    ' and that cell is left blank and unselected.
                                    Dim comboboxcolumn As DataGridViewComboBoxColumn = TryCast(Me.Columns(WFCol + j), DataGridViewComboBoxColumn)
                                    If RowsDT(i)(j) IsNot Nothing AndAlso comboboxcolumn IsNot Nothing AndAlso comboboxcolumn.Items.Contains(RowsDT(i)(j)) Then
                                        Me(WFCol + j, WFRow + i).Value = RowsDT(i)(j)
                                        Me(WFCol + j, WFRow + i).Selected = True
                                    ElseIf RowsDT(i)(j) IsNot Nothing AndAlso Not RowsDT(i)(j) = "" AndAlso comboboxcolumn IsNot Nothing AndAlso Not comboboxcolumn.Items.Contains(RowsDT(i)(j)) Then
                                        Me(WFCol + j, WFRow + i).Selected = False
                                        If WKomokuMei = "" Then WKomokuMei = comboboxcolumn.HeaderText
                                    Else
                                        Me(WFCol + j, WFRow + i).Selected = False
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' Commits any cell edit that was in progress.
                    EndEdit()

                ' Modes 2 and 3 only grow the row count above and write no values.
                Case 2

                Case 3

            End Select

            ' Names only the first column where a value was not found.
            If WKomokuMei <> "" Then MsgBox("列：" & WKomokuMei & "　において、該当するデータが見つからない項目があり、クリップボードからの貼り付けの一部が反映されなかった可能性があります。" & vbCrLf & "データが正しく登録されているかご確認ください。", MsgBoxStyle.OkOnly, "イデアのＡＩ時間割 2019 Pro 体験版　")
            ' Raised after any paste that got past the early exits, even if no cell took a value.
            RaiseEvent Pasted()
        End If

        Me.ResumeLayout()

        Update()

        ' Set on every path that reaches here, including when nothing was selected or the
        ' clipboard held no text.
        gintUpdateFlg = 1
        Pasting = False
    End Sub

#End Region

#Region "クリップボードへのコピー 整形"
    ''' <summary>
    ''' Rebuilds DOBJ from the base's tab-separated text, replacing each visible checkbox cell with
    ''' its header text when ticked and with an empty string otherwise. DOBJ is then replaced by a
    ''' new object.
    ''' </summary>
    Public Function DataOBJConfirm(ByRef DOBJ As DataObject) As Boolean
        Dim SData As String 'コピーテキスト（クリップボードに貼り付ける文字列）用

        Me.SuspendLayout()

        SData = DOBJ.GetText
        ' Rows are split on CR after all LF characters are removed, and cells are split on tabs.
        Dim WSData As String() = SData.Replace(vbLf, "").Split(CChar(vbCr))
        Dim WSDT As String()() = Array.ConvertAll(Of String, String())(WSData, Function(WWSTR) WWSTR.Split(CChar(vbTab)))

        ' Leftmost column and topmost row among the selected cells, seeded from the first one; the
        ' caller only gets here once the base has returned data for a selection.
        Dim I_Pos As Integer = SelectedCells(0).ColumnIndex
        Dim J_Pos As Integer = SelectedCells(0).RowIndex

        For Each CCell As DataGridViewCell In SelectedCells
            If CCell.ColumnIndex < I_Pos Then I_Pos = CCell.ColumnIndex
            If CCell.RowIndex < J_Pos Then J_Pos = CCell.RowIndex
        Next

        For Each CCell As DataGridViewCell In SelectedCells
            ' A ticked box, or a string equal to its header, is written as that header (a ticked
            ' "Mon" column copies as "Mon"); unticked or empty boxes copy as "" instead of a
            ' Boolean's text.
            If TypeOf CCell Is DataGridViewCheckBoxCell AndAlso CCell.Visible Then
                If TypeOf CCell.Value Is Boolean AndAlso CCell.Value = True Then
                    ' The column offset counts only visible columns between I_Pos and this cell,
                    ' so it lines up with the base's text columns.
                    WSDT(CCell.RowIndex - J_Pos)(VisibleColumnsBetween(I_Pos, CCell.ColumnIndex)) = Me.Columns(CCell.ColumnIndex).HeaderText
                ElseIf TypeOf CCell.Value Is String AndAlso CCell.Value = Me.Columns(CCell.ColumnIndex).HeaderText Then
                    WSDT(CCell.RowIndex - J_Pos)(VisibleColumnsBetween(I_Pos, CCell.ColumnIndex)) = Me.Columns(CCell.ColumnIndex).HeaderText
                Else
                    WSDT(CCell.RowIndex - J_Pos)(VisibleColumnsBetween(I_Pos, CCell.ColumnIndex)) = ""
                End If
            End If
        Next

        ' The new object holds only the CSV and Text formats set below; any other formats from the
        ' base are not carried over.
        DOBJ = New DataObject
        SData = ""

        ' Cells are joined with commas, with the last comma removed, and rows are joined with
        ' CRLF, with the final CRLF removed.
        Array.ForEach(Array.ConvertAll(Of String(), String)(WSDT, Function(WWSTR As String())
                                                                      Dim LineData As String = ""
                                                                      Array.ForEach(WWSTR, Sub(CWWSTR) LineData += CWWSTR & ",")
                                                                      Return LineData.Remove(LineData.Length - 1, 1)
                                                                  End Function), _
                        Sub(StrW)
                            SData += StrW + vbCrLf
                        End Sub)
        DOBJ.SetData(DataFormats.CommaSeparatedValue, SData.Remove(SData.Length - 2, 2))

        SData = ""

        ' Same join with tabs for the Text format, which PasteData reads back by splitting on line
        ' breaks and tabs.
        Array.ForEach(Array.ConvertAll(Of String(), String)(WSDT, Function(WWSTR As String())
                                                                      Dim LineData As String = ""
                                                                      Array.ForEach(WWSTR, Sub(CWWSTR) LineData += CWWSTR & vbTab)
                                                                      Return LineData.Remove(LineData.Length - 1, 1)
                                                                  End Function), _
                        Sub(StrW)
                            SData += StrW + vbCrLf
                        End Sub)

        DOBJ.SetData(DataFormats.Text, SData.Remove(SData.Length - 2, 2))

        Me.ResumeLayout()
    End Function

    ''' <summary>
    ''' Counts visible columns from fromIndex up to but not including toIndex: columns 2–4 with
    ''' column 3 hidden give 1 from 2 to 4, and equal indexes give 0.
    ''' </summary>
    Private Function VisibleColumnsBetween(ByVal fromIndex As Integer, ByVal toIndex As Integer) As Integer
        Dim n As Integer = 0
        For k As Integer = fromIndex To toIndex - 1
            If Columns(k).Visible Then n += 1
        Next
        Return n
    End Function
#End Region

#Region "Checkbox列のタイトル行をダブルクリックで、データの再追加を行う"
    'Checkbox列のタイトル行をダブルクリックで、データの再追加を行う
    Protected Overrides Sub OnColumnHeaderMouseDoubleClick(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnColumnHeaderMouseDoubleClick(e)
        ' Only checkbox column headers call DGVconvertALL, passing this grid and the clicked
        ' column index; other columns keep only the base behaviour.
        If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
            DGVconvertALL(Me, e.ColumnIndex)
        End If
    End Sub
#End Region

End Class
