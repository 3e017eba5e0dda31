' Asks whether to rebuild or extend the lesson setup, then acts when the form closes. Command1
' stops Timer1, sets endType to 1 and closes. FormClosing then checks endType, the close reason
' and the checked option. It either zeroes the lesson counters and opens frmSetteiWZ2, opens
' frmSetteiWZ2 directly, or zeroes gintDAME.
Option Strict Off
Option Explicit On


Friend Class frmSetteiWZ2a
    Inherits System.Windows.Forms.Form
    Public Option1() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Set to 0 on Load and to 1 only by Command1, so FormClosing can tell a Command1 close from
    ''' any other close.
    ''' </summary>
    Dim endType As Integer
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Timer1.Enabled = False
        endType = 1
        Me.Close()
    End Sub


    Private Sub frmSetteiWZ2a_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Option1 stays Nothing until Load builds this array.
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}

        endType = 0
        ' Size scales inversely with GSngSysFntHRatio, for example a ratio of 1.25 gives a width
        ' of 400 and a height of 171.
        Me.Width = CInt(500 / GSngSysFntHRatio)
        Me.Height = CInt(213.33333333333334 / GSngSysFntHRatio)
        Me.Enabled = True
    End Sub

    Private Sub frmSetteiWZ2a_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Me.Visible = False
        ' A close not made through Command1, or not reported as UserClosing, only zeroes gintDAME.
        If endType = 0 OrElse Not (UnloadMode = System.Windows.Forms.CloseReason.UserClosing) Then
            gintDAME = 0
        ElseIf _Option1_0.Checked Then
            ' The counters are zeroed before sJSSETALL(False) runs, and frmSetteiWZ2 then opens
            ' modally over mdi2019.
            gintJyugyo = 0 : gintSJyugyo = 0
            sJSSETALL(False) '最初から！！		'イニシャルコードを実行します
            MsgBox("授業と選択・合同・展開・ＴＴ授業の内容を削除しました", MsgBoxStyle.OkOnly, "確認")
            frmSetteiWZ2.ShowDialog(mdi2019)
        ElseIf _Option1_1.Checked Then '追設

            MsgBox("これから登録する授業は、現在の授業に追加されます", MsgBoxStyle.OkOnly, "確認")

            frmSetteiWZ2.ShowDialog(mdi2019)

        Else
            'トンずら
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel '「決定」ボタンがクリックされた(ここ変！）
            gintDAME = 0
        End If

    End Sub

    ''' <summary>
    ''' Keeps the form in front and enabled until Command1 disables Timer1.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Me.BringToFront()
        Me.Enabled = True
    End Sub

    Private Sub frmSetteiWZ2a_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.BringToFront()

    End Sub

End Class
