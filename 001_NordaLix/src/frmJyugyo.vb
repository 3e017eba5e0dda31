' Keeps the lesson grid grdJyu and its pop-up combo editors in step with the shared lesson table
' 定義.JUGYO. subJCount fills the teacher and class labels for one lesson; the grid helpers resize
' rows and clear column 0. Editing a class goes from comboC_KeyUp into comboC_Leave, which writes
' the new class, may move the room, refreshes grid columns 4 and 5, may open ComboN on column 6,
' then repaints.
Option Strict Off
Option Explicit On
Partial Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents _Command4_2 As System.Windows.Forms.Button
    Public WithEvents _Command4_1 As System.Windows.Forms.Button
    Public WithEvents _Command4_0 As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' The label turns red when the check function returns a positive value. The counts in lblT(1)
    ''' and lblC(1) are whatever fTJcheck and fCJcheck leave in intM, intC1, i and j, because none
    ''' of these locals is set here.
    ''' </summary>
    Public Sub subJCount(ByRef JJ As Integer)
        Dim i, j, k, intC, intM, intR, intC1, intC2, intS As Integer
        Dim cReg As Integer
        intC = 定義.JUGYO(JJ).CRLT.intC
        intC2 = 定義.JUGYO(JJ).CRLT.intT
        If AIgogo.fTJcheck(intC2, intM, intR, intC1, intS) > 0 Then
            lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' A teacher name is shown only for an index from 1 to gintTeach; 0 or any larger index
        ' blanks the label.
        If (0 < intC2) And (intC2 <= 定義.gintTeach) Then
            lblT(0).Text = Trim(定義.Teach(intC2).strName) + "先生の授業"
        Else
            lblT(0).Text = ""
        End If
        ' Str puts a leading space before non-negative numbers, so intM = 3 and intC1 = 5 display
        ' as " 3 /  5".
        lblT(1).Text = Str(intM) + " / " + Str(intC1)
        If AIgogo.fCJcheck(intC, i, k, j, cReg) > 0 Then
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        If ((0 < intC) And (intC <= 定義.gintClass)) Then
            lblC(0).Text = Trim(定義.Class_Renamed(intC).strName) + " の授業"
        Else
            lblC(0).Text = ""
        End If
        lblC(1).Text = Str(i) + " / " + Str(j)
    End Sub


    ''' <summary>
    ''' Adds one row, hides row 0 again and clears column 0 on every other row. Counts are refreshed
    ''' only when bakR is a valid lesson index.
    ''' </summary>
    Public Sub grdjyu_INS()
        Dim i As Integer
        grdJyu.Enabled = False
        grdJyu.RowCount = grdJyu.RowCount + 1
        grdJyu.Rows(0).Visible = False
        For i = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, i).Value = ""
        Next
        If bakR <= 定義.gintJyugyo Then
            Call subJCount(bakR)
        End If
        grdJyu.Enabled = True
    End Sub
    Public Sub grdjyu_DEL()
        ' Dropping two rows and adding one leaves one row fewer, and the last row is a new empty
        ' one.
        grdJyu.RowCount = grdJyu.RowCount - 2
        grdJyu.RowCount = grdJyu.RowCount + 1
        grdJyu.Rows(0).Visible = False
    End Sub
    Public Sub grdjyu_PASTE(ByVal i As Integer)
        grdJyu.Enabled = False
        grdJyu.Item(0, i).Value = ""
        grdJyu.Enabled = True
    End Sub
    Public Sub grdJyu_ALL()
        Dim i As Integer
        ' With gintJyugyo = 10 the grid ends with 12 rows, indices 0 to 11.
        grdJyu.RowCount = 定義.gintJyugyo + 1
        grdJyu.RowCount = 定義.gintJyugyo + 2
        For i = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, i).Value = ""
        Next
        If bakR >= grdJyu.RowCount Then GoTo EventExitSub
EventExitSub: 'サブ処理を終了
    End Sub

    Private Sub comboC_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboC.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        ' Enter (13) commits the edit. Escape (27) first puts the lesson's stored class back into
        ' the combo, so comboC_Leave sees no change and only hides the combo and repaints.
        If KeyCode = 13 Then
            KeyCode = 0
            comboC_Leave(comboC, New System.EventArgs())
        ElseIf KeyCode = 27 Then
            comboC.SelectedIndex = 定義.JUGYO(JNO).CRLT.intC
            KeyCode = 0
            comboC_Leave(comboC, New System.EventArgs())
        End If
    End Sub


    Private Sub comboC_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
        'クラスコントロール
        On Error Resume Next
        Dim i, j, J1 As Integer
        ' J1 holds the class as it was before the edit. It is compared at the end to decide
        ' whether ComboN opens.
        J1 = 定義.JUGYO(JNO).CRLT.intC
        If comboC.SelectedIndex >= 0 Then
            If comboC.SelectedIndex <> 定義.JUGYO(JNO).CRLT.intC Then
                ' When sFin is set, each class change adds one to TesuCNT and ItteCount and marks
                ' the update flag before sItteJ runs.
                If sFin Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    定義.gintUpdateFlg = 1
                    sItteJ(JNO)
                End If
                J1 = 定義.JUGYO(JNO).CRLT.intC
                '指定授業をクラスを移動し他授業より移動されてきたクラス・コマに入っている授業の変更処理
                Call TENAOSI.sJchange(JNO, 1, J1, CInt(comboC.SelectedIndex))
                If comboC.SelectedIndex >= 0 Then
                    定義.JUGYO(JNO).CRLT.intC = comboC.SelectedIndex
                    If 定義.JUGYO(JNO).CRLT.intR > 定義.gintRoom Then 定義.JUGYO(JNO).CRLT.intR = 0
                    ' The room is reassigned only when it is 0, equals the old class index, or has
                    ' the old class's name. Example: the new class 3 has no room of the same name;
                    ' with gintRoom = 5 the room becomes 3, but with gintRoom = 2 it becomes 0.
                    If 定義.JUGYO(JNO).CRLT.intR = J1 Or Trim(定義.Room(定義.JUGYO(JNO).CRLT.intR).strName) = Trim(定義.Class_Renamed(J1).strName) Or 定義.JUGYO(JNO).CRLT.intR = 0 Then
                        i = 0
                        For j = 1 To 定義.gintRoom
                            If Trim(定義.Class_Renamed(定義.JUGYO(JNO).CRLT.intC).strName) = Trim(定義.Room(j).strName) Then
                                i = j
                                Exit For
                            End If
                        Next
                        If i = 0 And 定義.JUGYO(JNO).CRLT.intC <= 定義.gintRoom Then i = 定義.JUGYO(JNO).CRLT.intC
                        定義.JUGYO(JNO).CRLT.intR = i
                        grdJyu.Item(5, JNO).Value = Trim(定義.Room(定義.JUGYO(JNO).CRLT.intR).strName)
                    End If
                    grdJyu.Item(0, JNO).Value = ""
                    grdJyu.Item(4, JNO).Value = Trim(定義.Class_Renamed(定義.JUGYO(JNO).CRLT.intC).strName)
                End If
            End If
        End If
        comboC.Visible = False
        ' ComboN opens on the column 6 cell only for a lesson whose numMAX is 0 when the class
        ' really changed to a non-zero index. Because numMAX is 0 here, it always preselects 1.
        If 定義.JUGYO(JNO).JYU.numMAX = 0 And 定義.JUGYO(JNO).CRLT.intC > 0 And GrdFlg = 0 And J1 <> 定義.JUGYO(JNO).CRLT.intC Then
            ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(6, JNO, False).Top
            ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(6, JNO, False).Left
            ComboN.Visible = True
            If 定義.JUGYO(JNO).JYU.numMAX > 0 Then
                ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX
            Else
                ComboN.SelectedIndex = 1
            End If
            ComboN.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
                grdJyu.Focus()
            End If
        End If
        ' sJSSETALL and sfrmPaintALL run on every path, including Escape.
        Call sJSSETALL(False)
        Call sfrmPaintALL()
    End Sub

    Private Sub ComboL_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboL.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        ' Same pattern as comboC_KeyUp; Escape restores the lesson's stored CRLT.intL.
        If KeyCode = 13 Then
            KeyCode = 0
            ComboL_Leave(comboL, New System.EventArgs())
        ElseIf KeyCode = 27 Then
            comboL.SelectedIndex = 定義.JUGYO(JNO).CRLT.intL
            KeyCode = 0
            ComboL_Leave(comboL, New System.EventArgs())
        End If
    End Sub
End Class
