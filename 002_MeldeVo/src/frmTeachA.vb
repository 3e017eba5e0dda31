' Shows one panel per entry of Teach (1 to gintTeach) as a paged grid inside the mdi2010 window,
' with paging and zoom buttons, a colour toggle and a grid/text display toggle. Load works out the
' window size and the number of panel columns and rows from saved sizes, then creates the Picture1
' array. frmTeachA_Paint lays out the panels of the current page and calls Picture1_Paint for each
' one it shows. Picture1_Paint draws either a day-by-hour mark grid or attribute text, depending
' on MojFLGT. Double-clicking a panel brings up a frmTeachS window, and closing the form saves the
' view sizes. sFin stays False during load and painting, so events raised by those steps do not
' start another repaint.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTeachA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of panel columns on a page; Pcount is XX times yy, and CurPoint is the Teach index of
    ''' the first panel on the page.
    ''' </summary>
    Dim XX As Integer
    Dim Pcount As Integer
    Dim yy As Integer
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Base font size, which frmTeachA_Paint derives from ViewXpT and ViewYpT. fonSZW is 1.333
    ''' times fonSZ and is the vertical space reserved for the name line.
    ''' </summary>
    Dim fonSZ As Single
    Dim fonSZW As Single
    ''' <summary>
    ''' pX and pY are the width and height passed to each grid cell mark, and pXX and pYY are the
    ''' horizontal and vertical step between cells.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    Dim TZoptFlg As Integer
    ''' <summary>
    ''' False while the form loads or repaints; the checkbox and resize handlers return at once
    ''' while it is False.
    ''' </summary>
    Private sFin As Boolean = False
    Public Picture1() As PictureBox

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form is made an MDI child before its parent is shown, so it opens inside mdi2010.
        Me.MdiParent = mdi2010
        mdi2010.Show()
    End Sub

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged

        ' Load and Paint set CheckState themselves; this guard keeps those changes from being
        ' treated as user input.
        If sFin = False Then Exit Sub

        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' MojFLGT 0 selects the grid drawing in Picture1_Paint, and any other value selects
            ' the text display.
            MojFLGT = 1
        Else
            MojFLGT = 0
        End If
        Call frmTeachA_Paint(Me)
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim i As Integer
        Dim j As Integer
        Dim okFLG As Integer

        If sFin = False Then Exit Sub

        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintTColorFlg = 1
            ' Automatic colouring is offered only when no Teach entry has a nonzero lngColor yet.
            If gintTeach > 0 Then
                okFLG = 0
                For i = 1 To gintTeach
                    If Teach(i).lngColor <> 0 Then
                        okFLG = 1
                        Exit For
                    End If
                Next i
                If okFLG = 0 Then '先生属性で色指定がひとつも無いとき
                    If MsgBox("先生のカラーを自動設定しますか", MsgBoxStyle.YesNo, "カラーの使用") = MsgBoxResult.Yes Then
                        Dim iC As Integer = 0 '使っているカラー数
                        Dim iY As Integer
                        Dim CC2 As String
                        ' Clears the subject-to-slot table; slot 0 stays empty, so the first
                        ' subject found goes into slot 1.
                        For j = 0 To 32
                            gstrColor(j) = ""
                        Next j

                        For i = 1 To gintTeach
                            Teach(i).lngColor = 0
                            If Trim(Teach(i).strZoku2) <> "" Then
                                ' Looks for an earlier entry with the same strZoku2 so both get
                                ' one colour. Example: subjects A, B, A give slots 1, 2, then 1
                                ' again. After 32 subjects, each new one overwrites slot 32 and
                                ' reuses its colour.
                                For j = 0 To iC
                                    If Trim(Teach(i).strZoku2) = gstrColor(j) Then
                                        Teach(i).lngColor = glngColorTBL(j) '同じ科目のカラーを設定
                                        Exit For
                                    End If
                                Next j
                                If Teach(i).lngColor = 0 Then '科目カラーを先頭から設定
                                    If iC < 32 Then
                                        iC = iC + 1
                                    End If
                                    gstrColor(iC) = Trim(Teach(i).strZoku2)
                                    Teach(i).lngColor = glngColorTBL(iC)
                                End If
                            End If
                        Next i
                        ' Second pass: entries still without a colour get one colour per run of
                        ' equal first name characters, starting after the last subject slot and
                        ' wrapping from 32 back to 1.
                        CC2 = ""
                        iY = iC 'カラーbase用
                        For i = 1 To gintTeach
                            If Teach(i).lngColor = 0 Then '先生の名前一文字目を変えたらカラー変更
                                If VB.Left(Teach(i).strName, 1) <> CC2 Then
                                    CC2 = VB.Left(Teach(i).strName, 1)
                                    iY = iY + 1
                                    If iY > 32 Then iY = 1
                                End If
                                Teach(i).lngColor = glngColorTBL(iY)
                            End If
                        Next
                    End If
                End If
            End If
        Else
            gintTColorFlg = 0
        End If

        ' Repaints through sfrmPaintALL rather than only this form.
        Call sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim mIDX As Integer
        Dim ctr As Object

        ' The button's Tag picks the action: 0 next page, 1 previous page, 2 enlarge, 3 shrink.
        mIDX = eventSender.Tag
        On Error Resume Next

        Select Case mIDX

            Case 0 '"次　頁"
                ' Moves forward only if a panel exists at the new start. Example: with 10 entries
                ' and Pcount 4, CurPoint goes 1, 5, 9 and then stays at 9 because 13 > 10.
                If CurPoint + Pcount <= gintTeach Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each ctr In Picture1
                        Next
                    End If
                    CurPoint = CurPoint + Pcount
                    Call frmTeachA_Paint(Me)
                End If

            Case 1 '"前　頁"
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each ctr In Picture1
                        Next
                    End If
                    CurPoint = CurPoint - Pcount
                    ' Going back from a start that is not page-aligned can drop below 1, so the
                    ' start is clamped to the first entry.
                    If CurPoint < 1 Then
                        CurPoint = 1
                    End If
                    Call frmTeachA_Paint(Me)
                End If

            Case 3 '"縮　小"
                ' Each shrink lowers fonSZ by 1 and rebuilds the panel size from it, so the
                ' smallest size reached is 2. Example: 5 days at fonSZ 6 give ViewXpT 600. The
                ' extra 20 * fonSZ in ViewYpT is the name row above the hour rows.
                If fonSZ > 2 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each ctr In Picture1
                        Next
                    End If
                    fonSZ = fonSZ - 1
                    ViewXpT = (gintDay * 20 * fonSZ)
                    ViewYpT = (gintHour * 20 * fonSZ + 20 * fonSZ)
                    Call frmTeachA_Paint(Me)
                End If

            Case 2 '"拡　大"
                ' Enlarging adds 2 to fonSZ, which adds gintDay * 40 to ViewXpT, so this test
                ' allows it only while one more step still fits within 15 times the MDI window
                ' width.
                If ViewXpT + gintDay * 40 < 15 * mdi2010.Width Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each ctr In Picture1
                        Next
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpT = (gintDay * 20 * fonSZ)
                    ViewYpT = (gintHour * 20 * fonSZ + 20 * fonSZ)
                    Call frmTeachA_Paint(Me)
                End If

        End Select
    End Sub
    Private Sub frmTeachA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error Resume Next
        Dim errcnt As Integer

        ' The form stays disabled and sFin stays False until the panels exist.
        Me.Enabled = False
        gTeachAFLG = 1

        errcnt = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1

        ' Each Remove comes before its Add so the button handler is never attached twice.
        RemoveHandler Me._Command3_0.Click, AddressOf Command3_Click
        AddHandler Me._Command3_0.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_1.Click, AddressOf Command3_Click
        AddHandler Me._Command3_1.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_2.Click, AddressOf Command3_Click
        AddHandler Me._Command3_2.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_3.Click, AddressOf Command3_Click
        AddHandler Me._Command3_3.Click, AddressOf Command3_Click

        Check1.CheckState = MojFLGT
        Check2.CheckState = gintTColorFlg

        On Error GoTo errProc

        ' Saved frame sizes are kept at 15 times the form size. Missing or too-small values fall
        ' back to a default size, and any other value is converted back with 4/60. Example:
        ' ViewXFT 12000 gives Width 800.
        If ViewXFT = 0 OrElse ViewXFT < 7200 / GSngSysFntHRatio OrElse ViewYFT < 4068 / GSngSysFntHRatio Then
            Me.Width = CInt(480.0 / GSngSysFntHRatio)
            Me.Height = CInt(271.2 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(4 / 60 * ViewXFT)
            Me.Height = CInt(4 / 60 * ViewYFT)
        End If

        If Me.Width < 669 / GSngSysFntHRatio Then Me.Width = CInt(669 / GSngSysFntHRatio)

        ' With no saved panel size, each day or hour gets 130 units, plus one extra 130-unit row
        ' for the name line.
        If ViewXpT = 0 Then
            ViewXpT = gintDay * 130
            ViewYpT = gintHour * 130 + 130
        End If

        ' Columns equal the usable width at 15× scale divided by the panel width plus a 5% gap.
        ' Example: Width 800, ratio 1 and ViewXpT 650 give Int(11940 / 682.5) = 17. Zero is raised
        ' to 1 so the page count stays positive.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy

        ' Creates the Picture1 array sized for gintTeach panels; frmTeachA_Paint later rebuilds it
        ' with PrePictureBox if the length no longer matches.
        Call CntMake.PictureBoxARM(Picture1, gintTeach, False)

        Me.Enabled = True
        sFin = True

        Exit Sub
errProc:
        ' Error 7 is retried with DoEvents up to six times, and after that the form closes. Any
        ' other error shows its number, and loading carries on with the next statement.
        Select Case Err.Number
            Case 7 'メモリまたはディスクの作業領域が不足しています

                If errcnt > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", _
                           MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                Else
                    errcnt = errcnt + 1
                    System.Windows.Forms.Application.DoEvents()
                End If

                Err.Clear()
                Resume Next
            Case Else

                MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
                Err.Clear()
                Resume Next
        End Select

    End Sub

    Public Sub frmTeachA_Paint(ByVal eventSender As Object)

        Dim i As Integer

        ' Painting is skipped while the form is being torn down, and also while it is minimized or
        ' before Load has set XX.
        If Me.Disposing Then Exit Sub

        Me.SuspendLayout()

        If Me.IsDisposed Then Exit Sub
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Me.ResumeLayout(False)
            Exit Sub
        End If
        sFin = False

        ' Setting Check2 here is why sFin is cleared first; otherwise Check2_CheckStateChanged
        ' would recolour and repaint during this paint.
        Check2.CheckState = gintTColorFlg

        ' gintDAME holds 2 for the length of this paint, but only if it was 0 when the paint
        ' began.
        If gintDAME = 0 Then
            gintDAME = 2
        End If

        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT * 1.05))
        ' Here 1120 is reserved for the top area, while Load reserves 820. If nothing fits, the
        ' form is widened or heightened to hold one panel.
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpT * 1.05))

        If XX = 0 Then
            Me.Width = CType((4 / 60 * (ViewXpT * 1.05)), Integer)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = CType((4 / 60 * (ViewYpT * 1.05 + 1120)), Integer)
            yy = 1
        End If
        Pcount = XX * yy

        ' fonSZ is the smaller of the per-day and per-hour sizes divided by 20, so the mark grid
        ' fits both ways. This undoes the zoom formula in Command3_Click.
        fonSZ = CType(ViewXpT / 20 / gintDay, Single)

        If fonSZ > (ViewYpT / 20 / gintHour) Then
            fonSZ = CType(ViewYpT / 20 / gintHour, Single)
        End If

        fonSZW = fonSZ * 1.333!

        ' Cell pitch is one day or hour of the panel after an 80-unit margin (and, vertically, the
        ' name line), divided by 15. The mark itself is 80% of that width, and its height is a
        ' slightly different fraction of the same span.
        pX = CType((ViewXpT - 80) / gintDay * 0.8 / 15, Single)
        pXX = CType((ViewXpT - 80) / gintDay / 15, Single)
        pY = CType(((ViewYpT - fonSZW - 80) / gintHour) * 0.8 / 16, Single)
        pYY = CType(((ViewYpT - fonSZW - 80) / gintHour) / 17, Single)

        If Pcount > 1 Then
            ' Snaps CurPoint to the start of its page for the current Pcount. For example,
            ' CurPoint 7 with Pcount 4 gives Int(1.5) * 4 + 1 = 5.
            CurPoint = (Int((CurPoint - 1) / Pcount) * Pcount) + 1
        End If

        ' A page start beyond the list, for example after the entry count shrinks, resets to the
        ' first page.
        If CurPoint > gintTeach Then CurPoint = 1

        If gintTeach >= 0 AndAlso (Picture1.Length - 1 <> gintTeach) Then
            Call PrePictureBox(Me, Picture1, gintTeach)
        End If

        On Error GoTo CyclicError

        ' Only entries from CurPoint to CurPoint + Pcount - 1 are placed and drawn; all others are
        ' hidden and taken off the form.
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                If (i >= CurPoint) And (i < CurPoint + Pcount) Then
                    Picture1(i).Width = CInt(4 / 60 * ViewXpT)
                    Picture1(i).Height = CInt(4 / 60 * ViewYpT)
                    ' Column is (i - 1) Mod XX and row is Int(((i - 1) Mod Pcount) / XX), both
                    ' scaled back with 4/60. Example: XX 3, Pcount 6, i 8 on the page starting at
                    ' 7 gives column 1, row 0.
                    Picture1(i).Left = CInt(4 / 60 * (((i - 1) Mod XX) * ViewXpT * 1.05 + 10))
                    Picture1(i).Top = CInt(4 / 60 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpT * 1.05 + 780 / GSngSysFntHRatio))
                    Picture1(i).Visible = True
                    Call Picture1_Paint(Picture1(i))

                    ' The double-click handler is detached before it is attached, so repeated
                    ' paints never add it twice.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                Else
                    Picture1(i).Visible = False
                    Me.Controls.Remove(Picture1(i))

                End If
            Next i
        End If
        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(True)
        Err.Clear()
        On Error Resume Next
        If gintDAME = 2 Then gintDAME = 0
        sFin = True
        Exit Sub
CyclicError:
        ' For error 340, Resume runs the failing statement again after DoEvents; any other error
        ' skips to the next statement.
        If Err.Number = 340 Then
            System.Windows.Forms.Application.DoEvents()
            Err.Clear()
            Resume
        End If
        If Me.IsDisposed Then
            Err.Clear()
            Exit Sub
        End If
        Resume Next
        sFin = True
    End Sub

    Private Sub frmTeachA_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resizes caused by Paint itself, which changes Width or Height, are ignored while sFin is
        ' False.
        If sFin = False Then Exit Sub
        Call frmTeachA_Paint(Me)
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmTeachA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MDIC As Object

        On Error Resume Next
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        gTeachAFLG = 0

        On Error Resume Next
        ' All frmTeachS children are closed along with this form.
        For Each MDIC In mdi2010.MdiChildren
            If "frmTeachS" = MDIC.Name Then
                MDIC.Close()
            End If
        Next
        Err.Clear()
        ' Stores the form size at 15× scale, the form that Load converts back with 4/60, and saves
        ' it with the panel size under the SIZE section.
        ViewXFT = 15 * Me.Width
        ViewYFT = 15 * Me.Height
        Call SaveSetting(gconstRegName, "SIZE", "ViewXpT", CStr(ViewXpT))
        Call SaveSetting(gconstRegName, "SIZE", "ViewYpT", CStr(ViewYpT))
        Call SaveSetting(gconstRegName, "SIZE", "ViewXFT", CStr(ViewXFT))
        Call SaveSetting(gconstRegName, "SIZE", "ViewYFT", CStr(ViewYFT))

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Static flag that drops double-clicks arriving while a previous one is still being
        ' handled.
        Static Dame As Boolean
        Dim fm As Object
        Dim mnum As Integer

        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        mnum = eventSender.Tag

        On Error GoTo errPRC

        If Dame = True Then Exit Sub

        Dame = True
        Err.Clear()
        ' gintTNO is set before any frmTeachS is shown or created.
        gintTNO = mnum
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        For Each fm In mdi2010.MdiChildren
            If "frmTeachS" = fm.Name Then
                ' An open frmTeachS whose LblTeach shows this entry number is restored and brought
                ' to the front instead of opening a second one.
                If Val(fm.LblTeach.Text) = mnum Then
                    fm.Show()
                    fm.WindowState = 0 'System.Windows.Forms.FormWindowState.Normal
                    fm.BringToFront()
                    Dame = False
                    Exit Sub
                End If
            End If
        Next
        Dim wfrm As New frmTeachS
        wfrm.Show()
        wfrm.BringToFront()

        Dame = False

        Err.Clear()
        System.Windows.Forms.Application.DoEvents()

        Exit Sub
' Any error ends the handler with a low-resources message.
errPRC:
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        Resume errOUT
errOUT:
        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OkOnly, "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Sub Picture1_Paint(ByVal eventSender As Object)


        Dim i As Integer
        Dim px1 As Integer
        Dim wn As Integer
        Dim wpx As Integer
        Dim rocnt As Integer
        Dim TAI As Integer
        Dim cm As Drawing.Graphics
        Dim FH As Single
        Dim nSZ As Single
        Dim fImg As Bitmap
        ' Static guard. It stays True while this panel is drawn, so nested calls return without
        ' drawing.
        Static isRunning As Boolean


        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        i = eventSender.Tag

        If i > gintTeach Then Exit Sub

        If Me.Visible = False Then Exit Sub
        On Error Resume Next '------------------------------------>>>>>
        If Picture1(i).Visible = False Then Exit Sub
        If fonSZ = 0 Then Exit Sub
        'SetImage()メソッドによる再帰呼び出しを止めるため
        If isRunning = True Then Exit Sub
        isRunning = True

        Call ClsP(Picture1(i))
        'ﾄﾞｯﾄマトリクスの作成
        fImg = Picture1(i).Image
        ' Drawing goes into the panel's Image bitmap through this Graphics, which is disposed at
        ' the end.
        cm = Drawing.Graphics.FromImage(fImg)
        cm.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        If gintTColorFlg > 0 Then '色分け表示をしているとき
            Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
        Else
            Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H0) ' QBColor(0))
        End If

        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
        nSZ = 1
        FH = 0
        ' The name line is drawn at vertical offset 0 in both display modes.
        PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Trim(Teach(i).strName))

        If MojFLGT = 0 Then
            For wn = 1 To gintDay
                For wpx = 1 To gintHour
                    ' The stored mark code comes from iOPT.iNM. A nonzero hour option from
                    ' InTeach2 replaces it, except for options 0 to 3. Codes 90 and 99 become 41
                    ' and 49 on both paths.
                    px1 = Teach(i).iOPT.iNM(wn, wpx)

                    Select Case px1
                        Case 90
                            px1 = 41
                        Case 99
                            px1 = 49
                    End Select

                    'N生　p.66
                    Select Case InTeach2(i).DDHH(wn, wpx).intHOPT(1)
                        Case 0, 1, 2, 3
                            '何もしない
                        Case 10
                            px1 = 2
                        Case 11, 12, 13
                            px1 = 58
                        Case 20
                            px1 = 6
                        Case 21, 22, 23
                            px1 = 62
                        Case 30
                            px1 = 3
                        Case 31, 32, 33
                            px1 = 59
                        Case 40
                            px1 = 4
                        Case 41, 42, 43
                            px1 = 60
                        Case 90
                            px1 = 41
                        Case 99
                            px1 = 49
                    End Select

                    '描画順変更のため 'ApTop:0.5
                    PRcaMaker(ClsO(px1), cm, pXX * (wn - 1) + (pXX * 0.1), pYY * (wpx - 1) + fonSZW, pX, pY)
                Next
            Next
        Else
            ' Text mode places lines at multiples of fonSZ. Example: at fonSZ 6, the first line
            ' sits at 8 and the next at 12.8, with font sizes scaled to match.
            Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ * 0.7)
            FH = fonSZ * 1.333

            nSZ = 1
            If "非常勤" = Trim(Teach(i).strZoku5) Then
                PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, "非常勤")
            End If

            If Teach(i).optRENZOK = 1 Then
                nSZ = fonSZ * 0.7 * 60
                PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, " 連続可")
            End If

            Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)

            nSZ = 1
            FH = fonSZ * 2.133
            PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Trim(Teach(i).strZoku1)) '名前　p.63

            nSZ = fonSZ * 0.666
            FH = fonSZ * 3.466
            ' A blank strZoku3 is shown as 担任なし instead of an empty line.
            If "" = Trim(Teach(i).strZoku3) Then
                PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, "担任なし")
            Else
                PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Trim(Teach(i).strZoku3)) '課  p.64
            End If

            nSZ = fonSZ * 0.6666
            FH = fonSZ * 4.8
            PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Trim(Teach(i).strZoku2)) '科目　p.64

            nSZ = fonSZ * 0.666
            FH = fonSZ * 6.133
            PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Trim(Teach(i).strZoku4)) '学年　p.64

            Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ / 2.0!)
            nSZ = 1
            FH = fonSZ * 8.333
            PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, "授業時数：")

            Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
            nSZ = fonSZ * 3
            FH = fonSZ * 7.666
            ' fTJcheck's result only decides the colour of the hour count; rocnt is printed after
            ' it with " H", and the colour is reset afterwards.
            TAI = fTJcheck(i, wpx, wn, rocnt)
            If TAI > 0 Then
                Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
            End If
            PSTRMaker(nSZ, FH, Picture1(i).Font, Picture1(i).ForeColor, cm, Str(rocnt) & " H")
            Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
        End If
        cm.Dispose()
        isRunning = False

    End Sub

    Private Sub frmTeachA_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Raising Resize after the form is shown runs the first frmTeachA_Paint, because Load has
        ' already set sFin to True.
        Call OnResize(e)

    End Sub

    Private Sub frmTeachA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every panel in the array that is not already disposed, including ones currently
        ' removed from the form.
        Array.ForEach(Picture1, Sub(pBx As PictureBox)
                                    If Not pBx.IsDisposed Then
                                        pBx.Dispose()
                                    End If
                                End Sub)
    End Sub
End Class
