' Shows a dialog with a check box and an order box for each class, so the user can choose which
' classes to include and in what sequence; on confirmation it builds the ordered class list used
' for timetable creation. Selection and order live in prin.gintSenClass, indexed from 1 by class:
' FLG marks a selected class and iJUN holds its 1-based position, while intTjunMax tracks the
' highest position handed out. Checking a box appends the class at the end, unchecking closes the
' gap, and typing an order shifts the classes in between. Load must run first, because it builds
' the control arrays, the pages and the initial selection; FormClosing then reads that state
' according to closetype.
Option Strict Off
Option Explicit On

Partial Friend Class frmTClassSEL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Decides how FormClosing ends the dialog: 1 after OK builds the ordered list, 2 leaves
    ''' without building, and 3 refuses one close and then falls back to 2. Because the default is
    ''' 2, closing from the title bar takes the no-build path.
    ''' </summary>
    Private closetype As Integer = 2
    ''' <summary>
    ''' Layout values in twips: WidthMax is the usable form width, PageLow the number of 20-row
    ''' columns per page, PagePer the number of classes per page, PageMax the page count and PageNow
    ''' the page shown.
    ''' </summary>
    Private WidthMax, PageNow, PageLow, PageMax, PagePer, teaRes As Integer
    ''' <summary>
    ''' Highest order currently assigned. A newly checked class takes the next value, and order
    ''' boxes are clamped to it.
    ''' </summary>
    Private intTjunMax As Integer
    Private kaigiCC, kaigiRR As Integer
    ''' <summary>
    ''' Moves class iTD from its stored order to the value typed in its box, shifting only selected
    ''' classes between the two positions. Moving 4 to 2 pushes the classes at 2 and 3 to 3 and 4;
    ''' moving 2 to 4 pulls 3 and 4 down to 2 and 3. The box of iTD already shows the new value, so
    ''' only the other boxes are rewritten.
    ''' </summary>
    Private Sub gintSenClassR(ByVal iTD As Integer)
        Dim i, iSUU1, iSUU2 As Integer
        If prin.gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            iSUU1 = Val(txtSenPrin(iTD).Text)
            iSUU2 = prin.gintSenClass(iTD).iJUN
            For i = 1 To 定義.gintClass
                If prin.gintSenClass(i).FLG = 1 Then
                    ' The moving class still holds iSUU2, so the strict upper bound leaves it out
                    ' of the shift.
                    If prin.gintSenClass(i).iJUN >= iSUU1 And prin.gintSenClass(i).iJUN < iSUU2 Then
                        prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN + 1
                        txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            prin.gintSenClass(iTD).iJUN = iSUU1
        ElseIf prin.gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            iSUU1 = prin.gintSenClass(iTD).iJUN
            iSUU2 = Val(txtSenPrin(iTD).Text)
            For i = 1 To 定義.gintClass
                If prin.gintSenClass(i).FLG = 1 Then
                    If prin.gintSenClass(i).iJUN > iSUU1 And prin.gintSenClass(i).iJUN <= iSUU2 Then
                        prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
                        txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            prin.gintSenClass(iTD).iJUN = iSUU2
        End If
    End Sub
    ''' <summary>
    ''' Removes class iTD from the sequence: it clears the flag, order and box, moves each order at
    ''' or above the removed one down by one, and sets intTjunMax to the largest order left. With
    ''' orders 1 to 5, removing 3 turns 4 and 5 into 3 and 4 and leaves intTjunMax at 4.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim iSUU, i As Integer

        iSUU = prin.gintSenClass(iTD).iJUN

        prin.gintSenClass(iTD).iJUN = 0
        prin.gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        Dim intJMaxWk As Integer = 0
        For i = 1 To 定義.gintClass
            If iSUU <= prin.gintSenClass(i).iJUN Then
                prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
                txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
            End If
            If prin.gintSenClass(i).iJUN > intJMaxWk Then intJMaxWk = prin.gintSenClass(i).iJUN
        Next i
        intTjunMax = intJMaxWk
    End Sub
    ''' <summary>
    ''' When checked, a class that already has an order keeps it; otherwise it is appended as
    ''' intTjunMax + 1. When unchecked, the class is removed and later orders close up. The index
    ''' comes from the sender's Tag.
    ''' </summary>
    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        If chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintSenClass(Index).FLG = 1
            If prin.gintSenClass(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintSenClass(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                prin.gintSenClass(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(prin.gintSenClass(Index).iJUN))
            End If
        Else
            gintSenClassD(Index)
        End If
    End Sub

    ''' <summary>
    ''' Choosing a grade after the placeholder at index 1 asks for confirmation, then checks each
    ''' class whose strZoku1 matches the item text. Each check appends that class through the
    ''' check-state handler. iKata stays 2 on cancel or on the placeholder, becomes 1 on a match,
    ''' and stays 0 only when confirmed with no match, which alone shows the not-found notice.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Load disables the combo while filling it, so the changes made then are ignored here.
        If Not Combo2.Enabled Then Exit Sub
        Dim i As Integer
        Dim iKata As Integer = 2
        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case Is = MsgBoxResult.Ok
                    iKata = 0
                    For i = 1 To 定義.gintClass
                        If Trim(定義.Class_Renamed(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                            iKata = 1
                        End If
                    Next i
                Case Is = MsgBoxResult.Cancel
            End Select
        End If
        If iKata = 0 Then MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        MainAndSub.subHELPOpen("html/05051xwx.htm")
    End Sub

    ''' <summary>
    ''' One handler serves the five buttons, told apart by Tag: 0 confirms, 1 cancels, 2 and 3 check
    ''' or uncheck every class, and 4 pages forward.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0
                Dim cntC, i As Integer
                cntC = 0
                For i = 1 To 定義.gintClass
                    If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        cntC = cntC + 1
                    End If
                Next i
                ' OK needs at least one checked class; otherwise the dialog stays open.
                If cntC = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                Else
                    closetype = 1
                    Me.Close()
                End If
            Case 1
                Select Case (MsgBox("クラスの設定を行わずに作業を終わりますか", MsgBoxStyle.YesNo, "試験時間割の作成"))
                    Case Is = MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case Is = MsgBoxResult.No
                        ' The Cancel button also carries DialogResult.Cancel; closetype 3 makes
                        ' FormClosing refuse the one close that follows, so the dialog stays open.
                        closetype = 3
                End Select
            Case 2
                Dim iI As Integer
                ' Checking in index order gives the classes that have no order the next positions
                ' in class order, through the check-state handler.
                For iI = 1 To 定義.gintClass
                    chkSenPrn3(iI).CheckState = System.Windows.Forms.CheckState.Checked
                Next iI
            Case 3
                Dim iI As Integer
                ' Each uncheck removes that class's order through gintSenClassD.
                For iI = 1 To 定義.gintClass
                    chkSenPrn3(iI).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next iI
            Case 4
                Dim iI, ijI, ikI As Integer
                ' A page covers classes (PageNow-1)*PagePer+1 to PageNow*PagePer, so with PagePer
                ' 40, page 2 is classes 41 to 80. The current page is hidden, PageNow advances and
                ' wraps to 1 after PageMax, and the new page is shown, stopping at the last class.
                ijI = (PageNow - 1) * PagePer + 1
                ikI = PageNow * PagePer
                For iI = ijI To ikI
                    If iI > 定義.gintClass Then
                        Exit For
                    Else
                        chkSenPrn3(iI).Visible = False
                        txtSenPrin(iI).Visible = False
                    End If
                Next iI
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                ijI = (PageNow - 1) * PagePer + 1
                ikI = PageNow * PagePer
                For iI = ijI To ikI
                    If iI > 定義.gintClass Then
                        Exit For
                    Else
                        chkSenPrn3(iI).Visible = True
                        txtSenPrin(iI).Visible = True
                    End If
                Next iI
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one check box and one order box for each class, sizes the form, splits the classes
    ''' into pages and seeds the selection from JKantan.fChave.
    ''' </summary>
    Private Sub frmTClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim jcnt, jKeep As Integer
        Me.SuspendLayout()
        CntMake.CheckBoxARM(chkSenPrn3, 定義.gintClass)
        CntMake.TextBoxARM(txtSenPrin, 定義.gintClass)

        intTjunMax = 0
        ReDim prin.gintSenClass(定義.gintClass + 1)

        _comSenPrn1_5.Visible = False
        ' The combo is disabled while it is filled so that SelectedIndexChanged ignores it; index
        ' 1 becomes the placeholder.
        Combo2.Enabled = False
        MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Select Case prin.gintPrnBANGO
            Case Is = 41
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        On Error Resume Next
        ' Sizes are worked out in twips at 15 per pixel, then divided back and scaled by
        ' GSngSysFntHRatio; errors from these assignments are skipped. WidthMax becomes the main
        ' window width less 300 twips.
        Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio)
        WidthMax = 15 * Me.Width
        If 定義.gintClass > 16 Then
            ' Each column of 20 classes takes 1600 twips, plus a fixed 1668. For example, 45
            ' classes give 3 columns: 3*1600+1668 = 6468 twips.
            Me.Width = (1 / 15 * ((Int(定義.gintClass / 20) + 1) * 1600 + 1668)) / 定義.GSngSysFntHRatio
            Me.Height = 480 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
            Me.Height = 5600 / 15 / 定義.GSngSysFntHRatio
        End If

        If 15 * Me.Width >= WidthMax Then
            ' When that width reaches the limit, it is cut to the whole columns that fit, the rest
            ' goes to further pages, and the form is pinned at the top left.
            Me.Width = (1 / 15 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668)) / 定義.GSngSysFntHRatio
            PageMax = Int((((Int(定義.gintClass / 20) + 1) * 1600 + 1668)) / (15 * Me.Width) + 1)
            Me.Top = 0 : Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        ' Columns per page are counted at 1700 twips each, the same spacing used for positions
        ' below; PagePer is that number of columns times 20 rows.
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        txtSenPrin(0) = _txtSenPrin_0
        chkSenPrn3(0) = _chkSenPrn1_0
        jKeep = 0
        For jcnt = 1 To 定義.gintClass
            If 定義.gintCColorFlg = 0 Then
                chkSenPrn3(jcnt).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(jcnt).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(jcnt).lngColor)
            End If
            ' Position within a page: row = (jcnt-1) Mod PagePer Mod 20 and column = Int(((jcnt-1)
            ' Mod PagePer)/20). With PagePer 40 and jcnt 25, row is 4 and column 1, so top =
            ' 5*280+800 = 2200 twips and the box's left = 2*1700-1000 = 2400 twips; the order box
            ' sits 400 twips further left.
            chkSenPrn3(jcnt).Top = 1 / 15 * (((jcnt - 1) Mod PagePer Mod 20 + 1) * 280 + 800) / 定義.GSngSysFntHRatio
            chkSenPrn3(jcnt).Left = 1 / 15 * ((Int(((jcnt - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 定義.GSngSysFntHRatio
            chkSenPrn3(jcnt).Text = Trim(定義.Class_Renamed(jcnt).strName)
            ' Only page 1 is visible at first.
            chkSenPrn3(jcnt).Visible = (Int((jcnt - 1) / PagePer) + 1) = PageNow
            chkSenPrn3(jcnt).TabIndex = jcnt
            chkSenPrn3(jcnt).Height = 15 / 定義.GSngSysFntHRatio
            chkSenPrn3(jcnt).Width = chkSenPrn3(0).Width
            ' Names of 6 or more characters get a tooltip and a font 2 points smaller; names of 9
            ' or more lose another 1.5 points.
            If Len(Trim(定義.Class_Renamed(jcnt).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(jcnt), Trim(定義.Class_Renamed(jcnt).strName))
                chkSenPrn3(jcnt).Font = FandS.NFontSize(chkSenPrn3(jcnt).Font, chkSenPrn3(jcnt).Font.SizeInPoints - 2)
                If Len(Trim(定義.Class_Renamed(jcnt).strName)) >= 9 Then
                    chkSenPrn3(jcnt).Font = FandS.NFontSize(chkSenPrn3(jcnt).Font, chkSenPrn3(jcnt).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(jcnt).Top = 1 / 15 * (((jcnt - 1) Mod PagePer Mod 20 + 1) * 280 + 800) / 定義.GSngSysFntHRatio
            txtSenPrin(jcnt).Left = 1 / 15 * ((Int(((jcnt - 1) Mod PagePer) / 20) + 1) * 1700 - 1400) / 定義.GSngSysFntHRatio
            txtSenPrin(jcnt).Visible = (Int((jcnt - 1) / PagePer) + 1) = PageNow
            txtSenPrin(jcnt).TabIndex = jcnt
            txtSenPrin(jcnt).Height = 200 / 15 / 定義.GSngSysFntHRatio
            txtSenPrin(jcnt).Width = txtSenPrin(0).Width
            ' Classes for which fChave is true are selected with orders 1, 2, 3 and so on in class
            ' order; the others start unselected and hidden.
            If JKantan.fChave(jcnt) Then
                jKeep = jKeep + 1
                prin.gintSenClass(jcnt).iJUN = jKeep
                prin.gintSenClass(jcnt).FLG = 1
                txtSenPrin(jcnt).Text = Trim(Str(prin.gintSenClass(jcnt).iJUN))
            Else
                prin.gintSenClass(jcnt).iJUN = 0
                prin.gintSenClass(jcnt).FLG = 0
                txtSenPrin(jcnt).Text = ""
                chkSenPrn3(jcnt).Visible = False
                txtSenPrin(jcnt).Visible = False
            End If
            If prin.gintSenClass(jcnt).FLG = 1 Then txtSenPrin(jcnt).Text = Trim(Str(prin.gintSenClass(jcnt).iJUN))
            ' FLG 0 or 1 maps to Unchecked or Checked. The check-state handler for this box is
            ' attached only below, so this line does not append the class again.
            chkSenPrn3(jcnt).CheckState = prin.gintSenClass(jcnt).FLG
            ' Removing each handler before adding it keeps a single subscription per control.
            RemoveHandler txtSenPrin(jcnt).Enter, AddressOf txtSenPrin_Enter
            RemoveHandler txtSenPrin(jcnt).KeyPress, AddressOf txtSenPrin_KeyPress
            RemoveHandler txtSenPrin(jcnt).Leave, AddressOf txtSenPrin_Leave
            AddHandler txtSenPrin(jcnt).Enter, AddressOf txtSenPrin_Enter
            AddHandler txtSenPrin(jcnt).KeyPress, AddressOf txtSenPrin_KeyPress
            AddHandler txtSenPrin(jcnt).Leave, AddressOf txtSenPrin_Leave
            RemoveHandler chkSenPrn3(jcnt).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
            AddHandler chkSenPrn3(jcnt).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
        Next jcnt
        Me.Controls.AddRange(chkSenPrn3)
        Me.Controls.AddRange(txtSenPrin)
        ' Brings the order boxes in front of any overlapping check box.
        For jcnt = 1 To 定義.gintClass
            txtSenPrin(jcnt).BringToFront()
        Next jcnt
        Me.Enabled = True
        Me.ResumeLayout(False)
        ' The seed gave orders 1 to jKeep, so the next checked class continues from jKeep + 1.
        intTjunMax = jKeep
    End Sub

    ''' <summary>
    ''' Copies the check states into FLG, then acts on closetype.
    ''' </summary>
    Private Sub frmTClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iCnt, iI As Integer

        For iI = 1 To 定義.gintClass
            If chkSenPrn3(iI).CheckState = System.Windows.Forms.CheckState.Checked Then prin.gintSenClass(iI).FLG = 1 Else prin.gintSenClass(iI).FLG = 0

        Next iI
        If closetype = 2 Then
            mdi2019.Enabled = True
            定義.gintDAME = 0
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        ElseIf closetype = 3 Then
            eventArgs.Cancel = True
            ' Resetting to 2 lets the next close go through.
            closetype = 2
            Exit Sub
        Else

            ' Builds WKintPrnOptClass indexed by order. For each position from 1 to intTjunMax,
            ' the class holding it is cloned and its class index is stored in iNum; later
            ' positions get FLG and iNum 0, and element 0 holds the count in iNum. For example,
            ' class 3 at order 1 and class 7 at order 2 give entries 1 and 2 with iNum 3 and 7,
            ' and entry 0 with iNum 2.
            ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
            For iCnt = 1 To 定義.gintClass
                If iCnt <= intTjunMax Then
                    For iI = 1 To 定義.gintClass
                        If prin.gintSenClass(iI).iJUN = iCnt Then
                            prin.WKintPrnOptClass(iCnt) = prin.gintSenClass(iI).Clones
                            prin.WKintPrnOptClass(iCnt).iNum = iI
                            Exit For
                        End If
                    Next iI
                Else
                    prin.WKintPrnOptClass(iCnt).FLG = 0
                    prin.WKintPrnOptClass(iCnt).iNum = 0
                End If
            Next iCnt
            prin.WKintPrnOptClass(0).iNum = intTjunMax
            ' CheckNCG chooses which creation routine builds the data from that list.
            If CheckNCG.CheckState = System.Windows.Forms.CheckState.Checked Then
                JKantan.subCreateJ2()
            Else
                JKantan.subCreateJ()
            End If
            ' Options are then reset: the limits are made negative with 0 - Abs, keeping their
            ' size; the option string is set to "0" both in memory and in saved settings; and each
            ' teacher's limits are negated in the same way.
            MainAndSub.subSetOptReg()
            定義.gintSIKO = 6 : 定義.gintABC = 0 : 定義.gintOPTYOKO = 0 : 定義.gintONAJI = 0
            定義.gintNoTndm = 0
            定義.gintOPTMAX = 0 - Math.Abs(定義.gintOPTMAX)
            定義.gintOPTREN = 0 - Math.Abs(定義.gintOPTREN)
            定義.gintOPT1JKN = 0 - Math.Abs(定義.gintOPT1JKN)
            定義.gstrOptReg = "0"
            SaveSetting("nordaLixT", "USER", "gstrOptReg", "0")
            MainAndSub.subSetOptReg()
            '直前に「登録」したのならば先生毎の制約をClearする。
            For iI = 1 To 定義.gintTeach
                定義.Teach(iI).optMAX = 0 - Math.Abs(定義.Teach(iI).optMAX)
                定義.Teach(iI).optNJKN = 0 - Math.Abs(定義.Teach(iI).optNJKN)
                定義.Teach(iI).optONAJ = 0
            Next iI
            MainAndSub.sJSSETALL(False)
            定義.gintDAME = 0
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)

        End If
        ' Every close that is not refused reaches this point, re-enables the main window, unloads
        ' the other forms and shows the completion notice.
        mdi2019.Enabled = True
        MainAndSub.subUNLoadAllWithOutAI()
        定義.sinkiMODE = 0
        Me.Visible = False
        MsgBox("試験時間割のデータを登録しました。作成をおこなって時間割を完成させてください", MsgBoxStyle.OkOnly, "登録終了")
    End Sub

    Private enterRunning As Boolean

    ''' <summary>
    ''' Entering an empty order box checks its class first, so it receives an order. The default
    ''' buttons are cleared so that Enter and Esc reach KeyPress instead of pressing OK or Cancel.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' Checking the box and selecting the text raise further events; enterRunning stops Enter from
        ' re-entering itself.
        If enterRunning Then Exit Sub
        enterRunning = True
        If txtSenPrin(Index).Text = "" Then chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        MainAndSub.Text_Sel(txtSenPrin(Index))
        enterRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Enter commits the typed order, and Esc puts back the stored order and commits that. Both
    ''' clear the key so it is not typed, then move focus to OK, which raises Leave again; that
    ''' second pass finds the order and the text equal and changes nothing.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(prin.gintSenClass(Index).iJUN))
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private leaveRunning As Boolean
    ''' <summary>
    ''' Converts full-width characters to half-width so Val can read full-width digits. An empty box
    ''' unchecks and removes the class, and a value above intTjunMax is clamped to it; text Val
    ''' cannot read counts as 0. gintSenClassR then moves the class, and the default buttons cleared
    ''' in Enter are put back.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        If leaveRunning Then Exit Sub
        leaveRunning = True
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, Microsoft.VisualBasic.VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Unchecked

        Else
            If Val(txtSenPrin(Index).Text) > intTjunMax Then txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ' Orders below 1 keep the stored order.
            If Val(txtSenPrin(Index).Text) < 1 Then txtSenPrin(Index).Text = Trim(Str(prin.gintSenClass(Index).iJUN))
            gintSenClassR(Index)

        End If

        Me.AcceptButton = _comSenPrn1_0
        Me.CancelButton = _comSenPrn1_1
        leaveRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Disposes every element of both control arrays, then forces a garbage collection.
    ''' </summary>
    Private Sub frmTClassSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Of CheckBox)(Me.chkSenPrn3, Sub(cBX As CheckBox) cBX.Dispose())
        Array.ForEach(Of TextBox)(Me.txtSenPrin, Sub(tBX As TextBox) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
