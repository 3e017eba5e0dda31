' Finds the NOKORI entry with the largest intTesu and resets seven counters to zero.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form


    Private Function NokoItte() As Integer
        Dim i As Integer


        NokoItte = 0
        If NOKORI(0).intNum = 0 Then Exit Function
        ' When ItteCount is zero, the function returns 0 and leaves NOKORI(0).intTesu unchanged.
        If ItteModosi.ItteCount = 0 Then GoTo SakiyomiOwari
        NOKORI(0).intTesu = 0

        For i = 1 To NOKORI(0).intNum
            ' The strict comparison keeps the first of any tied maxima, and if no intTesu exceeds
            ' zero the result stays 0.
            If NOKORI(0).intTesu < NOKORI(i).intTesu Then
                NOKORI(0).intTesu = NOKORI(i).intTesu
                NokoItte = i
            End If
        Next
SakiyomiOwari:

    End Function
    Public Sub siCRLTJSClear()

        iCC = 0
        iRR_Renamed = 0
        iLL = 0
        iTT = 0
        iJJ = 0
        iSS = 0
        iSJ = 0


    End Sub
End Class
