' Shows a paged grid of panels, one per class whose trimmed name ends in "試験時間割", and draws each
' class's day-by-hour slots as coloured cells. Load sizes the form and sets the cell size, and
' Paint places the current page's panels and calls Picture1_Paint for each. Command3_Click pages
' through the panels or zooms them, and then repaints. Double-clicking a panel opens or raises the
' matching frmClassT. Closing the form hands control to frmTTeachSEL and frmAutoReport.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTestV
	Inherits System.Windows.Forms.Form
	' The VB6 QBColor constant for black, as an OLE colour.
	Private Enum qbColorConstants
		qbBlack = 0
	End Enum
	''' <summary>
	''' XX and yy are the panel columns and rows that fit in the form, and Pcount (their product) is
	''' how many panels make one page.
	''' </summary>
	Dim XX, Pcount As Integer '測定値
	Dim yy As Integer
	''' <summary>
	''' 1-based ordinal of the first panel shown, counted only among the exam-timetable classes and
	''' not by class index.
	''' </summary>
	Dim CurPoint As Integer
	Dim modeFLG, updateFLG As Integer
	Dim popupMODE As Integer
	''' <summary>
	''' fonSZ is the zoom factor tying panel size to font size. fonSZW is the scaled height of the
	''' title band that sits above the slot rows.
	''' </summary>
	Dim fonSZ, fonSZW As Single
	''' <summary>
	''' Drawn cell size in pixels, four fifths of the slot pitch held in pXX and pYY.
	''' </summary>
	Dim pX, pY As Single
    ''' <summary>
    ''' Slot pitch per day column and hour row. pYY divides by 16 where pY uses 15.
    ''' </summary>
    Dim pXX, pYY As Single
    Dim busy As Integer
	''' <summary>
	''' Stays False until Load has finished, so Resize events fired while Load sets Width and Height
	''' do not repaint a half-initialised form.
	''' </summary>
	Dim sFin As Boolean = False
    ''' <summary>
    ''' Indexed by class number, with each box's Tag holding that index. It is built lazily on the
    ''' first Paint through PictureBoxARM.
    ''' </summary>
    Public Picture1() As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes an MDI child of mdi2019, so the parent is shown as well.
        Me.MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' When no exam subject is set, the form stays open and the panel for class gintShikenCC
        ' opens instead, as if it had been double-clicked.
        If gintSJyugyo = 0 Then
            MsgBox("学年別の試験科目と待機する先生を設定してください", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "試験科目未設定")
            Picture1_DoubleClick(Picture1(gintShikenCC), New System.EventArgs())
            Exit Sub
        End If
        Me.Close()

    End Sub
    '縮小・拡大ボタン
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_3.Click, _Command3_2.Click
        ' The button's Tag picks the action: 0 and 1 page forward and back by a whole page, 3
        ' shrinks and 2 enlarges.
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0 '前進
                ' Paging forward stops when the next page would start past gintTeach. Paging back
                ' is clamped to 1.
                If CurPoint + Pcount <= gintTeach Then
                    CurPoint = CurPoint + Pcount
                    frmTestV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 1 '後退
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmTestV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 3
                If fonSZ > 2 Then
                    fonSZ = fonSZ - 1
                    ' Panel size in twips grows linearly with fonSZ. For example, gintDay=5 and
                    ' fonSZ=4 give ViewXpVT=400, and each day column is 20 twips per zoom step.
                    ViewXpVT = gintDay * 20 * fonSZ
                    ViewYpVT = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTestV_Paint(Me)
                    Application.DoEvents()
                End If
            Case 2
                ' Enlarging stops once one panel plus one more step would no longer fit in the MDI
                ' parent's width, which is converted from pixels to twips by the factor 15.
                If (ViewXpVT + gintDay * 20) < 15 * mdi2019.Width Then
                    fonSZ = fonSZ + 1
                    ViewXpVT = gintDay * 20 * fonSZ
                    ViewYpVT = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTestV_Paint(Me)
                    Application.DoEvents()
                End If
        End Select
    End Sub
    Private Sub frmTestV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' The form is disabled while its size is being worked out.
        Me.Enabled = False
        i = 0
        modeFLG = 0
        CurPoint = 1
        gintDAME = 0

        ' With no saved window size (ViewXFVT=0), a default of two thirds of 640x512 is used,
        ' scaled by the system font ratio. The factor 0.1*10/15 turns the saved twips into pixels.
        If ViewXFVT = 0 Then
            Me.Width = 640 * 2 / 3 / GSngSysFntHRatio
            Me.Height = 512 * 2 / 3 / GSngSysFntHRatio
        Else
            Me.Width = 0.1 * 10 / 15 * ViewXFVT
            Me.Height = 0.1 * 10 / 15 * ViewYFVT
        End If
        Me.Top = 0
        Me.Left = 0

        ' Default panel size: 500 twips per day and 350 per hour, plus 200 for the title band.
        If ViewXpVT = 0 Then
            ViewXpVT = gintDay * 500
            ViewYpVT = gintHour * 350 + 200
        End If
        ' 15*Width is the form's width in twips. After margins, it is divided by the panel pitch,
        ' which is the panel size plus 5% spacing.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpVT * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpVT * 1.05))
        ' When not even one panel fits, the form grows to hold one panel, so the page size is
        ' never zero.
        If XX = 0 Then
            Me.Width = 0.1 * 10 / 15 * (ViewXpVT * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.1 * 10 / 15 * (ViewYpVT * 1.05 + (10 + 812) / GSngSysFntHRatio)
            yy = 1
        End If
        If Me.Width < 640 * 2 / 3 / GSngSysFntHRatio Then Me.Width = 640 * 2 / 3 / GSngSysFntHRatio
        If Me.Height < 512 * 2 / 3 / GSngSysFntHRatio Then Me.Height = 512 * 2 / 3 / GSngSysFntHRatio

        Pcount = XX * yy
        Me.Enabled = True

        ' Resize may now repaint. The first Paint also sets the layout for the first time.
        sFin = True
        frmTestV_Paint(Me)
        Application.DoEvents()

    End Sub


    'Sub --- frmTestV_Paint  
    Public Sub frmTestV_Paint(ByVal eventSender As System.Object)
        Dim j, J1 As Integer
        Dim CntL, CntM As Integer
        Dim IDD, IDN As Integer
        Dim sJN As String
        Dim ErrCnt As Integer
        Static DeV As Integer
        On Error Resume Next

        ' Nothing is drawn before Load has set XX or while the form is minimised.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub


        If Picture1 Is Nothing Then
            Call PictureBoxARM(Picture1, gintClass, False)
        End If

        ' The grid is worked out again from the current form size, so resizing changes how many
        ' panels make a page.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpVT * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpVT * 1.05))
        If XX = 0 Then
            Me.Width = 0.1 * 10 / 15 * (ViewXpVT * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.1 * 10 / 15 * (ViewYpVT * 1.05 + (10 + 812) / GSngSysFntHRatio)
            yy = 1
        End If
        Pcount = XX * yy
        ' The zoom comes back from the panel size and is capped by the tighter of the horizontal
        ' and vertical fits, so the text fits both ways.
        fonSZ = ViewXpVT / 20 / gintDay
        If fonSZ > ViewYpVT / 20 / gintHour Then fonSZ = ViewYpVT / 20 / gintHour


        fonSZW = fonSZ * 0.35 * 1.333F / GSngSysFntHRatio
        pX = (ViewXpVT - 80) / gintDay * 4 / 5 / (15)
        pXX = (ViewXpVT - 80) / gintDay / (15)
        pY = ((ViewYpVT - fonSZW - 80) / gintHour) * 4 / 5 / (15)
        pYY = ((ViewYpVT - fonSZW - 80) / gintHour) / (15 + 1)
        '-----------------------
        If Pcount > 1 Then
            ' Snaps CurPoint to the first slot of its page; e.g. Pcount=4 and CurPoint=6 give
            ' Int(1.25)*4+1=5.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' A resize or zoom can leave the page start past the last teacher count. In that case the
        ' view goes back to the first page.
        If CurPoint > gintTeach Then
            CurPoint = 1
        End If

        J1 = 1
        For CntL = 1 To gintClass
            ' Only classes whose name ends in this suffix get a slot number J1. All other panels
            ' are hidden.
            If Microsoft.VisualBasic.Right(Trim(Class_Renamed(CntL).strName), 5) = "試験時間割" Then
                If J1 >= CurPoint And J1 < CurPoint + Pcount Then
                    Picture1(CntL).Font = CFontSize(Picture1(CntL).Font, fonSZ * 7 / 20)
                    Picture1(CntL).Width = 0.1 * 10 / 15 * ViewXpVT
                    Picture1(CntL).Height = 0.1 * 10 / 15 * ViewYpVT
                    ' Slot position within the page: for example, XX=3 and Pcount=6 with J1=8 give
                    ' column (7 Mod 3)=1 and row Int((7 Mod 6)/3)=0.
                    Picture1(CntL).Left = 0.1 * 10 / 15 * (((J1 - 1) Mod XX) * ViewXpVT * 1.05 + 10)
                    Picture1(CntL).Top = 0.1 * 10 / 15 * (Int(((J1 - 1) Mod Pcount) / XX) * ViewYpVT * 1.05 + (400 + 200) / GSngSysFntHRatio)
                    Picture1(CntL).Visible = True

                    Picture1_Paint(Picture1(CntL))

                    ' The handler is removed before it is added, so repeated paints leave a single
                    ' DoubleClick subscription.
                    RemoveHandler Picture1(CntL).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(CntL).DoubleClick, AddressOf Picture1_DoubleClick

                Else
                    Picture1(CntL).Visible = False
                End If
                J1 = J1 + 1
            Else
                Picture1(CntL).Visible = False

            End If
        Next CntL

        ' The panels are added to the form only once. Picture1(1) acts as the marker that this was
        ' done.
        If Not Me.Controls.Contains(Picture1(1)) Then
            Me.Controls.AddRange(Picture1)
        End If


        Err.Clear()
        Application.DoEvents()
        ' On the first paint of this method only, the zoom handler runs once with _Command3_2 as
        ' sender, which sets the zoom again and repaints.
        If DeV = 0 Then
            DeV = 1
            Command3_Click(_Command3_2, New System.EventArgs())
            Application.DoEvents()
        End If

        Application.DoEvents()
        Exit Sub

        Select Case Err.Number
            Case 7
                If ErrCnt > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                ErrCnt = ErrCnt + 1
                Application.DoEvents()
                Err.Clear()
                Resume
        End Select
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub
    Private Sub frmTestV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If sFin Then
            frmTestV_Paint(Me)
            Application.DoEvents()
        End If
    End Sub
    Private Sub frmTestV_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Nothing more happens when the application or the MDI parent is closing. Only a user
        ' close goes on to the selection dialog.
        If UnloadMode = System.Windows.Forms.CloseReason.ApplicationExitCall Or UnloadMode = System.Windows.Forms.CloseReason.MdiFormClosing Then Exit Sub
        Application.DoEvents()

        On Error Resume Next
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        gTeachAFLG = 0

        On Error Resume Next
        ' The form is hidden before frmTTeachSEL opens modally, and frmAutoReport is shown and
        ' repainted after that dialog returns.
        Me.Visible = False
        frmTTeachSEL.ShowDialog(mdi2019)
        gintDAME = 0
        frmAutoReport.Show()
        frmAutoReport.frmAutoReport_Paint(frmAutoReport)

        Err.Clear()
        Exit Sub
    End Sub

    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag

        ' Static guard against reentry, since DoEvents and Show can deliver a second double-click
        ' while the first is still opening its form.
        Static NowCursor As Boolean
        If NowCursor Then Exit Sub
        NowCursor = True

        Dim resultCode As Integer
        Dim Buff As String
        Dim Buffer1 As String
        Dim Buff2 As String
        Dim statusCode As Integer
        Dim Buff4 As String

        Err.Clear()
        ' The chosen class is stored in gintCNO before an existing frmClassT is looked for or a
        ' new one is created.
        gintCNO = Index
        Dim P1 As Object
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        For Each P1 In mdi2019.MdiChildren
            ' An existing frmClassT whose label shows this class number is brought forward instead
            ' of opening a duplicate.
            If P1.Name = "frmClassT" Then
                If Val(P1.lblClass.Text) = gintCNO Then
                    P1.Show()
                    P1.WindowState = System.Windows.Forms.FormWindowState.Normal
                    P1.BringToFront()
                    NowCursor = False
                    Exit Sub
                End If
            End If
        Next
        GC.Collect()
        My.Application.DoEvents()
        Dim printDoc As New frmClassT
        printDoc.Show()
        printDoc.BringToFront()

        NowCursor = False
        Err.Clear()
    End Sub
    Public Sub Picture1_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim j, Gwk1, Gwk2, ONW As Integer
        Dim sF, X, Y As Integer, fW, fH As Single
        Dim Cols, Rows, rangeLNO, strOLD As String
        Dim Sflg As Boolean

        ' The box's Tag is the class index, and it is used to look up the class data.
        i = eventSender.Tag
        If i > gintClass Then Exit Sub


        On Error Resume Next
        If (Not Picture1(i).Visible) Or fonSZ = 0 Then
            Exit Sub
        End If

        ' This local Static guard stops a repaint that DoEvents triggers while drawing is still in
        ' progress.
        Static busy As Boolean
        If busy Then Exit Sub

        busy = True

        Call ClsP(Picture1(i))
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(Picture1(i).Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


        ' Panels use each class's own OLE colour only when class colouring is on, and black
        ' otherwise.
        If gintCColorFlg > 0 Then
            Picture1(i).ForeColor = ColorTranslator.FromOle(Class_Renamed(i).lngColor)
        Else
            Picture1(i).ForeColor = ColorTranslator.FromOle(qbColorConstants.qbBlack)
        End If


        Dim S1 As String
        S1 = ""

        fW = 1
        fH = 1

        ' Draws the class name as the title, and then the font is rescaled for the cell letters.
        Call PSTRMaker(fW, fH, Picture1(i).Font, Picture1(i).ForeColor, g, Trim(Class_Renamed(i).strName) & S1)

        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ * (0.65))
        Dim InBoxH, DPX As Integer

        If pXX > pYY Then
            InBoxH = pYY / 3
            DPX = InBoxH / 2
        Else
            InBoxH = pXX / 3
            DPX = InBoxH / 2
        End If

        If DPX < 1 Then DPX = 1
        If InBoxH < 2 Then InBoxH = 2

        For Gwk1 = 1 To gintDay
            X = pXX * (Gwk1 - 1) + pXX / 10
            For Gwk2 = 1 To gintHour
                Y = (pYY) * (Gwk2 - 1) + fonSZW
                ' The base cell style comes from the class's slot options. A status code in
                ' intHOPT(1) then overrides it: codes 0 to 3 keep it, and each other range maps to
                ' a fixed style.
                sF = Class_Renamed(i).iOPT.iNM(Gwk1, Gwk2)


                Select Case InClass2(i).DDHH(Gwk1, Gwk2).intHOPT(1)
                    Case 0, 1, 2, 3 '"√"
                    Case 10 '"休"
                        sF = 2
                    Case 11, 12, 13 '"休"
                        sF = 58
                    Case 20 'F
                        sF = 6
                    Case 21, 22, 23 'F
                        sF = 62
                    Case 30 'T
                        sF = 3
                    Case 31, 32, 33 'T
                        sF = 59
                    Case 40 'S
                        sF = 4
                    Case 41, 42, 43 'S
                        sF = 60
                    Case 90, 91
                        sF = 41 ' 会議
                    Case 99 ' 試験
                        sF = 49
                End Select


                ' X and Y are handed to PRcaMaker, so the text position is set again from them
                ' before any letter is drawn.
                Call PRcaMaker(ClsO(sF), g, X, Y, pX, pY)
                fW = X ' 再計算
                fH = Y
                ' Styles 6 and 62 are labelled with the first character of the lesson name from
                ' the JUGYO entry.
                If sF = 6 Or sF = 62 Then
                    Call PSTRMaker(fW, fH, Picture1(i).Font, Picture1(i).ForeColor, g, VB.Left(Lesson(JUGYO(InClass(i).DDHH(Gwk1, Gwk2).intNum(1)).CRLT.intL).strName, 1))
                End If
                If sF = 4 Or sF = 60 Then
                    ' Styles 4 and 60 use the Sentaku entry's first lesson instead. Padding with
                    ' spaces makes sure Mid always returns one character, even for an empty name.
                    Call PSTRMaker(fW, fH, Picture1(i).Font, Picture1(i).ForeColor, g, Mid(Lesson(Sentaku(InClass(i).DDHH(Gwk1, Gwk2).intNum(1)).CRLT(1).intL).strName & "   ", 1, 1))
                End If


            Next Gwk2
        Next Gwk1

        ' The Graphics object is released and the guard cleared, so the next paint can run.
        g.Dispose()
        busy = False
        Application.DoEvents()

    End Sub

    Private Sub frmTestV_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Each panel box is disposed when the form closes.
        Array.ForEach(Picture1, Sub(pic As PictureBox)
                                    pic.Dispose()
                                End Sub)
    End Sub
End Class
