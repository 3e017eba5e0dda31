' Status panel that paints a summary of the current timetable settings onto a fresh background
' bitmap. frmReport_Paint is public and rebuilds the whole image from global values: sizes, piece
' counts, the period and file names. Load and Resize both call it. Each label's position is a
' fixed coordinate divided by GSngSysFntHRatio, so the layout scales with the font ratio.
Imports VB = Microsoft.VisualBasic
Friend Class frmReport

    ''' <summary>
    ''' Pen position that each frmReport_Paint step sets before every StrMaker call.
    ''' </summary>
    Dim CurrentX, CurrentY As Single

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen(Me, "html/20074xf4.htm")

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()

    End Sub

    Private Sub frmReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Width = 290 / GSngSysFntHRatio
        Height = 230 / GSngSysFntHRatio
        Top = 0
        Left = 0
        ' SendToBack keeps this panel behind other windows, and the first paint happens here
        ' before it is shown.
        SendToBack()
        frmReport_Paint(Me)

    End Sub

    Public Sub frmReport_Paint(ByVal eventSender As System.Object)
        ' The old bitmap is disposed only after the new one is assigned, so the form never holds a
        ' disposed image.
        Dim oldBackgroundImage As Image = BackgroundImage
        BackgroundImage = New Bitmap(Width, Height)
        If oldBackgroundImage IsNot Nothing Then oldBackgroundImage.Dispose()

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 6 / GSngSysFntHRatio
        ' Padding before VB.Right right-aligns numbers: gintDMAX = 5 gives Str " 5" and then "
        ' 5". Values wider than the field keep only the rightmost digits, so 1234 at width 3 shows
        ' "234".
        StrMaker(Me, CurrentX, CurrentY, "基本設定：" & VB.Right("   " & Str(gintDMAX), 3) & "日 ×" & VB.Right("   " & Str(gintHMAX), 3) & "時間", BackgroundImage)

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 20 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "クラス：" & VB.Right("       " & Str(gintCMAX), 5), BackgroundImage)
        CurrentX = 106 / GSngSysFntHRatio : CurrentY = 20 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "科目：" & VB.Right("       " & Str(gintLMAX), 5), BackgroundImage)

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 33 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "先生：" & VB.Right("       " & Str(gintTMAX), 5), BackgroundImage)
        CurrentX = 82 / GSngSysFntHRatio : CurrentY = 33 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "選択科目：" & VB.Right("       " & Str(gintSMAX), 5), BackgroundImage)

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 46 / GSngSysFntHRatio
        ' When gintKEKKA is 0, a not-yet-created message replaces the piece count and the
        ' remaining-piece count.
        If gintKEKKA = 0 Then
            StrMaker(Me, CurrentX, CurrentY, "駒設定数： 時間割未作成", BackgroundImage)
        Else
            StrMaker(Me, CurrentX, CurrentY, "駒設定数：" & VB.Right("       " & Str(gintKMAX), 7) & "（残り駒：" & Str(gintNOKORI) & ")", BackgroundImage)
        End If

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 66 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "[年度(計算する期間)]", BackgroundImage)
        CurrentX = 13 / GSngSysFntHRatio : CurrentY = 80 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, gintNENDO & " ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", BackgroundImage)

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 100 / GSngSysFntHRatio
        StrMaker(Me, CurrentX, CurrentY, "[年間実績ファイル名]", BackgroundImage)
        CurrentX = 13 / GSngSysFntHRatio : CurrentY = 113 / GSngSysFntHRatio
        ' An empty gstrNDestName prints a placeholder label instead of a file name. The data file
        ' name below is treated the same way.
        If gstrNDestName = "" Then
            StrMaker(Me, CurrentX, CurrentY, "(新規)", BackgroundImage)
        Else
            StrMaker(Me, CurrentX, CurrentY, gstrNDestName, BackgroundImage)
        End If

        CurrentX = 6 / GSngSysFntHRatio : CurrentY = 133 / GSngSysFntHRatio
        ' A non-empty strOBIflg adds a suffix to the heading, whatever the flag's value.
        If strOBIflg = "" Then
            StrMaker(Me, CurrentX, CurrentY, "[対象時間割ファイル名]", BackgroundImage)
        Else
            StrMaker(Me, CurrentX, CurrentY, "[対象時間割ファイル名] (帯運用)", BackgroundImage)
        End If
        CurrentX = 13 / GSngSysFntHRatio : CurrentY = 146 / GSngSysFntHRatio
        If gstrDataFileName = "" Then
            StrMaker(Me, CurrentX, CurrentY, "(新規)", BackgroundImage)
        Else
            StrMaker(Me, CurrentX, CurrentY, gstrDataFileName, BackgroundImage)
        End If

        GC.Collect()
    End Sub

    Private Sub frmReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The static flag keeps its value between calls and blocks re-entry while a repaint is in
        ' progress.
        Static bExit As Boolean

        If bExit Then Exit Sub
        bExit = True

        frmReport_Paint(Me)
        bExit = False

    End Sub

    Private Sub frmReport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Each time the form becomes visible, its size is reset to the same scaled values used in
        ' Load.
        If Visible = True Then
            Width = 290 / GSngSysFntHRatio
            Height = 230 / GSngSysFntHRatio
        End If

    End Sub

End Class
