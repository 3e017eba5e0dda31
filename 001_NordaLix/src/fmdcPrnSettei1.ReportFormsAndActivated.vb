' Routes a print request to the output form that matches the chosen report number, and refreshes a
' text box whenever this settings form regains focus. Button1_Click reads the report number in
' prin.gintPrnBANGO, writes caption strings into the shared prin fields, and then shows one of
' several output forms. The Activated handler fills TextBox1 from fileinout.FunTempWrite, but only
' while sFin is True.
Partial Friend Class fmdcPrnSettei1
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Several report numbers share one output form and differ only in the caption they set.
        ' For example, 1, 4, 7 and 35 all open fmdcPrnFrm1. The captions are assigned before Show,
        ' so they already hold the new values when the form appears.
        Select Case prin.gintPrnBANGO
            Case 1 ''*
                prin.gstrPrnCapName = "先生授業設定出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm1.Show()

            Case 2 ''*
                prin.gstrPrnCapName = "クラス授業設定出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            Case 3 ''*
                prin.gstrPrnCapName = "選択授業設定出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm3.Show()

            Case 4 ''*
                prin.gstrPrnCapName = "先生時間割出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm1.Show()

            Case 5 ''*
                prin.gstrPrnCapName = "クラス時間割出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            Case 10 ''*
                prin.gstrPrnCapName = "教室時間割出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm5.Show()

            ' Clears only the command caption. gstrPrnCapName keeps whatever an earlier selection
            ' stored.
            Case 6 ''*
                prin.gstrComCapName = ""
                My.Forms.fmdcNokoriPrn.Show()

            Case 7
                prin.gstrPrnCapName = "先生一覧出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm1.Show()

            Case 8
                prin.gstrPrnCapName = "クラス一覧出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            Case 11
                prin.gstrPrnCapName = "教室一覧出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm5.Show()

            Case 12
                prin.gstrPrnCapName = "科目一覧出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm6.Show()

            Case 32
                prin.gstrPrnCapName = "クラス名出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            Case 33
                prin.gstrPrnCapName = "教室名出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm5.Show()

            Case 34
                prin.gstrPrnCapName = "科目名出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm6.Show()

            Case 35
                prin.gstrPrnCapName = "先生名出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm1.Show()

            Case 36
                prin.gstrPrnCapName = " 授業設定出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            Case 37
                prin.gstrPrnCapName = "学事システム用出力"
                prin.gstrComCapName = "出力"
                My.Forms.fmdcPrnFrm2.Show()

            ' Number 9, like any number not listed, changes no shared field and opens no form.
            Case 9 ''*

        End Select


    End Sub

    Public Sub fmdcPrnSettei1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so while sFin stays True the text box
        ' is rewritten on every return to this form.
        If sFin = True Then
            TextBox1.Text = fileinout.FunTempWrite()
        End If

    End Sub

End Class
