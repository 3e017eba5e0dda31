' Fills the teacher detail form from the selected teacher record when it loads. It first wires
' shared handlers onto the control arrays and builds the Option2 array. It then sizes the form and
' the remaining-lessons grid from stored sizes and copies fields of Teach(gintTNO) into text
' boxes, check boxes and combos. The packed iLock value picks both the lock view and which of the
' two panels is shown. Last, it paints the pictures, may show a guide message, and sets sFin.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmTeachS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handlers are attached before any control is filled, so the Text, CheckState and Checked
    ''' assignments further down raise those handlers during load. sFin only becomes True on the
    ''' last line.
    ''' </summary>
    Private Sub frmTeachS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Removing before adding leaves at most one subscription per control even if Load runs
        ' again on the same instance, since RemoveHandler of a delegate that is not attached does
        ' nothing.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        RemoveHandler _Command9_0.Click, AddressOf Command9_Click
        RemoveHandler _Command9_1.Click, AddressOf Command9_Click
        AddHandler _Command9_0.Click, AddressOf Command9_Click
        AddHandler _Command9_1.Click, AddressOf Command9_Click

        RemoveHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress

        RemoveHandler _txtName_0.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler _txtName_1.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler _txtName_2.TextChanged, AddressOf txtName_TextChanged
        AddHandler _txtName_0.TextChanged, AddressOf txtName_TextChanged
        AddHandler _txtName_1.TextChanged, AddressOf txtName_TextChanged
        AddHandler _txtName_2.TextChanged, AddressOf txtName_TextChanged

        RemoveHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_3.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_3.KeyPress, AddressOf Text1_KeyPress

        RemoveHandler _Text1_0.Leave, AddressOf Text1_Leave
        RemoveHandler _Text1_2.Leave, AddressOf Text1_Leave
        RemoveHandler _Text1_3.Leave, AddressOf Text1_Leave
        AddHandler _Text1_0.Leave, AddressOf Text1_Leave
        AddHandler _Text1_2.Leave, AddressOf Text1_Leave
        AddHandler _Text1_3.Leave, AddressOf Text1_Leave

        ' The array has seven slots. Index 0 keeps a new RadioButton that is never placed on the
        ' form, while 1 to 6 are replaced by the form's buttons, so an index equals a TenaFLG
        ' value used further down.
        Option2 = New System.Windows.Forms.RadioButton() {New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton(), New System.Windows.Forms.RadioButton()}
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2
        Option2(3) = _Option2_3
        Option2(4) = _Option2_4
        Option2(5) = _Option2_5
        Option2(6) = _Option2_6

        RemoveHandler _Option2_1.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_2.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_3.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_4.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_5.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_6.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_1.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_2.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_3.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_4.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_5.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_6.CheckedChanged, AddressOf Option2_CheckedChanged

        ' The Check1_CheckStateChanged handler is hooked to CheckedChanged, so it fires on
        ' checked/unchecked flips.
        RemoveHandler _Check1_0.CheckedChanged, AddressOf Check1_CheckStateChanged
        RemoveHandler _Check1_1.CheckedChanged, AddressOf Check1_CheckStateChanged
        RemoveHandler _Check1_2.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_0.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_1.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_2.CheckedChanged, AddressOf Check1_CheckStateChanged

        ' Row 0 is the caption row, so a tNOKORI(0).intNum of 12 gives 13 rows. The same setup is
        ' repeated after the font change below.
        grdNokori.IsReadOnly = True
        grdNokori.ColumnCount = 9
        grdNokori.RowCount = 1 + tNOKORI(0).intNum
        FandS.DGVHead(grdNokori)
        FandS.DGVRowH(grdNokori, 16)

        ' The stored view sizes are kept in twips and are raised to a minimum scaled by the font
        ' ratio, then divided by 15 twips per pixel. With a ratio of 1 and a stored height of
        ' 3000, the value becomes 5050 and Height becomes CInt(336.67) = 337. A width of 6120
        ' gives 408.
        If ViewSYPic < 5050 / GSngSysFntHRatio Then ViewSYPic = CInt(5050 / GSngSysFntHRatio)
        Height = CInt(ViewSYPic * (1 / 15))
        If ViewSXPic < 6120 / GSngSysFntHRatio Then ViewSXPic = CInt(6120 / GSngSysFntHRatio)
        Width = CInt(ViewSXPic * (1 / 15))
        gintUpdateFlg = 1

        ' Every later read and write goes through Teach(tNO), so the record edited is the one
        ' named by the global gintTNO.
        tNO = gintTNO
        lblTeach.Text = Str(tNO)
        intSSJJ = 0
        sjFlg = 0
        iMBDown = 0
        ' With colour mode on, the teacher colour drives the name text and Picture3. A colour of 0
        ' falls back to the OLE system colour code &H8000000F for the swatch, while the name text
        ' stays black.
        If gintTColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            Command7.Enabled = True
            If Teach(tNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Command7.Enabled = False
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        End If
        _txtName_0.Text = VB.Trim(Teach(tNO).strName)
        _txtName_1.Text = VB.Trim(Teach(tNO).strName1)
        _txtName_2.Text = VB.Trim(Teach(tNO).strName2)
        ' iLock packs two digits: tens give Lockflg and units give JyuFLG. For example, 11 gives 1
        ' and 1, 10 gives 1 and 0, and 1 gives 0 and 1.
        Lockflg = Int(Teach(tNO).iLock / 10)
        JyuFLG = Teach(tNO).iLock Mod 10
        Text = "先生の詳細（" & VB.Trim(Teach(tNO).strName) & ")"
        _Text1_0.Text = VB.Trim(Teach(tNO).strZoku4)
        _Text1_2.Text = VB.Trim(Teach(tNO).strZoku2)
        _Text1_3.Text = VB.Trim(Teach(tNO).strZoku6)
        ' Each day column gets fonSZ = 15 × width / 20 / 4.2 / gintDay, capped by the row limit.
        ' With a width of 420 and 5 days this is 15. With a height of 300 and 6 hours the cap is
        ' (4500 − 40) / 20 / 2.5 / 6 ≈ 14.87, which wins, so fonSZW ≈ 15.87.
        fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
            fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        End If
        fonSZW = fonSZ + 1
        grdNokori.Visible = False
        ' Read from the registry with a default of 6. CShort raises an error if the stored value
        ' is not numeric.
        ViewNFont = CShort(GetSetting("nordaLixT", "SIZE", "ViewNFont", 6))
        grdNokori.Font = FandS.CFontSize(grdNokori.Font, ViewNFont)
        grdNokori.ColumnCount = 9
        grdNokori.RowCount = 1 + tNOKORI(0).intNum
        FandS.DGVHead(grdNokori)
        FandS.DGVRowH(grdNokori, 16)

        Dim i, ii As Integer

        ' The stored widths are in twips and are divided by 15 to get pixels. For example, 820 /
        ' 15 = 54.67, which rounds to 55 under Option Strict Off. Columns 0, 7 and 8 hold data but
        ' stay hidden.
        grdNokori.Columns(0).Visible = False
        grdNokori.Item(1, 0).Value = "授業ID"
        grdNokori.Columns(1).Width = GetSetting("nordaLixT", "TSSIZE", "COLW01", 820) / 15
        grdNokori.Item(2, 0).Value = "種別"
        grdNokori.Columns(2).Width = GetSetting("nordaLixT", "TSSIZE", "COLW02", 380) / 15
        grdNokori.Item(3, 0).Value = "連単"
        grdNokori.Columns(3).Width = GetSetting("nordaLixT", "TSSIZE", "COLW03", 380) / 15
        grdNokori.Item(4, 0).Value = "クラス"
        grdNokori.Columns(4).Width = GetSetting("nordaLixT", "TSSIZE", "COLW04", 780) / 15
        grdNokori.Item(5, 0).Value = "教室"
        grdNokori.Columns(5).Width = GetSetting("nordaLixT", "TSSIZE", "COLW05", 660) / 15
        grdNokori.Item(6, 0).Value = "科目"
        grdNokori.Columns(6).Width = GetSetting("nordaLixT", "TSSIZE", "COLW06", 780) / 15
        grdNokori.Item(7, 0).Value = "先生"
        grdNokori.Columns(7).Visible = False
        grdNokori.Item(8, 0).Value = ""
        grdNokori.Columns(8).Visible = False
        ToolTip1.SetToolTip(grdNokori, "")

        ' Command2 switches between the panels, so with no lessons it is disabled and JyuFLG is
        ' forced to 0. The form then always opens on the settings panel, whatever iLock says.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
            JyuFLG = 0
        End If
        ' A positive optMAX is a per-teacher value and is editable. Otherwise the box shows the
        ' absolute global gintOPTMAX and is greyed out.
        If Teach(tNO).optMAX > 0 Then
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY.Text = VB.Trim(Str(Teach(tNO).optMAX))
            TextDAY.Enabled = True
        Else
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
            TextDAY.Text = VB.Trim(Str(System.Math.Abs(gintOPTMAX)))
            TextDAY.Enabled = False
        End If
        ' In adjustment mode the grid is filled by grdNOKORISET before ItteCount and ItteCountMAX
        ' are read for the Command6 and Command8 states.
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            Frame3.Visible = True
            grdNokori.Visible = True
            Combo1.Visible = False
            Combo2.Visible = False
            grdNOKORISET()
            If ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            ' Command8 is disabled when there is no maximum or when the count has already reached
            ' it.
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If
        Else
            Frame2.Visible = True
            Frame3.Visible = False
            grdNokori.Visible = False
            Combo1.Visible = True
            Combo2.Visible = True
            Command2.Text = "手直しへ"
        End If
        ' The lock view hides the editing controls, overriding the frame and grid visibility
        ' chosen above. The unlocked branch leaves Frame2, Frame3, the grid and the combos as the
        ' panel choice set them.
        If Lockflg = 1 Then
            comMODE.Text = "全て表示"
            _txtName_0.Visible = False
            _txtName_1.Visible = False
            _txtName_2.Visible = False
            TextDAY.Visible = False
            Combo1.Visible = False
            Combo2.Visible = False
            _Text1_0.Visible = False
            _Text1_2.Visible = False
            _Check1_0.Visible = False
            _Check1_1.Visible = False
            CheckJIKAN.Visible = False
            CheckNJKN.Visible = False
            CheckONAJ.Visible = False
            Frame2.Visible = False
            Frame3.Visible = False
            grdNokori.Visible = False
            _Label1_0.Visible = False
            _Label1_1.Visible = False
            _Label1_2.Visible = False
            _Label1_3.Visible = False
            _Label1_4.Visible = False
            _Label1_5.Visible = False
            _Label2_2.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            _txtName_0.Visible = True
            _txtName_1.Visible = True
            _txtName_2.Visible = True
            TextDAY.Visible = True
            CheckJIKAN.Visible = True
            CheckNJKN.Visible = True
            CheckONAJ.Visible = True
            _Text1_0.Visible = True
            _Text1_2.Visible = True
            _Check1_0.Visible = True
            _Check1_1.Visible = True
            _Label1_0.Visible = True
            _Label1_1.Visible = True
            _Label1_2.Visible = True
            _Label1_3.Visible = True
            _Label1_4.Visible = True
            _Label1_5.Visible = True
            _Label2_2.Visible = True
        End If
        ' Combo index 0 means "no homeroom" and indices 1 to gintClass are class numbers. intRoom
        ' is re-derived by matching strZoku3 to class names, and the last match wins. Without a
        ' match the stored intRoom stays, and a value beyond gintClass resets both fields to
        ' empty/0. The combo is disabled while it is filled.
        If gintClass > 0 Then
            Combo1.Enabled = False
            Combo1.Items.Add("担任なし")
            For ii = 1 To gintClass
                Combo1.Items.Insert(ii, VB.Trim(Class_Renamed(ii).strName))
                If VB.Trim(Teach(tNO).strZoku3) = VB.Trim(Class_Renamed(ii).strName) Then
                    Teach(tNO).intRoom = ii
                End If
            Next ii
            If Teach(tNO).intRoom > gintClass Then
                Teach(tNO).intRoom = 0
                Teach(tNO).strZoku3 = ""
            End If
            Combo1.SelectedIndex = Teach(tNO).intRoom
            Combo1.Enabled = True
        Else
            ' With no classes there is a single placeholder item and the combo stays disabled.
            Combo1.Items.Add("＊")
            Combo1.Enabled = False
        End If
        Call sComb2Set(Combo2, Teach(tNO).strZoku1)
        ' TenaFLG from 1 to 6 checks the matching button and raises Option2_CheckedChanged. A
        ' value of 0 leaves all of them unchecked.
        If TenaFLG > 0 Then Option2(TenaFLG).Checked = True
        ' The field is compared exactly, without the Trim applied to the other fields.
        If Teach(tNO).strZoku5 = "非常勤" Then
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optRENZOK = 1 Then
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).opt1JKN = 1 Then
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' The sign of optNJKN is the on/off state and its absolute value is the count shown in
        ' Text1JKN. A value of 0 is rewritten in the record as −1, so it shows unchecked with "1".
        ' A value of −3 shows unchecked with "3".
        If Teach(tNO).optNJKN = 0 Then Teach(tNO).optNJKN = -1
        If Teach(tNO).optNJKN >= 1 Then
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optONAJ >= 1 Then
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        Text1JKN.Text = VB.Trim(CStr(System.Math.Abs(Teach(tNO).optNJKN)))

        ' The pictures are drawn only after all teacher state above is loaded.
        Call Picture2_Paint(_Picture2_41)
        Call Picture2_Paint(_Picture2_1)
        Call Picture1_Paint(Picture1)

        ' A guide appears while MESfrmTeachS is 0. The branch for a teacher named "新規" leaves the
        ' flag at 0, so that message returns on every load, while the other two branches set it to
        ' 1 and show only once.
        If MESfrmTeachS = 0 Then
            If VB.Trim(Teach(tNO).strName) = "新規" Then
                gstrGuideMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして先生禁制を設定／解除できます。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
            Else
                If JyuFLG = 1 Then
                    gstrGuideMES(1) = "個別のオプションは全体オプションより優先され、オプション変更以降の操作に対して有効です"
                    frmAutoReport.Visible = True
                    gintGuideFLG = 1
                    gintGuideNum = 0
                    MESfrmTeachS = 1
                Else
                    gstrGuideMES(1) = "[複写]ボタンで先生禁制の設定を記憶して、べつの先生に貼り付けて設定できます。" & vbCr & vbCr & "先生禁制はこの時限の授業の配置を制限します"
                    gintGuideFLG = 1
                    frmAutoReport.Visible = True
                    gintGuideNum = 0
                    MESfrmTeachS = 1
                End If
            End If
        End If
        ' This marks load as finished, only after every control has been filled.
        sFin = True
    End Sub
End Class
