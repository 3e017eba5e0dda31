' Draws and scrolls the form's two picture-box grids, and picks which entry the lower grid shows.
' subiCTNSet walks a list of entries, takes their C/R/L/T values from JUGYO or Sentaku according
' to the chosen mode, then clears Pic2 and passes the chosen index to subSDisp. subSDisp draws
' column positions 0..XMAX of Pic2 for that index. subXDisp and subYDisp redraw the whole Pic1
' grid after reading the horizontal or vertical scroll bar into Xstart or Ystart. sNarabiSET
' builds a day/hour order list from gintKihon.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form
#Region "Form Designer Generated Code"
    Public WithEvents Pic3 As System.Windows.Forms.PictureBox
    Public WithEvents Pic2 As System.Windows.Forms.PictureBox
    Public WithEvents Pic1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Com1_0 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
    Public WithEvents Slider1 As System.Windows.Forms.TrackBar
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Setting the flag also relabels Command7: True shows 部分表示 and False shows 全体表示, so the
    ''' caption always matches the stored value.
    ''' </summary>
    Private Property BSFLG() As Boolean
        Get
            Return BSFG
        End Get
        Set(value As Boolean)
            BSFG = value
            If BSFLG = True Then
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
            End If
        End Set
    End Property
    ''' <summary>
    ''' The arguments after iCRLTFlg are ByRef outputs. Because the loop counts down, they end up
    ''' holding the values of the lowest-numbered entry that set them. iCRLTFlg picks the key: 1
    ''' keys on C, and 3 and 4 key on T.
    ''' </summary>
    Private Sub subiCTNSet(ByRef inTCR As 定義.tblINDH, ByRef inTCR2 As 定義.tblINDH2, ByRef iCRLTFlg As Short, ByRef CC As Short,
        ByRef RR As Short, ByRef LL As Short, ByRef TT As Short,
        ByRef JJ As Short, ByRef SS As Short)

        Dim wtRoomNo As Short
        Dim I, J, K As Short
        Dim P, K2 As Short

        Dim wtTT As Short
        wtRoomNo = 1

        ' Keeps the caller's TT, because the loop overwrites TT but flag 1 still compares against
        ' the original.
        wtTT = TT

        ' intNum(0) holds the count, and the entries sit at 1..count.
        For I = inTCR.intNum(0) To 1 Step -1
            ' An intHOPT value under 29 marks the entry as a JUGYO index. Any other value makes it
            ' a Sentaku index whose slots are filtered below.
            If inTCR2.intHOPT(I) < 29 Then
                JJ = inTCR.intNum(I)
                CC = JUGYO(JJ).CRLT.intC
                RR = JUGYO(JJ).CRLT.intR
                LL = JUGYO(JJ).CRLT.intL
                TT = JUGYO(JJ).CRLT.intT
                SS = 0
                Select Case iCRLTFlg
                    Case 1
                        subiCTNINC(CC)
                        J = CC
                    Case 2
                    Case 3
                        subiCTNINC(TT)
                        J = TT
                    Case 4
                        subiCTNINC(wtTT)
                        ' Example: wtTT = 3 and vRoomNo(2, 3) = 2 give J = 4.
                        J = wtTT + vRoomNo(2, wtTT) - 1
                        wtRoomNo = vRoomNo(2, wtTT)
                End Select
            Else
                SS = inTCR.intNum(I)
                For K2 = Sentaku(SS).intCRLTMAX To 1 Step -1
                    ' A slot counts only when the jFlg character at this entry's intKnum position
                    ' is ○.
                    If Mid(Sentaku(SS).CRLT(K2).jFlg, inTCR.intKnum(I), 1) = "○" Then
                        JJ = 0
                        Select Case iCRLTFlg
                            Case 1
                                CC = Sentaku(SS).CRLT(K2).intC
                                RR = Sentaku(SS).CRLT(K2).intR
                                LL = Sentaku(SS).CRLT(K2).intL
                                JJ = 0
                                subiCTNINC(CC)

                                If wtTT = Sentaku(SS).CRLT(K2).intT Then
                                    J = CC
                                End If
                            Case 2
                            Case 3, 4
                                RR = Sentaku(SS).CRLT(K2).intR
                                LL = Sentaku(SS).CRLT(K2).intL
                                TT = Sentaku(SS).CRLT(K2).intT
                                JJ = 0
                                subiCTNINC(TT)
                                If CC = Sentaku(SS).CRLT(K2).intC Then
                                    J = TT
                                End If
                        End Select
                    End If
                Next
            End If
        Next

        ' Pic2 is cleared every time, but it is redrawn only when some entry set J above zero.
        ClsP(Pic2)
        If J > 0 Then
            subSDisp(J)
        End If

    End Sub

    Public Sub sNarabiSET()
        Dim I, J As Integer
        Dim K As Integer


        ' ReDim without Preserve discards the previous order, and index 0 stays unused, so entries
        ' run 1..Narabi.
        ReDim intNarabiD(225)
        ReDim intNarabiH(225)
        K = 0

        ' The scan is day-major. If only iNM(1,2) and iNM(2,1) are positive, entry 1 is day 1 hour
        ' 2, entry 2 is day 2 hour 1, and Narabi becomes 2.
        For I = 1 To gintDay
            For J = 1 To gintHour
                If gintKihon.iNM(I, J) > 0 Then
                    K = K + 1
                    intNarabiD(K) = I
                    intNarabiH(K) = J
                End If
            Next
        Next
        Narabi = K

    End Sub

    ''' <summary>
    ''' pMAX remembers the last nonzero j. A later call with 0 therefore redraws that selection and,
    ''' through ByRef, passes it back to the caller. When nothing is remembered, the call draws
    ''' nothing.
    ''' </summary>
    Private Sub subSDisp(ByRef j As Integer)
        Static pMAX As Integer
        Dim I As Integer
        Dim GS As Graphics
        If j = 0 And pMAX > 0 Then
            j = pMAX
        ElseIf j = 0 And pMAX <= 0 Then
            Exit Sub
        End If
        pMAX = j

        Xstart = Hbar.Value

        ' Pic2 text is sized to Pic1's font so that both grids match.
        Pic2.Font = CFontSize(Pic2.Font, Pic1.Font.SizeInPoints)
        GS = Graphics.FromImage(Pic2.Image)
        For I = 0 To XMAX
            Disp2(I, j, GS)
        Next
        GS.Dispose()

    End Sub
    ''' <summary>
    ''' Redraws every Pic1 cell for the current horizontal scroll position. Pic1.Image must already
    ''' exist.
    ''' </summary>
    Private Sub subXDisp()
        Dim I, J As Integer
        Dim GS As Graphics

        Xstart = Hbar.Value

        GS = Graphics.FromImage(Pic1.Image)
        For I = 0 To XMAX
            For J = 0 To YMAX
                Disp1(I, J, GS)
            Next
        Next
        GS.Dispose()


    End Sub
    Private Sub subYDisp()
        Dim I, J As Integer
        Dim GS As Graphics
        ' Returns quietly before the image has been created.
        If Pic1.Image Is Nothing Then Exit Sub


        GS = Graphics.FromImage(Pic1.Image)

        Ystart = Vbar.Value


        For I = 0 To XMAX
            For J = 0 To YMAX
                Disp1(I, J, GS)
            Next
        Next
        GS.Dispose()
        ' Refresh pushes the redrawn bitmap to the screen.
        Pic1.Refresh()


    End Sub

End Class
