' Shows the count in gintNOKORI, lets the user pick one of three sort keys, and acts when a
' command button closes the form. The clicked button sets closetype and records the checked option
' in sortButton. FormClosing then reads both: it may reopen fmdcPrnSettei or fmdcPrnSettei1
' (chosen by gintFileflg), bubble-sorts NOKORI by the chosen key, and calls CDLinsatu only for
' closetype 0.
Option Strict Off
Option Explicit On
Partial Friend Class fmdcNokoriPrn

    ''' <summary>
    ''' Starts at 1, so closing the window without a command button reopens the settings form and
    ''' skips the sort.
    ''' </summary>
    Dim closetype As Integer = 1
    ''' <summary>
    ''' Index 0 to 2 of the checked option; it stays 0 unless a closing button runs the loop that
    ''' sets it.
    ''' </summary>
    Dim sortButton As Integer

    Private Sub comKekaNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comKekaNokori_0.Click, _comKekaNokori_1.Click, _comKekaNokori_2.Click, _comKekaNokori_3.Click
        Dim cnt As Integer

        ' Tag 0 sorts and prints, 1 returns to settings without sorting, and 3 returns to settings
        ' and sorts. Tag 2 opens help and leaves the form open.
        Select Case CInt(eventSender.Tag)
            Case 0
                closetype = 0
                '順番指定
                For cnt = 0 To 2
                    If optKekaNokori(cnt).Checked = True Then sortButton = cnt
                Next
                Close()
            Case 1
                closetype = 1
                For cnt = 0 To 2
                    If optKekaNokori(cnt).Checked = True Then sortButton = cnt
                Next
                Close()
            Case 2
                subHELPOpen("html/0508238w.htm")
            Case 3
                closetype = 3
                For cnt = 0 To 2
                    If optKekaNokori(cnt).Checked = True Then sortButton = cnt
                Next
                Close()
        End Select

    End Sub
    Private Sub fmdcNokoriPrn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.comKekaNokori = New System.Windows.Forms.Button() {Me._comKekaNokori_0, Me._comKekaNokori_1, Me._comKekaNokori_2}
        Me.optKekaNokori = New System.Windows.Forms.RadioButton() {Me._optKekaNokori_0, Me._optKekaNokori_1, Me._optKekaNokori_2}


        ' The design size is divided by the font ratio, e.g. a ratio of 1.25 gives 257/1.25 =
        ' 205.6 → 206 wide and 178/1.25 = 142.4 → 142 high.
        Me.Height = CInt(178 / GSngSysFntHRatio)
        Me.Width = CInt(257 / GSngSysFntHRatio)

        Call sJSSETALL(False)

        lblKekaNokori.Text = CStr(gintNOKORI)

    End Sub

    Private Sub fmdcNokoriPrn_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If closetype = 1 Or closetype = 3 Then

            If gintFileflg = 0 Then
                fmdcPrnSettei.Show()
            Else
                fmdcPrnSettei1.Show()
                ' Lets the newly shown form process pending messages before its Activated handler
                ' is called directly.
                System.Windows.Forms.Application.DoEvents()
                Call fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())
            End If

            If closetype = 1 Then Exit Sub

        End If

        Dim work As tblNOKORI
        Dim i, j As Integer

        ' Ascending bubble sort over NOKORI(1) to NOKORI(intNum), using NOKORI(0).intNum as the
        ' count. With intNum 3, pass i=1 compares j=1,2 and pass i=2 compares j=1. The strict >
        ' never swaps equal keys, so their order is kept.
        For i = 1 To NOKORI(0).intNum - 1
            For j = 1 To NOKORI(0).intNum - i
                Select Case sortButton
                    Case 0
                        '先生順
                        optKekaNokori(0).Checked = True
                        If NOKORI(j).intT > NOKORI(j + 1).intT Then
                            work = tblNOKORIClones(NOKORI(j))
                            NOKORI(j) = tblNOKORIClones(NOKORI(j + 1))
                            NOKORI(j + 1) = tblNOKORIClones(work)
                        End If
                    Case 1
                        '科目順
                        optKekaNokori(1).Checked = True
                        If NOKORI(j).intL > NOKORI(j + 1).intL Then
                            work = tblNOKORIClones(NOKORI(j))
                            NOKORI(j) = tblNOKORIClones(NOKORI(j + 1))
                            NOKORI(j + 1) = tblNOKORIClones(work)
                        End If
                    Case 2
                        'クラス順
                        optKekaNokori(2).Checked = True
                        If NOKORI(j).intC > NOKORI(j + 1).intC Then
                            work = tblNOKORIClones(NOKORI(j))
                            NOKORI(j) = tblNOKORIClones(NOKORI(j + 1))
                            NOKORI(j + 1) = tblNOKORIClones(work)
                        End If
                End Select
            Next
        Next

        ' Printing follows the sort, so CDLinsatu sees NOKORI in the chosen order.
        If closetype = 0 Then Call CDLinsatu()

    End Sub

    Private Sub optKekaNokori_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optKekaNokori_0.CheckedChanged, _optKekaNokori_1.CheckedChanged, _optKekaNokori_2.CheckedChanged
        ' Only the unchecked-to-checked change matches a tag. The branches do nothing, because the
        ' choice is read from the options when a command button is clicked.
        If eventSender.Checked Then
            Select Case CInt(eventSender.Tag)
                Case 0
                    '先生順
                Case 1
                    '科目順
                Case 2
                    'クラス順
            End Select
        End If
    End Sub
End Class
