' Event handlers for the lesson-entry grid form. On first display they draw the form and both
' picture boxes. When the form loses focus or the grid scrolls, any open editor control has its
' Leave handler run directly. Selection changes track the current row and column in JNO and JCNO,
' resetting JCNO to 7 whenever the row changes. Deleting rows clears column 0 and repaints, and
' certain keys set the grid's CausedByMouse flag.
Option Explicit On

Imports System.Windows.Forms
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------
    '授業入力データグリッドビュー用変数定義
    Dim lastJNO As Integer

    Private Sub frmSJyugyo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'フォーム描画
        Call frmSJyugyo_Paint(Me)

        'クラス図＋ゆるい丸を描画
        Call PictJ_Paint(PicJ)
        Call PictY_Paint(PicY)
    End Sub

    Private Sub frmSJyugyo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        'Validating イベントの回避
        If Me.Visible = False Then Exit Sub
        Me.SuspendLayout()
        ' Each editor that is visible has its Leave handler called as if it had lost focus, with
        ' layout suspended until all five are done.
        If Me.comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs)
        If Me.comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs)
        If Me.comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs)
        If Me.comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs)
        If Me.TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs)
        Me.ResumeLayout(True)
    End Sub

    Private Sub grdSJyu_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSJyu.SelectionChanged
        Dim iCol As Integer, iRow As Integer
        With grdSJyu
            If .SColRowRange(0, 0, iRow, iCol) = False Then Exit Sub
            If grdSJyu.Pasting = True Then Exit Sub ' 貼付処理中はスキップする
            If grdSJyu(iCol, iRow).RowIndex <= 0 Then Exit Sub '行見出し・昇順行対策
            ' Rows past intCRLTMAX + 2 hold no data, so selecting one leaves JNO and JCNO
            ' unchanged.
            If grdSJyu(iCol, iRow).RowIndex > 定義.Sentaku(SNo).intCRLTMAX + 2 Then Exit Sub     '無いデータ
            grdSJyu.SColRowRange(0, 0, JNO, 0)
            ' Data columns start at 7; with numMAX 3, columns up to 9 pass this check.
            If grdSJyu(iCol, iRow).ColumnIndex - 6 <= 定義.Sentaku(SNo).JYU.numMAX Then
                If JCNO <> grdSJyu(iCol, iRow).ColumnIndex Then
                    If grdSJyu(iCol, iRow).ColumnIndex >= 7 Then
                        grdSJyu.SColRowRange(0, 0, 0, JCNO)
                    End If                     '教諭列
                End If
            End If
            If lastJNO <> JNO Then        ' 縦移動なら
                JCNO = 7
            End If
            lastJNO = JNO
            ' Repaints only when sFin is set and the row is below 51.
            If sFin Then If JNO < 51 Then Call frmSJyugyo_Paint(Me)
        End With

    End Sub

    Private Sub grdSJyu_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles grdSJyu.Scroll
        'Validating イベントの回避
        If Me.Visible = False Then Exit Sub
        If Me.comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs)
        If Me.comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs)
        If Me.comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs)
        If Me.comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs)
        If Me.TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs)
    End Sub

    Private Sub grdSJyu_Deleted() Handles grdSJyu.Deleted
        Dim i As Integer
        ' Row 0 is kept; if RowCount is 1 or less, nothing is cleared.
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu(0, i).Value = ""
        Next
        Call frmSJyugyo_Paint(Me)
    End Sub

    Private Sub grdSJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSJyu.KeyDown
        With e
            ' True for exactly Right, Left, Up, Down, Enter or F2; KeyData includes modifiers, so
            ' Shift+Right does not match.
            If Not (.KeyData <> Keys.Right And .KeyData <> Keys.Left And .KeyData <> Keys.Up And .KeyData <> Keys.Down And .KeyData <> Keys.Enter) Or .KeyData = Keys.F2 Then
                grdSJyu.CausedByMouse = True
            End If
        End With

    End Sub

End Class
