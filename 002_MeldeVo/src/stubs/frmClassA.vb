' STAND-IN, not the real window. 001_NordaLix's class tiles (frmClassA) cannot be linked into 002:
' it needs 001's mdi2019, frmCSort, frmColor and frmMeisyoAdd. 002 has its own class tiles,
' frmClassJA. This class only gives the name that frmClassS (shared by 001 and 002) names in
' Command6_Click, to repaint 001's tiles when gClassAFLG is 1. In 002 nothing opens this window,
' nothing sets gClassAFLG, and no control raises Command6_Click, so frmClassA_Paint never runs.

''' <summary>Stand-in for 001's class tiles; never opened in 002.</summary>
Friend Class frmClassA
    Inherits System.Windows.Forms.Form

    Public Sub frmClassA_Paint(ByVal eventSender As Object)
    End Sub
End Class
