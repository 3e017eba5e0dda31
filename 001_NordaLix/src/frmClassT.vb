Option Strict Off
Option Explicit On

''' <summary>
''' Detail of one grade's exam timetable class (a class named …試験時間割, made by frmsinki), opened
''' from the tiles of frmTestV. The grid shows the exams set at each day and period; a double-click
''' on an empty cell registers a new exam there and runs the exam subject and standby teacher steps
''' (frmTSLessonSEL, then frmTSTeachSEL), and on a set cell opens that exam in frmSJyugyo. The class
''' number lives in lblClass.
''' </summary>
Friend Class frmClassT
    Inherits System.Windows.Forms.Form
    Dim cNO As Integer

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Next (Command4) and previous (Command5) exam class, wrapping; a window already showing it is
    ''' brought forward instead and this one closes.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click, Command5.Click
        Dim i, n As Integer
        n = cNO
        For i = 1 To gintClass
            If eventSender Is Command4 Then
                n = n + 1
                If n > gintClass Then n = 1
            Else
                n = n - 1
                If n <= 0 Then n = gintClass
            End If
            If fTestClass(n) Then Exit For
        Next
        For Each frmX As Object In mdi2019.MdiChildren
            If "frmClassT" = frmX.Name AndAlso frmX IsNot Me Then
                If Val(frmX.lblClass.Text) = n Then
                    frmX.Show()
                    frmX.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        lblClass.Text = Str(n)
        frmClassT_Paint(Me)
    End Sub

    Private Function fTestClass(ByVal n As Integer) As Boolean
        Return Microsoft.VisualBasic.Right(Trim(Class_Renamed(n).strName), 5) = "試験時間割"
    End Function

    Private Sub frmClassT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The class comes from gintCNO, set by frmTestV before it opens this window.
        cNO = gintCNO
        lblClass.Text = Str(cNO)
        Me.Width = CInt(480 / GSngSysFntHRatio)
        Me.Height = CInt(320 / GSngSysFntHRatio)
        frmClassT_Paint(Me)
    End Sub

    Public Sub frmClassT_Paint(ByVal eventSender As System.Object)
        Dim d, h, s, j, k As Integer
        cNO = Val(lblClass.Text)
        If cNO <= 0 Or cNO > gintClass Then
            Me.Close()
            Exit Sub
        End If
        Me.Text = "試験時間割の詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
        grdTest.ColumnCount = gintDay + 1
        grdTest.RowCount = gintHour + 1
        For d = 0 To gintDay
            For h = 0 To gintHour
                grdTest.Item(d, h).Value = ""
                grdTest.Item(d, h).Tag = Nothing
                grdTest.Item(d, h).ToolTipText = ""
            Next
        Next
        For d = 1 To gintDay
            grdTest.Item(d, 0).Value = Trim(gstrDay(d))
        Next
        For h = 1 To gintHour
            grdTest.Item(0, h).Value = Trim(gstrHour(h))
        Next
        ' Exams are the Sentaku entries of this class; the cell keeps the first one in its Tag.
        For s = 1 To gintSJyugyo
            For k = 1 To Sentaku(s).intCRLTMAX
                If Sentaku(s).CRLT(k).intC = cNO Then
                    For j = 1 To Sentaku(s).JYU.numMAX
                        d = Sentaku(s).JYU.intDnum(j)
                        h = Sentaku(s).JYU.intHnum(j)
                        If d > 0 And d <= gintDay And h > 0 And h <= gintHour Then
                            sAddCell(d, h, Trim(Sentaku(s).strName), s)
                            grdTest.Item(d, h).ToolTipText = fTeachNames(s)
                        End If
                    Next
                    Exit For
                End If
            Next
        Next
        For s = 1 To gintJyugyo
            If JUGYO(s).CRLT.intC = cNO Then
                For j = 1 To JUGYO(s).JYU.numMAX
                    d = JUGYO(s).JYU.intDnum(j)
                    h = JUGYO(s).JYU.intHnum(j)
                    If d > 0 And d <= gintDay And h > 0 And h <= gintHour Then sAddCell(d, h, Trim(JUGYO(s).strName), 0)
                Next
            End If
        Next
    End Sub

    Private Sub sAddCell(ByVal d As Integer, ByVal h As Integer, ByVal strName As String, ByVal s As Integer)
        If grdTest.Item(d, h).Value <> "" Then
            grdTest.Item(d, h).Value = grdTest.Item(d, h).Value & "・" & strName
        Else
            grdTest.Item(d, h).Value = strName
        End If
        If s > 0 And grdTest.Item(d, h).Tag Is Nothing Then grdTest.Item(d, h).Tag = s
    End Sub

    ''' <summary>
    ''' The standby teachers of exam s, for the cell's tooltip.
    ''' </summary>
    Private Function fTeachNames(ByVal s As Integer) As String
        Dim k As Integer
        Dim w As String = ""
        For k = 1 To Sentaku(s).intCRLTMAX
            If Sentaku(s).CRLT(k).intT > 0 And Sentaku(s).CRLT(k).intT <= gintTeach Then
                If InStr(w, Trim(Teach(Sentaku(s).CRLT(k).intT).strName)) = 0 Then w = w & IIf(w = "", "", "、") & Trim(Teach(Sentaku(s).CRLT(k).intT).strName)
            End If
        Next
        Return w
    End Function

    Private Sub grdTest_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdTest.CellMouseDoubleClick
        Call grdTest_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Day iD and period iH: a set cell opens its exam in frmSJyugyo; an empty cell gets a new exam
    ''' placed there and fixed, for this class and the grade's exam room. The exam subjects and
    ''' standby teachers are then chosen with gintPrnBANGO 41; an exam left with no subject is
    ''' dropped again.
    ''' </summary>
    Public Sub grdTest_DblClick(ByVal iD As Integer, ByVal iH As Integer)
        Dim n, i As Integer
        If iD < 1 Or iD > gintDay Or iH < 1 Or iH > gintHour Then Exit Sub
        If grdTest.Item(iD, iH).Tag IsNot Nothing Then
            frmSJyugyo.SentakuCHG()
            frmSJyugyo.Show()
            frmSJyugyo.BringToFront()
            frmSJyugyo.ComboS.SelectedIndex = CInt(grdTest.Item(iD, iH).Tag)
            Exit Sub
        End If
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(gintSJyugyo + 1)
        gintSJyugyo = gintSJyugyo + 1
        n = gintSJyugyo
        ReDim Preserve Sentaku(gintSJyugyo + 1)
        Sentaku(n) = New tblGOUDO(True)
        Sentaku(n).intNum = n
        Sentaku(n).iOPT.iNM = gintKihon.iNM.Clone
        Sentaku(n).strName = ""
        Sentaku(n).strName1 = ""
        Sentaku(n).strName2 = ""
        Sentaku(n).JName(0) = "試験"
        Sentaku(n).intCRLTMAX = 1
        Sentaku(n).CRLT(1).intC = cNO
        ' The grade's exam room made with the exam class; failing that, a room of the same name.
        For i = 1 To 19
            If tNen(i).CC = cNO Then Sentaku(n).CRLT(1).intR = tNen(i).RR
        Next
        If Sentaku(n).CRLT(1).intR = 0 Then
            For i = 1 To gintRoom
                If Trim(Room(i).strName) = Trim(Class_Renamed(cNO).strName) Then Sentaku(n).CRLT(1).intR = i
            Next
        End If
        Sentaku(n).CRLT(0).jFlg(0) = "○"c
        Sentaku(n).CRLT(1).jFlg(0) = "○"c
        Sentaku(n).JYU.numMAX = 1
        Sentaku(n).JYU.intJnum(1) = 1
        Sentaku(n).JYU.intKnum(1) = 1
        Sentaku(n).JYU.intHOPT(1) = 40
        Sentaku(n).JYU.intDnum(1) = iD
        Sentaku(n).JYU.intHnum(1) = iH
        Sentaku(n).iOPT.iNM(iD, iH) = 40

        gintSNameSS = n
        gintSansyo = 0
        gintSNameSFlg = 0
        prin.gintPrnBANGO = 41
        frmSJyugyo.SentakuCHG()
        If frmSJyugyo.Visible = False Then frmSJyugyo.Show()
        If frmSJyugyo.ComboS.Items.Count > n Then frmSJyugyo.ComboS.SelectedIndex = n
        frmTSLessonSEL.ShowDialog(mdi2019)
        If n = gintSJyugyo And Sentaku(n).CRLT(1).intL = 0 Then gintSJyugyo = n - 1
        mdi2019.Enabled = True
        Call sJSSETALL(True)
        Call sfrmPaintALL()
        frmClassT_Paint(Me)
        Me.BringToFront()
    End Sub
End Class
