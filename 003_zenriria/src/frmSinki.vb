' A dialog that takes a timetable file path and a school year, then, on a confirmed close, clears
' the shared yearly data, loads the file and opens the report window. The OK, cancel and browse
' buttons share one handler keyed by Tag. OK and cancel only set endType and close, so all checks
' and loading happen in FormClosing. The checkbox writes gintObiflg at once, and startObiflg keeps
' its load-time value so a discarded close can put it back.
Option Strict Off
Option Explicit On

Imports zenriria.basCommon
Friend Class frmSinki
	Inherits System.Windows.Forms.Form
	''
	''==============新規時間割の作成
	''
	Private endType As Short
	Private startObiflg As Integer


    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged

        ' CheckState gives 0 when unchecked and 1 when checked, and the shared flag takes that
        ' value immediately.
        gintObiflg = Check1.CheckState

    End Sub
    Private Sub ComOkCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCan_0.Click, _ComOkCan_1.Click, _ComOkCan_2.Click
        ' Each button's Tag holds 0, 1 or 2; a Tag that is not a number makes CShort throw.
        Dim Index As Short = CShort(eventSender.Tag)
        Dim XX As String

        Select Case Index
            Case 0  'Ｏ Ｋ
                endType = 1
                Me.Close()
            Case 1  '中止
                endType = 2
                Me.Close()
            Case 2  '参照
                XX = txtJikanFile.Text
                txtJikanFile.Text = NstrGetPathName(1)
                ' An empty result from browsing keeps the previous path.
                If txtJikanFile.Text = "" Then txtJikanFile.Text = XX
        End Select

    End Sub

    Private Sub frmSinki_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.CenterToParent()

        frmReport.Visible = False
        txtJikanFile.Text = gstrJikanFile
        ' A year outside 1901 to 2099, such as 0, falls back to the current calendar year;
        ' Str(2024) gives " 2024" with a leading space.
        If (gintNENDO >= 1901 And gintNENDO < 2100) Then
            txtNendo.Text = Str(gintNENDO)
        Else
            txtNendo.Text = Format(Today, "yyyy")
        End If

        startObiflg = gintObiflg
        Check1.Checked = gintObiflg > 0

    End Sub

    Private Sub frmSinki_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim iresp As Short
        Dim XX As Integer

        ' Closing without a button asks whether to save, and Cancel keeps the form open.
        If endType = 0 Then
            iresp = MsgBox("設定内容を保存しますか？", MsgBoxStyle.YesNoCancel, "年間実績の設定")
            Select Case iresp
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Discarding restores the checkbox flag to its value at load and leaves all other shared
        ' data untouched.
        If endType = 2 Or endType = 0 Then
            gintObiflg = startObiflg
            Exit Sub
        End If
        ';    年度入力チェック
        iresp = nendoCHK()
        ' nendoCHK returns True or False as an Object, which converts to -1 or 0 here, so only a
        ' failed check stops the close.
        If iresp = 0 Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        ';    ファイルチェック
        iresp = filenameCHK()
        If iresp = 0 Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        gstrJikanFile = txtJikanFile.Text
        gintNENDO = txtNendo.Text

        SetMousePtr(gintMOUSE_HOURGLASS)
        ' ReDim(366) gives 367 slots, indices 0 to 366, and each is reinitialized before the file
        ' is read.
        ReDim Nenkan(366)
        ReDim ActualRecords(366)
        For XX = 0 To 366
            Nenkan(XX).Initialize()
            ActualRecords(XX).Initialize()
        Next XX

        ClassCountMax = 0
        LessonNameCount = 0
        TeacherCount = 0

        gintHMAX = 0
        gintDMAX = 0

        strOBIflg = ""
        'Check1
        If gintObiflg = CheckState.Checked Then
            strOBIflg = "帯"
        End If

        gstrDataFileName = gstrJikanFile
        gstrDESTPATH = gstrJikanFile

        frmMsg.Show()


        ' The sizes are scaled by the system font ratio so the message box keeps its proportions.
        frmMsg.Width = CInt(298 / GSngSysFntHRatio)
        frmMsg.Height = CInt(140 / GSngSysFntHRatio)
        frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
        frmMsg.Refresh()

        ' The extension test is a case-insensitive substring match anywhere in the path, and any
        ' other path is read as an .ide file.
        If InStr(1, gstrDataFileName, ".idd", CompareMethod.Text) > 0 Then

            IDEFLG = 0
            subGetNewFile()

        Else

            IDEFLG = 1  '     .ide
            FunGetIdeFileJ(gstrDataFileName)

        End If

        subNameSET()

        frmMsg.Close()

        subCALSET(gintNENDO)
        ' All 12 months are marked, and the period runs from the first to the twelfth gstrNENGETU
        ' entry, using days 01 and 31.
        For XX = 1 To 12
            gintKeisan(XX) = 1
        Next XX

        PeriodStart = gstrNENGETU(1)
        PeriodStartDay = "01"
        PeriodEnd = gstrNENGETU(12)
        PeriodEndDay = "31"

        Call menuoptNewOk()
        fmdiNenkan.Text = "サクラのAI時間割 年間実績 (新規)"

        gstrNDestName = ""

        SetMousePtr(gintMOUSE_DEFAULT)
        If frmReport.Visible = True Then
            frmReport.Close()
            frmReport.Show()
        Else
            frmReport.Show()
        End If


    End Sub
    Private Function filenameCHK() As Short
        ' -1 means the file is valid and 0 means it is not; on failure, focus moves to the browse
        ' button.
        Dim rtn As Short = -1
        If txtJikanFile.Text = "" Then
            MsgBox("参照ボタンをクリックして、時間割ファイルを入力してください", MsgBoxStyle.Critical, "年間実績の設定（入力エラー）")
            _ComOkCan_2.Focus()
            rtn = 0
        Else
            If FileExists(txtJikanFile.Text) = 0 Then
                MsgBox("入力された時間割ファイルが見つかりません", MsgBoxStyle.Critical, "年間実績の設定（入力エラー）")
                _ComOkCan_2.Focus()
                rtn = 0
            End If
        End If
        filenameCHK = rtn

    End Function

    Private Function nendoCHK() As Object
        ' With On Error Resume Next, a conversion error continues to the next line, and Err.Clear
        ' discards any error that is left.
        On Error Resume Next
        Dim intYear As Integer

        nendoCHK = True
        If txtNendo.Text = "" Then
            MsgBox("年度を西暦４桁(1901～2099)で入力してください", vbCritical, "年間実績の設定（入力エラー）")
            txtNendo.Focus()
            nendoCHK = False

        ElseIf IsNumeric(Trim(txtNendo.Text)) = 0 Then
            MsgBox("年度を西暦４桁(1901～2099)で入力してください", vbCritical, "年間実績の設定（入力エラー）")
            txtNendo.Focus()
            nendoCHK = False

        Else
            intYear = CInt(txtNendo.Text)
            If intYear < 1901 Or intYear > 2099 Then
                MsgBox("年度を西暦４桁(1901～2099)で入力してください", vbCritical, "年間実績の設定（入力エラー）")
                txtNendo.Focus()
                nendoCHK = False

            End If
        End If

        Err.Clear()

    End Function
End Class
