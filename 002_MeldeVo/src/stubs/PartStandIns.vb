' STAND-INS, not the real code. 002 takes these names from 001_NordaLix, but the real classes
' cannot come into 002 with a link: 001's frmRoomS, frmClassJS, frmSJyugyo and frmClassA are
' children of 001's main window mdi2019 and run 001's undo (ItteModosi), TENAOSI and AI
' (AIgogo.fTuduki) code, whose tables differ from 002's 定義 and whose modules and frmTenall2
' collide with 002's own of the same names. The same holds for what 001's FandS (linked into 002)
' needs in ClassPicture1_Paint and IcnMakeT2, which 002 never calls. Each stand-in here holds only
' the members that 002's lines name, and lets them run; the forms show the item they are opened
' for in their caption.

''' <summary>Stand-in: 001's room detail window, opened for gintRNO.</summary>
Friend Class frmRoomS
    Inherits System.Windows.Forms.Form
    Public lblRoom As New System.Windows.Forms.Label

    Public Sub New()
        Me.Name = "frmRoomS"
        Me.Controls.Add(lblRoom)
        Me.MdiParent = mdi2010
        lblRoom.Text = Str(gintRNO)
        frmRoomS_Paint(Me)
    End Sub

    Public Sub frmRoomS_Paint(ByVal frm As Object)
        frm.Text = Trim(Room(Val(frm.lblRoom.Text)).strName)
    End Sub

    Public Sub Form_DblClick()
        frmRoomS_Paint(Me)
    End Sub
End Class

''' <summary>Stand-in: 001's class lesson window, opened for gintCNO.</summary>
Friend Class frmClassJS
    Inherits System.Windows.Forms.Form
    Public lblClass As New System.Windows.Forms.Label

    Public Sub New()
        Me.Name = "frmClassJS"
        Me.Controls.Add(lblClass)
        Me.MdiParent = mdi2010
        lblClass.Text = Str(gintCNO)
        frmClassJS_Paint(Me)
    End Sub

    Public Sub frmClassJS_Paint(ByVal frm As Object)
        frm.Text = Trim(Class_Renamed(Val(frm.lblClass.Text)).strName)
    End Sub
End Class

''' <summary>Stand-in: 001's elective lesson window; ComboS lists the electives.</summary>
Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form
    Public WithEvents ComboS As New System.Windows.Forms.ComboBox

    Public Sub New()
        Me.Name = "frmSJyugyo"
        Me.Controls.Add(ComboS)
        Me.MdiParent = mdi2010
        grdSJyu_ALL()
    End Sub

    Public Sub frmSJyugyo_Paint(ByVal frm As Object)
    End Sub

    Public Sub grdSJyu_ALL()
        ComboS.Items.Clear()
        ComboS.Items.Add("")
        For i As Integer = 1 To gintSJyugyo
            ComboS.Items.Add(Trim(Sentaku(i).strName))
        Next
    End Sub

    Private Sub ComboS_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboS.SelectedIndexChanged
        Me.Text = ComboS.Text
    End Sub
End Class

''' <summary>Stand-in: 001's class tiles. Nothing in 002 opens it (gClassAFLG stays 0).</summary>
Friend Class frmClassA
    Inherits System.Windows.Forms.Form

    Public Sub frmClassA_Paint(ByVal frm As Object)
    End Sub
End Class

Partial Module AIgogo
    ''' <summary>Stand-in: 001's placement rating, of which FandS reads StatFLG.</summary>
    Structure tblHYOUKA
        Dim StatFLG As Integer
    End Structure

    ''' <summary>Stand-ins: 001's ratings and mask checks; 002 has no AI placement, so none warns.</summary>
    Function fWatchJ(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        Return 0
    End Function
    Function fWatchS(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        Return 0
    End Function
    Function fTeachMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Return 0
    End Function
    Function fClassMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Return 0
    End Function
    Function fLessonMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Return 0
    End Function
End Module

''' <summary>Stand-in: 001's undo module; 002 keeps no undo history (its own sItteModosiTZN).</summary>
Module ItteModosi
    Public gintItteView As Integer

    Function sItteModosiTZN(ByVal SJKubun As Integer, ByVal JJ As Integer, ByVal jnum As Integer, ByVal DD As Integer, ByVal HH As Integer) As Integer
        Return MainAndSub.sItteModosiTZN(SJKubun, JJ, jnum, DD, HH)
    End Function
End Module

Partial Module 定義
    ''' <summary>Stand-ins: 001's options and drag cursors that FandS reads or sets.</summary>
    Public gintClassMASK As Short
    Public gintOPTDBLV As Short
    Public PictIcnDrg As Cursor
    Public PictIcnDrg2 As Cursor
End Module

Partial Module MainAndSub
    ''' <summary>Stand-in: 001's short name of an elective; 002 shows the elective's own name.</summary>
    Function fstrSSName(ByRef SS As Integer, ByRef JN As Integer, ByVal a As Integer, ByVal CC As Integer, ByVal b As Integer) As String
        Return Trim(Sentaku(SS).strName)
    End Function
End Module

Partial Module colorSet
    ''' <summary>001's form of picPrnSentakuT with the lesson's period KN, which 002's form does without.</summary>
    Public Sub picPrnSentakuT(ByRef picP As PictureBox, ByRef SS As Integer, ByRef JN As Short, ByRef CRLflg As Short, ByRef iCRLNo As Integer, ByRef KN As Integer, ByVal locX As Single, ByVal locY As Single, ByRef GRP As Graphics)
        picPrnSentakuT(picP, SS, JN, CRLflg, iCRLNo, locX, locY, GRP)
    End Sub
End Module
