Option Strict Off
Option Explicit On
''' <summary>
''' 選択・合同・展開・TT授業: the elective picked in ComboS (item i is Sentaku(i)) and its members,
''' one row each with teacher, subject, class, room and periods, and one column per slot of the
''' elective with the member's mark for that slot.
''' </summary>
Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>The elective shown, 1 to gintSJyugyo; -1 when there is none.</summary>
    Dim SNo As Integer
    ''' <summary>False while the window fills ComboS itself, so that is not taken as a choice.</summary>
    Dim sFin As Boolean = False

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub ComboS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.SelectedIndexChanged
        If Not sFin Then Exit Sub
        ' Item 0 is no elective: the one shown stays.
        If ComboS.SelectedIndex <= 0 Then
            If SNo > 0 Then ComboS.SelectedIndex = SNo
        ElseIf ComboS.SelectedIndex <> SNo Then
            SNo = ComboS.SelectedIndex
            grdSJyu_ALL()
            frmSJyugyo_Paint(Me)
        End If
    End Sub

    Private Sub frmSJyugyo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim hd() As String = {"授業ID", "先生", "科目", "クラス", "教室", "時数"}
        Dim iC As Integer

        ' Columns 0 to 5 hold the member, columns 6 to 37 its slots 1 to 32; row 0 is the header.
        grdSJyu.ColumnCount = 38
        grdSJyu.RowCount = 1
        For iC = 0 To 5
            grdSJyu.Item(iC, 0).Value = hd(iC)
        Next
        For iC = 6 To 37
            grdSJyu.Columns.Item(iC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdSJyu.Columns.Item(iC).Width = 24
            grdSJyu.Item(iC, 0).Value = Str(iC - 5)
        Next
        If gintSJyugyo > 0 Then
            SNo = 1
        Else
            SNo = -1
        End If
        grdSJyu_ALL()
        frmSJyugyo_Paint(Me)
        Call DGVHead(grdSJyu)
        Call DGVRowH(grdSJyu, 16)
    End Sub

    ''' <summary>Sizes the grid to elective SNo: the header row and one row per member.</summary>
    Sub grdSJyu_ALL()
        grdSJyu.RowCount = 1
        If SNo > 0 Then
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 1
        End If
    End Sub

    ''' <summary>
    ''' Refills the list of electives and the rows of elective SNo from Sentaku. Not a Paint handler:
    ''' Load, a choice in ComboS and sfrmPaintALL call it.
    ''' </summary>
    Public Sub frmSJyugyo_Paint(ByVal eventSender As System.Object)
        Dim i, j, iFLGNum As Integer

        sFin = False
        ComboS.Items.Clear()
        ComboS.Items.Add("")
        For i = 1 To gintSJyugyo
            ComboS.Items.Add(Trim(Sentaku(i).strName))
        Next
        ' Electives may have been removed since the last paint.
        If SNo > gintSJyugyo Then SNo = gintSJyugyo
        If SNo = 0 Then SNo = -1
        _lblK_1.Text = Str(gintSJyugyo)

        If SNo > 0 Then
            ComboS.SelectedIndex = SNo
            If gintSColorFlg > 0 Then
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SNo).lngColor)
            Else
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If
            For i = 1 To Sentaku(SNo).intCRLTMAX
                If grdSJyu.RowCount = i Then grdSJyu.RowCount = i + 1
                grdSJyu.Item(0, i).Value = Trim(Sentaku(SNo).JName(i))
                grdSJyu.Item(1, i).Value = Trim(Teach(Sentaku(SNo).CRLT(i).intT).strName)
                grdSJyu.Item(2, i).Value = Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName)
                grdSJyu.Item(3, i).Value = Trim(Class_Renamed(Sentaku(SNo).CRLT(i).intC).strName)
                grdSJyu.Item(4, i).Value = Trim(Room(Sentaku(SNo).CRLT(i).intR).strName)
                ' A ○ at position j of jFlg means the member takes part in slot j; the mark shown
                ' is the slot's kind: 確 fixed, ＜ － ＞ the first, middle and last of a run.
                iFLGNum = 0
                For j = 1 To 32
                    grdSJyu.Item(5 + j, i).Value = ""
                    If Mid(New String(Sentaku(SNo).CRLT(i).jFlg), j, 1) = "○" Then
                        Select Case Sentaku(SNo).JYU.intHOPT(j)
                            Case 10, 30
                                grdSJyu.Item(5 + j, i).Value = "○"
                            Case 20, 40
                                grdSJyu.Item(5 + j, i).Value = "確"
                            Case 11, 31
                                grdSJyu.Item(5 + j, i).Value = "＜"
                            Case 21, 41
                                grdSJyu.Item(5 + j, i).Value = "≪"
                            Case 12, 32
                                grdSJyu.Item(5 + j, i).Value = "－"
                            Case 22, 42
                                grdSJyu.Item(5 + j, i).Value = "＝"
                            Case 13, 33
                                grdSJyu.Item(5 + j, i).Value = "＞"
                            Case 23, 43
                                grdSJyu.Item(5 + j, i).Value = "≫"
                        End Select
                        iFLGNum = iFLGNum + 1
                    End If
                Next j
                grdSJyu.Item(5, i).Value = Str(iFLGNum)
            Next i
            ' Only the elective's own slots are shown.
            For j = 1 To 32
                grdSJyu.Columns.Item(5 + j).Visible = (j <= Sentaku(SNo).JYU.numMAX)
            Next
        End If
        sFin = True
    End Sub
End Class
