' Lets the user mark day-and-hour cells on a grid and then unplace every scheduled lesson that
' falls in a marked cell. Picture1_Paint computes the cell geometry and draws the grid from
' gintKihon and gintJDEL. Picture1_MouseUp toggles the clicked cell's mark in gintJDEL and
' redraws. Command4 applies the marks to JUGYO and Sentaku, honouring the mask settings, then
' refreshes, re-enables mdi2019 and closes. Command1 closes without applying.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmJDHHaz
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds this window's marks indexed (day, hour); a value above 0 means the cell is marked. It
    ''' lives only as long as the form instance, so marks are applied only through Command4.
    ''' </summary>
    Dim gintJDEL As New tbl1416(True)
	
	Dim L2, l0, L1, L3 As Integer
    Dim JNO, Jnum As Integer
    ''' <summary>
    ''' Cell geometry written by Picture1_Paint and read by Picture1_MouseUp, so Paint (called from
    ''' Load) must run before clicks map to cells.
    ''' </summary>
    Dim Xsize As Single, Ysize As Single, XOsize As Single, YOsize As Single, XGsize As Single, YGsize As Single
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' The main window is re-enabled before closing so it accepts input again.
        mdi2019.Enabled = True
		Me.Close()
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

        ' The counters and flag are updated and sItteJ/sItteS are called before any placement
        ' changes; the On Error Resume Next below does not cover these calls.
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        sItteJ(0)
        sItteS(0)
        On Error Resume Next

        Dim i, J, c, S, T, x, y As Integer
        Dim Msk As Short

        If gintJyugyo > 0 Then
            y = gintJyugyo
            For c = 1 To y
                ' Placements run from numMAX down to 1; a placement is only touched when its (day,
                ' hour) cell is marked in gintJDEL.
                If JUGYO(c).JYU.numMAX > 0 Then
                    Dim Q = JUGYO(c).JYU.numMAX
                    For i = Q To 1 Step -1
                        If gintJDEL.iNM(JUGYO(c).JYU.intDnum(i), JUGYO(c).JYU.intHnum(i)) > 0 Then
                            Msk = 0
                            ' gintMASK.iNM(0,0) acts as the on-switch for per-cell masks; the
                            ' teacher, class and lesson options can each also protect the
                            ' placement.
                            If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(JUGYO(c).JYU.intDnum(i), JUGYO(c).JYU.intHnum(i)) > 0 Then Msk = 1
                            If gintTeachMASK = 1 Then
                                If Teach(JUGYO(c).CRLT.intT).optMASK = 1 Then Msk = 1
                            End If
                            If gintClassMASK = 1 Then
                                If Class_Renamed(JUGYO(c).CRLT.intC).optMASK = 1 Then Msk = 1
                            End If
                            If gintLessonMASK = 1 Then
                                If Lesson(JUGYO(c).CRLT.intL).optMASK = 1 Then Msk = 1
                            End If
                            ' With ChkMask unchecked every mask is ignored and each marked
                            ' placement is cleared.
                            If ChkMask.CheckState = System.Windows.Forms.CheckState.Unchecked Then Msk = 0
                            If Msk = 0 Then
                                JUGYO(c).JYU.intDnum(i) = 0
                                JUGYO(c).JYU.intHnum(i) = 0
                                J = JUGYO(c).JYU.intJnum(i)
                                x = JUGYO(c).JYU.intKnum(i)
                                ' Placements with these option codes are linked by intJnum, so
                                ' every entry sharing that number is cleared too. For example, if
                                ' entries 2 and 5 both have intJnum 7, hitting entry 5 also clears
                                ' entry 2.
                                Select Case JUGYO(c).JYU.intHOPT(i)
                                    Case 11, 12, 13, 21, 22, 23
                                        For T = 1 To JUGYO(c).JYU.numMAX
                                            If J = JUGYO(c).JYU.intJnum(T) Then
                                                JUGYO(c).JYU.intDnum(T) = 0
                                                JUGYO(c).JYU.intHnum(T) = 0
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    Next
                End If
            Next
        End If

        If gintSJyugyo > 0 Then
            Dim yy = gintSJyugyo
            For S = 1 To yy
                If Sentaku(S).JYU.numMAX > 0 Then
                    Dim Q = Sentaku(S).JYU.numMAX
                    For i = Q To 1 Step -1
                        If gintJDEL.iNM(Sentaku(S).JYU.intDnum(i), Sentaku(S).JYU.intHnum(i)) > 0 Then
                            Msk = 0
                            ' For elective groups the placement is protected if any one of its
                            ' intCRLTMAX teacher/class/lesson entries has its mask option set.
                            If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(Sentaku(S).JYU.intDnum(i), Sentaku(S).JYU.intHnum(i)) > 0 Then Msk = 1
                            Dim z = Sentaku(S).intCRLTMAX
                            For c = 1 To z
                                If gintTeachMASK = 1 Then
                                    If Teach(Sentaku(S).CRLT(c).intT).optMASK = 1 Then Msk = 1
                                End If
                                If gintClassMASK = 1 Then
                                    If Class_Renamed(Sentaku(S).CRLT(c).intC).optMASK = 1 Then Msk = 1
                                End If
                                If gintLessonMASK = 1 Then
                                    If Lesson(Sentaku(S).CRLT(c).intL).optMASK = 1 Then Msk = 1
                                End If
                            Next
                            If ChkMask.CheckState = System.Windows.Forms.CheckState.Unchecked Then Msk = 0
                            If Msk = 0 Then
                                Sentaku(S).JYU.intDnum(i) = 0
                                Sentaku(S).JYU.intHnum(i) = 0
                                J = Sentaku(S).JYU.intJnum(i)
                                x = Sentaku(S).JYU.intKnum(i)
                                ' Same linked clearing as for JUGYO, but with the elective option
                                ' codes 31–33 and 41–43.
                                Select Case Sentaku(S).JYU.intHOPT(i)
                                    Case 31, 32, 33, 41, 42, 43
                                        For T = 1 To Sentaku(S).JYU.numMAX
                                            If J = Sentaku(S).JYU.intJnum(T) Then
                                                Sentaku(S).JYU.intDnum(T) = 0
                                                Sentaku(S).JYU.intHnum(T) = 0
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' The placement data is rebuilt and the windows repainted before control returns to the
        ' main window.
        Call sJSSETALL(False)
        Call sfrmPaintALLnMe(Me)
        mdi2019.Enabled = True
        Me.Close()

	End Sub
	
	Private Sub frmJDHHaz_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		
        ' Size scales inversely with the system font ratio; with a ratio of 1.25 the width becomes
        ' CInt(340 / 1.25) = 272.
        Me.Width = CInt(340 / GSngSysFntHRatio)
        Me.Height = CInt(360 / GSngSysFntHRatio)

		Call Picture1_Paint(Picture1)
	End Sub
	
    Private Sub frmJDHHaz_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		
		' The grid is redrawn as the form closes; Cancel is passed back unchanged, so closing is
		' never blocked here.
		Call Picture1_Paint(Picture1)

		eventArgs.Cancel = Cancel
        mdi2019.Enabled = True
	End Sub
	
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Dim i, j As Integer
        Dim cnt As Integer
        Dim Linew As Single = 2
        Dim d As Integer

        ' Column is the day and row the hour; with XOsize 120, X = 250 gives j = Int(2.08) + 1 =
        ' 3. Clicks in the gap around a cell still map to that cell.
        j = Int(X / XOsize) + 1
        i = Int(Y / YOsize) + 1

        Dim gra As System.Drawing.Graphics
        gra = System.Drawing.Graphics.FromImage(Picture1.Image)

        ' Only 0 and 1 are toggled; any other stored value is left as it is.
        Select Case gintJDEL.iNM(j, i)
            Case 0
                gintJDEL.iNM(j, i) = 1
            Case 1
                gintJDEL.iNM(j, i) = 0
        End Select


        d = gintKihon.iNM(j, i)
        ' Marked cells are drawn with colour slot 5 and crossed; unmarked cells use the base value
        ' from gintKihon.
        If gintJDEL.iNM(j, i) > 0 Then d = 5

        Call PRcaMaker(ClsO(d), gra, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize, Xsize, Ysize)
        If d = 5 Then
            ' Two red diagonals from corner to corner draw an X over the marked cell.
            Call POLNMaker(gra, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize, XOsize * (j - 1) + XGsize + Xsize, YOsize * (i - 1) + YGsize + Ysize, RGB(255, 0, 0), Linew)
            Call POLNMaker(gra, XOsize * (j - 1) + XGsize + Xsize, YOsize * (i - 1) + YGsize, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize + Ysize, RGB(255, 0, 0), Linew)
        End If

        gra.Dispose()

        ' The full grid is repainted after the single-cell drawing, and DoEvents lets the pending
        ' paint messages run.
        Call Picture1_Paint(Picture1)
        Call sfrmPaintALLnMe(Me)
        System.Windows.Forms.Application.DoEvents()

    End Sub
	
    Private Sub Picture1_Paint(ByVal eventSender As Object)
        Dim i, j, d As Integer
        Dim Linew As Single = 2

        ' Errors while drawing are skipped, so one failing cell does not stop the rest of the
        ' grid.
        On Error Resume Next
        Call ClsP(Picture1)

        Dim gra As System.Drawing.Graphics
        gra = System.Drawing.Graphics.FromImage(Picture1.Image)

        ' Each slot is 1/gintDay of the width, and the drawn cell is 1/(gintDay+1), centred by
        ' half the difference. For width 600 and 5 days, XOsize = 120, Xsize = 100 and XGsize =
        ' 10. Rows use gintHour the same way.
        Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
        XOsize = Picture1.ClientRectangle.Width / gintDay
        XGsize = (XOsize - Xsize) / 2
        Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
        YOsize = Picture1.ClientRectangle.Height / gintHour
        YGsize = (YOsize - Ysize) / 2

        ' The outer loop runs over days (x) and the inner loop over hours (y), which matches the
        ' (j, i) indexing in MouseUp.
        For i = 1 To gintDay
            For j = 1 To gintHour

                d = gintKihon.iNM(i, j)
                If gintJDEL.iNM(i, j) > 0 Then d = 5

                Call PRcaMaker(ClsO(d), gra, XOsize * (i - 1) + XGsize, YOsize * (j - 1) + YGsize, Xsize, Ysize)
                If d = 5 Then
                    Call POLNMaker(gra, XOsize * (i - 1) + XGsize, YOsize * (j - 1) + YGsize, XOsize * (i - 1) + XGsize + Xsize, YOsize * (j - 1) + YGsize + Ysize, RGB(255, 0, 0), Linew)
                    Call POLNMaker(gra, XOsize * (i - 1) + XGsize + Xsize, YOsize * (j - 1) + YGsize, XOsize * (i - 1) + XGsize, YOsize * (j - 1) + YGsize + Ysize, RGB(255, 0, 0), Linew)
                End If
            Next
        Next
        gra.Dispose()
    End Sub
End Class
