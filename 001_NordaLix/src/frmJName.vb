' Dialog for editing the timetable name held in gstrJName. Load shows the current name in a label
' and a text box, and each button records a result code in iMODE before closing. FormClosing asks
' Yes/No/Cancel when no button set a code, writes the text back only for the change code, then
' clears gintDAME and shows and repaints frmAutoReport.
Option Strict Off
Option Explicit On
Friend Class frmJName

	Dim iMODE As Integer
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click
		' Tag 0 gives code 1 and Tag 1 gives code 2; either nonzero code makes FormClosing skip
		' its prompt.
		Select Case CInt(eventSender.Tag)
			Case 0
				iMODE = 1 'キャンセル
				Me.Close()
			Case 1
				iMODE = 2 '変更
				Me.Close()
		End Select
	End Sub
	
	
	Private Sub frmJName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Command1 = New System.Windows.Forms.Button() {_Command1_0, _Command1_1}
		Me.Label1 = New System.Windows.Forms.Label() {_Label1_0, _Label1_1, _Label1_2}
		
		' Scales the size by the font ratio; with a ratio of 1.25 the height is 150/1.25 = 120.
		Me.Height = CInt(150 / GSngSysFntHRatio)
		Me.Width = CInt(318.4 / GSngSysFntHRatio)
		
		iMODE = 0
		If gintSEIGEN <= 0 Then gintSEIGEN = 180
		lbloldName.Text = gstrJName
		Text1.Text = gstrJName
	End Sub

    Private Sub frmJName_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim DR As Integer = 0

        ' Code 0 means the window was closed without a button, so the user is asked.
        If iMODE = 0 Then
            DR = MsgBox("時間割名を変更しますか", MsgBoxStyle.YesNoCancel, "時間割名の変更")
            'キャンセルが押された場合の処理
            If DR = MsgBoxResult.Cancel Then
                ' Cancel keeps the form open, so nothing below runs.
                eventArgs.Cancel = True
                iMODE = 0 '終了コードをリセットする
                Exit Sub
                'はいが押された場合の処理
            ElseIf DR = MsgBoxResult.Yes Then
                iMODE = 2
                'いいえが押された場合の処理
            ElseIf DR = MsgBoxResult.No Then
                iMODE = 1
            End If
        End If

        If iMODE = 2 Then gstrJName = Text1.Text

        gintDAME = 0

        frmAutoReport.Show()
        Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        '全角の単一引用符の登録を禁止
        Dim Index As Integer = Asc(eventArgs.KeyChar)
        ' A double quote (34) is turned into a single quote (39).
        If Index = 34 Then
            Index = 39
        ElseIf Index = -32408 Then
            Index = -32410
        End If
        eventArgs.KeyChar = Chr(Index)
        ' Key code 0 is discarded.
        If Index = 0 Then eventArgs.Handled = True
    End Sub
End Class
