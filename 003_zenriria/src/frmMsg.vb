''' <summary>
''' Progress dialog that two timers redraw into picBox and that shares its state with other code
''' through global variables. Showing it sets gintDAME to 1 and clears gintCHUDAN, the cancel button
''' sets gintCHUDAN to 1, and closing resets gintDAME to 0. Timer1 draws a meter scaled by
''' gintNOKORI against intgoKOMAX. Timer2 draws a full-width bar with the remaining count gintCOUNT
''' - gintDONE and increments gintTimeCNT.
''' </summary>
Friend Class frmMsg
    Private Sub comCHUDAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCHUDAN.Click
        gintCHUDAN = 1

    End Sub

    Private Sub frmMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        Dim objBMP As Bitmap

        ' gintDAME stays 1 until FormClosed resets it, so other code can read it to tell whether
        ' the dialog is open.
        gintDAME = 1
        gintCHUDAN = 0

        Top = 0
        Left = 0
        Width = 306 / GSngSysFntHRatio
        Height = 153 / GSngSysFntHRatio

        If Pict1.Image Is Nothing Then
            objBMP = New Bitmap(32, 32)
            Pict1.Image = objBMP
        End If

        Using g As Graphics = Graphics.FromImage(Pict1.Image)
            ImageList1.Draw(g, 0, 0, 5)
        End Using
        Pict1.Refresh()

    End Sub

    Private Sub frmMsg_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gintDAME = 0

    End Sub

    ''' <summary>
    ''' Meter width is 267 * (1 - gintNOKORI / intgoKOMAX); with 30 of 120 left it is 267 * 0.75 =
    ''' 200.25.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        '１０ミリセック毎
        picBox.Image = New Bitmap(picBox.Width, picBox.Height)

        'メーターの作成
        RFLMaker(picBox, 0, 0, 267 * (1.0# - gintNOKORI / intgoKOMAX), picBox.Height, QBColor(2), picBox.Image)
        'メッセージの作成
        StrMaker(picBox, 2, 8, picBox.Width - 2, picBox.Height - 8, "残り " & Str(gintNOKORI) & " 駒", picBox.Image)

        If gintCOUNT = 0 Then
            gintCOUNT = 1
        End If

        picBox.Refresh()

        GC.Collect()
    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        '１０ミリセック毎
        picBox.Image = New Bitmap(picBox.Width, picBox.Height)

        ' Forcing gintCOUNT to at least 1 happens before the subtraction below, so the shown count
        ' starts from 1 rather than 0.
        If gintCOUNT = 0 Then
            gintCOUNT = 1
        End If

        '現在までの作業バーの作成
        RFLMaker(picBox, 0, 0, picBox.Width, picBox.Height, QBColor(2), picBox.Image)
        ' Clamping keeps gintCOUNT - gintDONE from going negative.
        If gintDONE > gintCOUNT Then
            gintDONE = gintCOUNT
        End If
        '現在までのメッセージの作成
        StrMaker(picBox, 2, 8, picBox.Width - 2, picBox.Height - 8, "残り " & Str(gintCOUNT - gintDONE) & Trim(gstrTAN), picBox.Image)

        ImgMaker(picBox, picBox.Width, picBox.Height, picBox.Image)

        GC.Collect()
        gintTimeCNT += 1
    End Sub

End Class
