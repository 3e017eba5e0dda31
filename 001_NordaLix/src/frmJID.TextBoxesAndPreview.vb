' Event handlers for six letter-count boxes, the TextS box and comboL keep the preview current. A
' count is accepted only as 1 to 9, stored in the shared senLetters and followed by PreViewmake.
' That routine then picks one of two preview builders from 定義.giJIDJS.
Option Strict Off
Option Explicit On
Partial Friend Class frmJID
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで必要です "
#End Region
    ''' <summary>
    ''' The six boxes share this handler, and each box's Tag gives the index into TextLetter and
    ''' Optss.
    ''' </summary>
    Private Sub TextLetter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _TextLetter_2.KeyPress, _TextLetter_5.KeyPress, _TextLetter_4.KeyPress, _TextLetter_1.KeyPress, _TextLetter_0.KeyPress, _TextLetter_3.KeyPress
        ' While SFin is False, this handler and those for the letter boxes and TextS do nothing.
        If SFin = False Then Exit Sub
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return '文復帰
                ' Return moves focus on, which runs the validation in the leave handler. The zero
                ' key code then swallows the key.
                KeyAscii = 0
                Optss(Index).Focus()
            Case System.Windows.Forms.Keys.Escape 'エスケープ
                ' Escape restores the last accepted count from senLetters, discarding the edit.
                TextLetter(Index).Text = Trim(CStr(senLetters))
        End Select

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zeroed key is marked handled so it is not typed into the box.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextLetter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_2.Leave, _TextLetter_5.Leave, _TextLetter_4.Leave, _TextLetter_1.Leave, _TextLetter_0.Leave, _TextLetter_3.Leave
        If SFin = False Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Full-width digits are narrowed first, so "５" becomes "5" and passes the checks below.
        TextLetter(Index).Text = Trim(StrConv(TextLetter(Index).Text, VbStrConv.Narrow))
        ' On a rejected entry, focus returns to the box and senLetters and the preview stay
        ' unchanged.
        If TextLetter(Index).Text = "" Or IsNumeric(TextLetter(Index).Text) = False Then
            MsgBox("文字数は１～９の範囲で指定してください", MsgBoxStyle.Exclamation, "入力エラー")
            TextLetter(Index).Focus()
            Exit Sub
        End If
        ' The "0" prefix keeps Val given digits. For example, "12" gives 12, which is above 9 and
        ' is rejected.
        If TextLetter(Index).Text = "" Or Val("0" & TextLetter(Index).Text) < 1 Or Val("0" & TextLetter(Index).Text) > 9 Then
            MsgBox("文字数は１～９の範囲で指定してください", MsgBoxStyle.Exclamation, "入力エラー")
            TextLetter(Index).Focus()
            Exit Sub
        Else
            senLetters = CShort(TextLetter(Index).Text)
        End If

        Call PreViewmake()
    End Sub
    Private Sub TextS_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextS.TextChanged
        If SFin = False Then Exit Sub
        ' Every edit of TextS redraws the preview.
        Call PreViewmake()
    End Sub

    Private Sub TextS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextS.KeyPress
        If SFin = False Then Exit Sub
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return '文復帰
                ' Return and Escape are swallowed here. Double quotes become single quotes, so
                ' TextS never holds a double quote.
                KeyAscii = 0
            Case System.Windows.Forms.Keys.Escape 'エスケープ
                KeyAscii = 0
            Case 34 '二重引用符
                KeyAscii = 39 '一重引用符
            Case -32408 '全角二重引用符
                KeyAscii = -32410 '全角一重引用符
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub PreViewmake()

        ' A value of 0 uses sJIDJpreV, and any other value uses sJIDSpreV.
        If 定義.giJIDJS = 0 Then
            Call sJIDJpreV()
        Else
            Call sJIDSpreV()

        End If

    End Sub

    ''' <summary>
    ''' This handler has no SFin check, so the preview is rebuilt whenever the selection changes.
    ''' </summary>
    Private Sub comboL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboL.SelectedIndexChanged

        Call PreViewmake()

    End Sub
End Class
