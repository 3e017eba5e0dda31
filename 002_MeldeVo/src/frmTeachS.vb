' Shows one teacher's details in an MDI child window: the name and attribute fields, option check
' boxes, a day-by-hour timetable drawn into Picture1, and a grid of that teacher's entries taken
' from the shared NOKORI table. The teacher index tNO is read back from lblTeach on every repaint,
' so Load, the next and previous buttons and Resize all end in frmTeachS_Paint, which rebuilds the
' controls from the shared Teach array. Two flags packed into Teach(tNO).iLock choose the layout:
' the tens digit (Lockflg) collapses the upper controls, and the units digit (JyuFLG) swaps the
' combo boxes for the entry grid and adds entry text to the timetable. The sFin flag is False
' while the form fills itself, so Resize and column-width events do not repaint or save settings
' during that time. Grid column widths persist through GetSetting and SaveSetting under the TSSIZE
' section.
Imports VB = Microsoft.VisualBasic
Friend Class frmTeachS
  Inherits System.Windows.Forms.Form
#Region "変数宣言"
  ''' <summary>
  ''' Index of the displayed teacher in Teach. Other handlers change it, but each repaint reads it
  ''' again from lblTeach.
  ''' </summary>
  Private tNO As Integer

  Private iMBDown As Integer
  ''' <summary>
  ''' Font size for the timetable text. Load and Resize set it from the box size, and Picture1_Paint
  ''' overwrites it from the cell height.
  ''' </summary>
  Private fonSZ As Single '時間割の大きさ
  ''' <summary>
  ''' Vertical offset of the second text line in a timetable cell, and so also the size used for
  ''' that line.
  ''' </summary>
  Private fonSZW As Single '時間割の大きさ
  ''' <summary>
  ''' 1 when the upper controls are hidden. It is stored as the tens digit of Teach(tNO).iLock.
  ''' </summary>
  Private Lockflg As Integer   '曜日・時限　表示・非表示
  Private DwnFlg As Integer

  ''' <summary>
  ''' Stored as the units digit of Teach(tNO).iLock, so with Lockflg 1 and JyuFLG 1 iLock is 11, and
  ''' 11 Mod 10 gives back 1.
  ''' </summary>
  Private JyuFLG As Integer '授業なし0、授業あり１　フラグ

  ''' <summary>
  ''' pX and pY are the drawn cell width and height. pXX and pYY are the full cell pitch.
  ''' Picture1_Paint sets all four.
  ''' </summary>
  Private pX As Single
  Private pY As Single
  Private pXX As Single
  Private pYY As Single

  ''' <summary>
  ''' Entries for this teacher. Element 0 holds the count in intNum, and elements 1 to 32 hold
  ''' copies, so tNOKORISET stops at 32.
  ''' </summary>
  Private tNOKORI(32) As AIgogo.tblNOKORI

  ''' <summary>
  ''' intSSJJ and sjFlg are reset to 0 when the form loads and when it moves to another teacher.
  ''' </summary>
  Private intSSJJ As Integer
  Private sjFlg As Integer

  ''' <summary>
  ''' False while the form is loading or repainting. Resize and ColumnWidthChanged return early
  ''' until it is True.
  ''' </summary>
  Private sFin As Boolean = False

  ''' <summary>
  ''' Point size of the grid font, read from the SIZE settings with a default of 6.
  ''' </summary>
  Private ViewNFont As Integer

#End Region

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    Me.MdiParent = mdi2010
    mdi2010.Show()
  End Sub

  Public Sub frmTeachS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
    ' A label value of 0, or one above gintTeach, means no valid teacher, and then a double-click
    ' closes the form.
    tNO = Val(Me.lblTeach.Text)

    If tNO = 0 Or tNO > gintTeach Then
      Me.Close()
    Else
    End If

  End Sub

  Private Sub frmTeachS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' Saves the grid column widths each time the form closes.
    Call sSaveRegS()
  End Sub

  Private Sub frmTeachS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    ' Row 0 of grdNokori is a caption row, so the row count is one more than the number of
    ' entries.
    grdNokori.ColumnCount = 9
    grdNokori.RowCount = 1 + tNOKORI(0).intNum
    FandS.DGVHead(grdNokori)
    FandS.DGVRowH(grdNokori, 16)

    ' Sets the shared update flag to 1 as soon as a details form loads.
    gintUpdateFlg = 1

    ' Takes the teacher chosen by the caller from gintTNO. Writing it into lblTeach lets later
    ' repaints find the same teacher.
    tNO = gintTNO

    Me.lblTeach.Text = VB.Str(tNO)
    intSSJJ = 0
    sjFlg = 0
    iMBDown = 0

    '色かえる
    If gintTColorFlg > 0 Then
      Me._txtName_0.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
      Me._txtName_1.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
      Me._txtName_2.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
      If Teach(tNO).lngColor = 0 Then
        Me.Picture3.BackColor = ColorTranslator.FromOle(&H8000000F)
      Else
        Me.Picture3.BackColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
      End If
    Else
      Me._txtName_0.ForeColor = ColorTranslator.FromOle(0)
      Me._txtName_1.ForeColor = ColorTranslator.FromOle(0)
      Me._txtName_2.ForeColor = ColorTranslator.FromOle(0)
      Me.Picture3.BackColor = ColorTranslator.FromOle(&H8000000F)
    End If


    Me._txtName_0.Text = Trim(Teach(tNO).strName)
    Me._txtName_1.Text = Trim(Teach(tNO).strName1)
    Me._txtName_2.Text = Trim(Teach(tNO).strName2)
    ' Only the units digit of iLock is read here. Lockflg keeps its current field value.
    JyuFLG = Teach(tNO).iLock Mod 10


    Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"


    Me._Text1_0.Text = Trim(Teach(tNO).strZoku4)
    Me._Text1_2.Text = Trim(Teach(tNO).strZoku2)
    Me._Text1_3.Text = Trim(Teach(tNO).strZoku6)

    ' Limits the font by width and by height. Width 400 with 5 days gives 15*400/20/4.2/5 ≈ 14.29.
    ' Height 300 with 6 hours gives (4500-40)/20/2.5/6 ≈ 14.87, so 14.29 stays and fonSZW is
    ' 15.29.
    fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
    If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
      fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
    End If
    fonSZW = fonSZ + 1

    Me.grdNokori.Visible = False

    ViewNFont = CShort(GetSetting(gconstRegName, "SIZE", "ViewNFont", 6))

    Me.grdNokori.Font = CFontSize(grdNokori.Font, ViewNFont)
    Me.grdNokori.ColumnCount = 9
    Me.grdNokori.RowCount = 1 + tNOKORI(0).intNum
    FandS.DGVHead(grdNokori)
    FandS.DGVRowH(grdNokori, 16)
    Me.grdNokori.Columns(0).Visible = False
    Me.grdNokori.Item(1, 0).Value = "授業ID"
    ' Widths are stored in the settings at 15 times the pixel value, so the default 820 becomes
    ' 820/15 ≈ 55 pixels. sSaveRegS multiplies by 15 again when it saves.
    Me.grdNokori.Columns(1).Width = GetSetting(gconstRegName, "TSSIZE", "COLW01", CStr(820)) / 15
    Me.grdNokori.Item(2, 0).Value = "種別"
    Me.grdNokori.Columns(2).Width = GetSetting(gconstRegName, "TSSIZE", "COLW02", CStr(380)) / 15
    Me.grdNokori.Item(3, 0).Value = "連単"
    Me.grdNokori.Columns(3).Width = GetSetting(gconstRegName, "TSSIZE", "COLW03", CStr(380)) / 15
    Me.grdNokori.Item(4, 0).Value = "クラス"
    Me.grdNokori.Columns(4).Width = GetSetting(gconstRegName, "TSSIZE", "COLW04", CStr(780)) / 15
    Me.grdNokori.Item(5, 0).Value = "教室"
    Me.grdNokori.Columns(5).Width = GetSetting(gconstRegName, "TSSIZE", "COLW05", CStr(660)) / 15
    Me.grdNokori.Item(6, 0).Value = "科目"
    Me.grdNokori.Columns(6).Width = GetSetting(gconstRegName, "TSSIZE", "COLW06", CStr(780)) / 15
    Me.grdNokori.Item(7, 0).Value = "先生"
    ' Columns 0, 7 and 8 are filled or captioned but hidden. Column 0 holds the row number that
    ' grdNOKORISET writes.
    Me.grdNokori.Columns(7).Visible = False

    Me.grdNokori.Item(8, 0).Value = ""
    Me.grdNokori.Columns(8).Visible = False
    Me.ToolTip1.SetToolTip(grdNokori, "")

    ' The entry view is only available when some entries exist. With none, JyuFLG is forced to 0,
    ' so the grid is never shown.
    If gintJyugyo > 0 Or gintSJyugyo > 0 Then
      Me.Command2.Enabled = True
    Else
      Me.Command2.Enabled = False
      JyuFLG = 0
    End If
    ' A positive optMAX means a teacher-specific limit. Otherwise the box shows the absolute value
    ' of the global gintOPTMAX, and the check box is cleared.
    If Teach(tNO).optMAX > 0 Then
      Me.CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
      Me.TextDAY.Text = Trim(VB.Str(Teach(tNO).optMAX))
    Else
      Me.CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
      Me.TextDAY.Text = Trim(Str(Math.Abs(gintOPTMAX)))
    End If

    If JyuFLG = 1 Then
      Me.Command2.Text = "設定へ"
      Me.grdNokori.Visible = True
      Me.Combo1.Visible = False
      Me.Combo2.Visible = False
      grdNOKORISET()
    Else
      Me.grdNokori.Visible = False
      Me.Combo1.Visible = True
      Me.Combo2.Visible = True
      Me.Command2.Text = "手直しへ"
    End If

    ' Lockflg keeps whatever value it held before Load. The collapsed branch hides the upper
    ' controls and the grid.
    If Lockflg = 1 Then
      Me.comMODE.Text = "全て表示"
      Me._txtName_0.Visible = False
      Me._txtName_1.Visible = False
      Me._txtName_2.Visible = False
      Me.TextDAY.Visible = False
      Me.Combo1.Visible = False
      Me.Combo2.Visible = False

      Me._Text1_0.Visible = False
      Me._Text1_2.Visible = False

      Me._Check1_0.Visible = False
      Me._Check1_1.Visible = False
      Me.CheckJIKAN.Visible = False
      Me.CheckNJKN.Visible = False
      Me.CheckONAJ.Visible = False

      Me.grdNokori.Visible = False

      Me._Label1_0.Visible = False
      Me._Label1_1.Visible = False
      Me._Label1_2.Visible = False
      Me._Label1_3.Visible = False
      Me._Label1_4.Visible = False
      Me._Label1_5.Visible = False
      Me._Label2_2.Visible = False
    Else
      Me.comMODE.Text = "上部を隠す"
      Me._txtName_0.Visible = True
      Me._txtName_1.Visible = True
      Me._txtName_2.Visible = True
      Me.TextDAY.Visible = True

      Me.CheckJIKAN.Visible = True
      Me.CheckNJKN.Visible = True
      Me.CheckONAJ.Visible = True

      Me._Text1_0.Visible = True
      Me._Text1_2.Visible = True

      Me._Check1_0.Visible = True
      Me._Check1_1.Visible = True

      Me._Label1_0.Visible = True
      Me._Label1_1.Visible = True
      Me._Label1_2.Visible = True
      Me._Label1_3.Visible = True
      Me._Label1_4.Visible = True
      Me._Label1_5.Visible = True
      Me._Label2_2.Visible = True
    End If


    ' Item 0 is the placeholder entry, and class i sits at item i. intRoom is set to the class
    ' whose name matches strZoku3, so a match with class 4 selects item 4.
    If gintClass > 0 Then
      Me.Combo1.Items.Add("担任なし")
      For i As Integer = 1 To gintClass
        Me.Combo1.Items.Insert(i, Trim(Class_Renamed(i).strName))
        If Trim(Teach(tNO).strZoku3) = Trim(Class_Renamed(i).strName) Then
          Teach(tNO).intRoom = i
        End If
      Next i
      ' If no class matches, intRoom keeps its earlier value. An index beyond the class list is
      ' reset to 0, and the stored class name is cleared.
      If Teach(tNO).intRoom > gintClass Then
        Teach(tNO).intRoom = 0
        Teach(tNO).strZoku3 = ""
      End If
      Me.Combo1.SelectedIndex = Teach(tNO).intRoom
    Else
      Me.Combo1.Items.Add("＊")
    End If

    Call MainAndSub.sComb2Set(Combo2, Teach(tNO).strZoku1)

    If Teach(tNO).strZoku5 = "非常勤" Then
      Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
    Else
      Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
    End If

    If Teach(tNO).optRENZOK = 1 Then
      Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
    Else
      Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
    End If

    If Teach(tNO).opt1JKN = 1 Then
      Me._Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
    Else
      Me._Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
    End If

    ' A stored 0 becomes -1, so the sign carries the check state: 1 or more is checked, and a
    ' negative value is unchecked. The text box shows the absolute value, so -3 shows 3.
    If Teach(tNO).optNJKN = 0 Then
      Teach(tNO).optNJKN = -1
    End If

    If Teach(tNO).optNJKN >= 1 Then
      Me.CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
    Else
      Me.CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
    End If

    If Teach(tNO).optONAJ >= 1 Then
      Me.CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
    Else
      Me.CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
    End If

    Me.Text1JKN.Text = Trim(CStr(Math.Abs(Teach(tNO).optNJKN)))

    ' sFin is set before OnResize so that the Resize handler does not return early and does the
    ' first full repaint.
    sFin = True
    Call OnResize(New System.EventArgs)

  End Sub

  ''' <summary>
  ''' Rebuilds every control from Teach(tNO) and redraws the timetable pictures. Errors are ignored
  ''' through the whole update, and the sender argument is replaced by Me.
  ''' </summary>
  Public Sub frmTeachS_Paint(ByVal eventSender As System.Object)
    eventSender = Me

    Dim set1 As Integer
    Dim set2 As Integer
    Dim set3 As Integer
    Dim set4 As Integer

    sFin = False

    On Error Resume Next
    ' The layout is suspended so that the many visibility changes apply in one pass when
    ' ResumeLayout runs at the end.
    Me.SuspendLayout()

    ' Reading tNO again from the label makes the next and previous buttons and the Resize handler
    ' show whichever teacher the label names.
    tNO = Val(Me.lblTeach.Text)

    If tNO = 0 Or tNO > gintTeach Then

    Else
      '色かえる
      If gintTColorFlg > 0 Then
        Me._txtName_0.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
        Me._txtName_1.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
        Me._txtName_2.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
        If Teach(tNO).lngColor = 0 Then
          Me.Picture3.BackColor = ColorTranslator.FromOle(&H8000000F)
        Else
          Me.Picture3.BackColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
        End If
      Else
        Me._txtName_0.ForeColor = ColorTranslator.FromOle(0)
        Me._txtName_1.ForeColor = ColorTranslator.FromOle(0)
        Me._txtName_2.ForeColor = ColorTranslator.FromOle(0)
        Me.Picture3.BackColor = ColorTranslator.FromOle(&H8000000F)
      End If

      Me._txtName_0.Text = Trim(Teach(tNO).strName)
      Me._txtName_1.Text = Trim(Teach(tNO).strName1)
      Me._txtName_2.Text = Trim(Teach(tNO).strName2)
      JyuFLG = Teach(tNO).iLock Mod 10


      If tNO = 0 Then
        Me.Text = "先生の詳細（ 未設定 )"
      Else
        ' fTJcheck fills set1 through its arguments. That value is appended to the caption with an
        ' "h" suffix.
        Call fTJcheck(tNO, set2, set3, set1)
        Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & " " & Trim(Str(set1)) & "h)"
      End If

      Me._Text1_0.Text = Trim(Teach(tNO).strZoku4)
      Me._Text1_2.Text = Trim(Teach(tNO).strZoku2)
      Me._Text1_3.Text = Trim(Teach(tNO).strZoku6)

      Me.Text1JKN.Text = Trim(CStr(Math.Abs(Teach(tNO).optNJKN)))

      If gintJyugyo > 0 Or gintSJyugyo > 0 Then
        Me.Command2.Enabled = True
      Else
        Me.Command2.Enabled = False
      End If

      ' On this path the check box is read-only, and its state follows optMAX alone.
      Me.CheckJIKAN.Enabled = False

      If Teach(tNO).optMAX > 0 Then
        Me.CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TextDAY.Text = Trim(Str(Teach(tNO).optMAX))
      Else
        Me.CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.TextDAY.Text = Trim(Str(Math.Abs(gintOPTMAX)))
      End If

      If JyuFLG = 1 Then
        Me.Command2.Text = "設定へ"
        Me.grdNokori.Visible = True
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        grdNOKORISET()
      Else
        Me.grdNokori.Visible = False
        Me.Combo1.Visible = True
        Me.Combo2.Visible = True
        Me.Command2.Text = "手直しへ"
      End If

      ' This repaint also hides or shows Text1JKN, _Text1_3, _Check1_2 and labels 6 and 7, which
      ' Load and comMODE_Click do not change.
      If Lockflg = 1 Then
        Me.comMODE.Text = "全て表示"
        Me._txtName_0.Visible = False
        Me._txtName_1.Visible = False
        Me._txtName_2.Visible = False
        Me.TextDAY.Visible = False
        Me.CheckJIKAN.Visible = False
        Me.CheckNJKN.Visible = False
        Me.CheckONAJ.Visible = False
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False

        Me._Text1_0.Visible = False
        Me._Text1_2.Visible = False
        Me._Text1_3.Visible = False

        Me._Check1_0.Visible = False
        Me._Check1_1.Visible = False
        Me._Check1_2.Visible = False

        Me.grdNokori.Visible = False

        Me._Label1_0.Visible = False
        Me._Label1_1.Visible = False
        Me._Label1_2.Visible = False
        Me._Label1_3.Visible = False
        Me._Label1_4.Visible = False
        Me._Label1_5.Visible = False
        Me._Label1_6.Visible = False
        Me._Label1_7.Visible = False
        Me._Label2_2.Visible = False

        Me.Text1JKN.Visible = False
      Else
        Me.comMODE.Text = "上部を隠す"
        Me._txtName_0.Visible = True
        Me._txtName_1.Visible = True
        Me._txtName_2.Visible = True
        Me.TextDAY.Visible = True

        Me.CheckJIKAN.Visible = True
        Me.CheckNJKN.Visible = True
        Me.CheckONAJ.Visible = True

        Me._Text1_0.Visible = True
        Me._Text1_2.Visible = True
        Me._Text1_3.Visible = True
        Me._Check1_0.Visible = True
        Me._Check1_1.Visible = True
        Me._Check1_2.Visible = True

        Me._Label1_0.Visible = True
        Me._Label1_1.Visible = True
        Me._Label1_2.Visible = True
        Me._Label1_3.Visible = True
        Me._Label1_4.Visible = True
        Me._Label1_5.Visible = True
        Me._Label1_6.Visible = True
        Me._Label1_7.Visible = True
        Me._Label2_2.Visible = True

        Me.Text1JKN.Visible = True

      End If

      If gintClass > 0 Then
        ' The list is cleared and rebuilt on every repaint, so moving between teachers does not
        ' pile up duplicate classes.
        Me.Combo1.Items.Clear()
        Me.Combo1.Items.Insert(0, "担任なし")
        For set4 = 1 To gintClass
          Me.Combo1.Items.Insert(set4, Trim(Class_Renamed(set4).strName))
          If Trim(Teach(tNO).strZoku3) = Trim(Class_Renamed(set4).strName) Then
            Teach(tNO).intRoom = set4
          End If
        Next set4
        If Teach(tNO).intRoom > gintClass Then
          Teach(tNO).intRoom = 0
        End If
        Me.Combo1.SelectedIndex = Teach(tNO).intRoom
      Else
        Me.Combo1.Items.Clear()
        Me.Combo1.Items.Add("＊")
      End If

      If Teach(tNO).strZoku5 = "非常勤" Then
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
      Else
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      If Teach(tNO).optRENZOK = 1 Then
        Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
      Else
        Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      If Teach(tNO).opt1JKN = 1 Then
        Me._Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
      Else
        Me._Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If


      If Teach(tNO).optNJKN >= 1 Then
        Me.CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
      Else
        Me.CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      If Teach(tNO).optONAJ >= 1 Then
        Me.CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
      Else
        Me.CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      Call MainAndSub.sComb2Set(Combo2, Teach(tNO).strZoku1)
      ' Clears any error left over from the control updates before drawing starts.
      Err.Clear()

      ' These values are overwritten at once by Picture1_Paint, which sizes the font from the cell
      ' height.
      fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
      If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
        fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
      End If
      fonSZW = fonSZ + 1

      ' Draws the timetable, then the two other picture boxes, passing PicY and PicJ.
      Call Picture1_Paint()
      Call PictY_Paint(PicY)
      Call PictJ_Paint(PicJ)

      Err.Clear()

      On Error GoTo 0

    End If
    Me.ResumeLayout()
    sFin = True

  End Sub

  ''' <summary>
  ''' Draws one cell per day (column) and hour (row) in Picture1's image. Each cell is filled with a
  ''' colour from ClsO, chosen by the teacher's slot option. In entry mode it also writes two lines
  ''' of entry text in the cell.
  ''' </summary>
  Public Sub Picture1_Paint()

    ' The cells keep a gap. With a width of 500 and 5 days, pXX is 100 and pX is 96. With a height
    ' of 300 and 6 hours, pYY is 50, pY is 46, fonSZW is 23, and fonSZ is 46/2/1.333 ≈ 17.25.
    pX = Picture1.Width / gintDay * (0.96)
    pXX = Picture1.Width / gintDay
    pY = (Picture1.Height / gintHour) * (0.92)
    pYY = Picture1.Height / gintHour
    fonSZ = (pY / 2) / 1.333F
    fonSZW = (pY / 2)

    Call FandS.ClsP(Picture1)

    Dim ii As Short
    Dim i As Short
    Dim J As Short
    Dim P As Single
    Dim PP As Single
    Dim OP As Integer
    Dim Oji As String

    ' The Graphics object draws straight onto the picture's Image, and it is disposed after the
    ' loops.
    Dim pic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
    pic.InterpolationMode = Drawing2D.InterpolationMode.Low

    Dim ocM As Integer

    Picture1.Font = FandS.CFontSize(Picture1.Font, fonSZ)

    For i = 1 To gintDay
      For ii = 1 To gintHour
        ' The slot option value is used as the ClsO index. Values 90 and 99 are remapped to 41 and
        ' 49 before the lookup.
        J = CShort(Teach(tNO).iOPT.iNM(i, ii))
        Select Case J
          Case 90
            J = 41
          Case 99
            J = 49
        End Select
        ' In entry mode, the first intHOPT value of the slot overrides the colour. Values 0 to 3
        ' keep the option colour, other listed values choose fixed indexes, and unlisted values
        ' keep J.
        If Me.JyuFLG = 1 Then
          Select Case InTeach2(tNO).DDHH(i, ii).intHOPT(1)
            Case 0, 1, 2, 3
            Case 10
              J = 2
            Case 11, 12, 13
              J = 58
            Case 20
              J = 6
            Case 21, 22, 23
              J = 62
            Case 30
              J = 3
            Case 31, 32, 33
              J = 59
            Case 40
              J = 4
            Case 41, 42, 43
              J = 60
            Case 90
              J = 41
            Case 99
              J = 49
          End Select
        End If
        Call FandS.PRcaMaker(ClsO(J), pic, pXX * (i - 1), pYY * (ii - 1), pX, pY)
        If Me.JyuFLG = 1 Then
          ' An intHOPT value above 29 draws a selection entry: its name on the first line and,
          ' from picPrnSentakuT, the detail on the second. Lower values draw the lesson name and
          ' then the class name from JUGYO.
          If InTeach2(tNO).DDHH(i, ii).intHOPT(1) > 29 Then
            ocM = InTeach(tNO).DDHH(i, ii).intNum(1)
            Oji = Trim(Sentaku(ocM).strName)
            P = pXX * (i - 1)
            PP = pYY * (ii - 1)
            Call FandS.PSTRMaker(P, PP, Picture1.Font, Picture1.ForeColor, pic, Oji)
            P = pXX * (i - 1)
            ' The second line starts fonSZW below the top of the cell, which is half the drawn
            ' cell height.
            PP = pYY * (ii - 1) + (fonSZW)
            Call picPrnSentakuT(Picture1, ocM, InTeach2(tNO).DDHH(i, ii).intJnum(1), 4, tNO, P, PP, pic)
          Else
            OP = InTeach(tNO).DDHH(i, ii).intNum(1)
            P = pXX * (i - 1)
            PP = pYY * (ii - 1)
            Oji = Trim(Lesson(JUGYO(OP).CRLT.intL).strName)
            ' Lesson and class text use their own OLE colours only when the matching colour flag
            ' is set. Otherwise they are black.
            If gintLColorFlg = 0 Then
              Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Else
              Picture1.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(OP).CRLT.intL).lngColor)
            End If
            Call FandS.PSTRMaker(P, PP, Picture1.Font, Picture1.ForeColor, pic, Oji)

            P = pXX * (i - 1)
            PP = pYY * (ii - 1) + (fonSZW)
            Oji = Trim(Class_Renamed(JUGYO(OP).CRLT.intC).strName)
            If gintCColorFlg = 0 Then
              Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Else
              Picture1.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(OP).CRLT.intC).lngColor)
            End If
            Call FandS.PSTRMaker(P, PP, Picture1.Font, Picture1.ForeColor, pic, Oji)
          End If
          ' Resets to black after each cell, so a colour set for one entry does not carry into the
          ' next cell.
          Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If

      Next ii
    Next i

    pic.Dispose()

  End Sub

  ''' <summary>
  ''' Fills the whole client area of a picture box with the ClsO colour whose index is in the
  ''' control's Tag.
  ''' </summary>
  Private Sub Picture2_Paint(ByVal eventSender As System.Object)
    Dim i As Integer

    i = eventSender.Tag
    FandS.ClsP(eventSender)

    Dim pic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(eventSender.Image)
    Call FandS.PRcaMaker(ClsO(i), pic, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
    pic.Dispose()

  End Sub

  ''' <summary>
  ''' Switches between the collapsed and full layouts and stores the choice in the tens digit of
  ''' iLock, keeping JyuFLG as the units digit. It then repaints, which also applies the extra
  ''' visibility settings.
  ''' </summary>
  Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click

    If Lockflg = 0 Then

      Lockflg = 1
      Teach(tNO).iLock = (Lockflg * 10) + JyuFLG

      Me.comMODE.Text = "全て表示"
      Me._txtName_0.Visible = False
      Me._txtName_1.Visible = False
      Me._txtName_2.Visible = False
      Me.TextDAY.Visible = False

      Me.CheckJIKAN.Visible = False
      Me.CheckNJKN.Visible = False
      Me.CheckONAJ.Visible = False
      Me._Check1_0.Visible = False
      Me._Check1_1.Visible = False

      Me.Combo1.Visible = False
      Me.Combo2.Visible = False

      Me._Text1_0.Visible = False
      Me._Text1_2.Visible = False

      Me.grdNokori.Visible = False

      Me._Label1_0.Visible = False
      Me._Label1_1.Visible = False
      Me._Label1_2.Visible = False
      Me._Label1_3.Visible = False
      Me._Label1_4.Visible = False
      Me._Label1_5.Visible = False
      Me._Label2_2.Visible = False
    Else
      Lockflg = 0
      Teach(tNO).iLock = (Lockflg * 10) + JyuFLG
      Me.comMODE.Text = "上部を隠す"
      Me._txtName_0.Visible = True
      Me._txtName_1.Visible = True
      Me._txtName_2.Visible = True
      Me.TextDAY.Visible = True

      Me.CheckJIKAN.Visible = True
      Me.CheckNJKN.Visible = True
      Me.CheckONAJ.Visible = True
      Me._Check1_0.Visible = True
      Me._Check1_1.Visible = True


      Me.Combo1.Visible = True
      Me.Combo2.Visible = True

      Me._Text1_0.Visible = True
      Me._Text1_2.Visible = True

      ' When expanding in entry mode, the combo boxes just shown are hidden again, and the grid is
      ' refilled in their place.
      If JyuFLG = 0 Then
        Me.Combo1.Visible = True
        Me.Combo2.Visible = True
      Else
        Me.grdNokori.Visible = True
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        grdNOKORISET()
      End If
      Me._Label1_0.Visible = True
      Me._Label1_1.Visible = True
      Me._Label1_2.Visible = True
      Me._Label1_3.Visible = True
      Me._Label1_4.Visible = True
      Me._Label1_5.Visible = True
      Me._Label2_2.Visible = True
    End If
    Call frmTeachS_Paint(Me)
  End Sub

  Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

    On Error Resume Next
    Me.Close()

  End Sub

  ''' <summary>
  ''' Switches between the settings view (the combo boxes) and the entry view (the grid) and stores
  ''' the mode in iLock. In the collapsed layout, only the timetable changes.
  ''' </summary>
  Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

    If JyuFLG = 0 Then
      Me.Command2.Text = "設定へ"
      JyuFLG = 1
      Teach(tNO).iLock = (Lockflg * 10) + JyuFLG
      If Lockflg = 0 Then
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        Me.grdNokori.Visible = True
        Call grdNOKORISET()
      End If

      Call Picture1_Paint()

    Else
      Me.Command2.Text = "手直しへ"
      JyuFLG = 0

      Teach(tNO).iLock = (Lockflg * 10) + JyuFLG
      If Lockflg = 1 Then

      Else
        Me.Combo1.Visible = True
        Me.Combo2.Visible = True
      End If

      Me.grdNokori.Visible = False
      Call Picture1_Paint()
    End If


  End Sub

  ''' <summary>
  ''' Moves to the next teacher and wraps from gintTeach back to 1. If another open details form
  ''' already shows that teacher, that form is raised and this one closes.
  ''' </summary>
  Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

    On Error Resume Next

    tNO = tNO + 1
    intSSJJ = 0
    sjFlg = 0

    If tNO > gintTeach Then
      tNO = 1
    End If


    ' The MDI children are handled late-bound as Object, so the Name and LblTeach lookups are
    ' resolved at run time.
    For Each frm As Object In mdi2010.MdiChildren
      If frm.Name = "frmTeachS" Then
        If frm IsNot Me AndAlso Val(frm.LblTeach.Text) = tNO Then
          frm.Show()
          frm.WindowState = System.Windows.Forms.FormWindowState.Normal
          frm.BringToFront()
          Me.Close()
          Exit Sub
        End If
      End If
    Next frm

    ' The label must be updated before the repaint, because frmTeachS_Paint takes tNO from it.
    Me.lblTeach.Text = VB.Str(tNO)

    Err.Clear()
    ' Keeping sFin False during the repaint stops Resize and column-width events from painting
    ' again or saving widths.
    sFin = False
    Call frmTeachS_Paint(Me)
    sFin = True

  End Sub

  ''' <summary>
  ''' Moves to the previous teacher and wraps from 1 to gintTeach. The old teacher's iLock is copied
  ''' to the new one so the same layout and mode carry over.
  ''' </summary>
  Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click

    Dim JJJ As Integer

    JJJ = Teach(tNO).iLock

    tNO = tNO - 1
    intSSJJ = 0
    sjFlg = 0

    If tNO <= 0 Then
      tNO = gintTeach
    End If

    On Error Resume Next

    Teach(tNO).iLock = JJJ

    For Each frm As Object In mdi2010.MdiChildren
      If frm.Name = "frmTeachS" Then
        If frm IsNot Me AndAlso Val(frm.LblTeach.Text) = tNO Then
          frm.Show()
          frm.WindowState = System.Windows.Forms.FormWindowState.Normal
          frm.BringToFront()
          Me.Close()
          Exit Sub
        End If
      End If
    Next frm

    Me.lblTeach.Text = VB.Str(tNO)
    sFin = False
    Call frmTeachS_Paint(Me)
    sFin = True
  End Sub

  Private Sub frmTeachS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

    ' This skips Resize events raised during loading and repaints. It also skips the event while
    ' the form is minimized or disabled, when the picture size gives no usable cell size.
    If sFin = False Then Exit Sub
    If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Or Me.Enabled = False Then Exit Sub
    fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
    If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
      fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
    End If
    fonSZW = fonSZ + 1

    Call frmTeachS_Paint(Me)

  End Sub

  ''' <summary>
  ''' Writes the column widths at 15 times their pixel size, the inverse of the divide by 15 used
  ''' when loading. A 55-pixel column is saved as 825.
  ''' </summary>
  Private Sub sSaveRegS()
    SaveSetting(gconstRegName, "TSSIZE", "COLW01", CStr(grdNokori.Columns(1).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW02", CStr(grdNokori.Columns(2).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW03", CStr(grdNokori.Columns(3).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW04", CStr(grdNokori.Columns(4).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW05", CStr(grdNokori.Columns(5).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW06", CStr(grdNokori.Columns(6).Width * 15))
    SaveSetting(gconstRegName, "TSSIZE", "COLW07", CStr(grdNokori.Columns(7).Width * 15))
  End Sub

  ''' <summary>
  ''' Runs only when gintRENDO is 1. It points the first open class form at class CC and the first
  ''' open room form at room RR, sets their iLock to 11, and repaints them. A value of 0 leaves that
  ''' kind of form alone.
  ''' </summary>
  Private Sub sRendo(ByVal CC As Integer, ByVal LL As Integer, ByVal RR As Integer)
    On Error Resume Next
    Dim flg As Integer
    Dim flg2 As Integer
    If gintRENDO <> 1 Then Exit Sub

    For Each frm As Object In mdi2010.MdiChildren
      If frm.Name = "frmJyugyo" Then
      ElseIf frm.Name = "frmSJyugyo" Then
      ElseIf frm.Name = "frmClassS" Then
        If CC > 0 Then
          ' flg and flg2 let only the first matching form of each kind be updated.
          If flg = 0 Then
            Class_Renamed(CC).iLock = 11
            frm.Show()
            frm.WindowState = 0
            frm.lblClass.Text = Str(CC)
            frmClassS.frmClassS_Paint(frm)
            flg = 1
          End If
        End If
      ElseIf frm.Name = "frmRoomS" Then
        If RR > 0 Then
          If flg2 = 0 Then
            Room(RR).iLock = 11
            frm.Show()
            frm.WindowState = 0
            frm.lblRoom.Text = Str(RR)
            frmRoomS.frmRoomS_Paint(frm)
            flg2 = 1
          End If
        End If
      ElseIf frm.Name = "frmLessonS" Then

      End If
    Next frm

    Err.Clear()
  End Sub

  Private Sub grdNOKORISET()
    ' isRunning blocks re-entry while rows and widths are being set, because width changes raise
    ' ColumnWidthChanged, which saves widths. It is set only after the empty case returns, so an
    ' empty list never leaves it stuck.
    Static isRunning As Boolean
    If isRunning = True Then Exit Sub

    ' The entry list is rebuilt from NOKORI on every call, so the grid always matches the current
    ' tNO.
    Call tNOKORISET()

    Dim i As Integer
    Dim FirstRow As Integer
    Dim LastRow As Integer

    ' Converts the font's point size to pixels (× 1.333), adds half again, and scales by the
    ' system font ratio. A 9-point font with a ratio of 1 gives rows about 18 pixels high.
    FandS.DGVRowH(grdNokori, CInt(grdNokori.Font.SizeInPoints * 1.333F * 1.5F / GSngSysFntHRatio))

    ' With no entries, only the caption row is kept, and the widths are left unchanged.
    If tNOKORI(0).intNum = 0 Then
      Me.grdNokori.RowCount = 1
      Exit Sub
    End If

    isRunning = True

    Me.grdNokori.RowCount = 1 + tNOKORI(0).intNum


    FirstRow = grdNokori.FirstDisplayedScrollingRowIndex
    LastRow = grdNokori.FirstDisplayedScrollingRowIndex + 0.666F - 1 '1開始だから-1で0開始
    If LastRow >= grdNokori.RowCount Then LastRow = grdNokori.RowCount - 1

    ' Data rows start at 1 because row 0 holds the captions. Kind 0 reads its name from JUGYO, and
    ' other kinds read it from Sentaku and are marked in column 2.
    For i = 1 To grdNokori.RowCount - 1
      Me.grdNokori.Item(0, i).Value = Str(i)
      If tNOKORI(i).Ktype = 0 Then
        Me.grdNokori.Item(1, i).Value = Trim(JUGYO(tNOKORI(i).intNum).strName)
      Else
        Me.grdNokori.Item(1, i).Value = Trim(Sentaku(tNOKORI(i).intNum).strName)
      End If
      If tNOKORI(i).Ktype = 0 Then
        Me.grdNokori.Item(2, i).Value = ""
      Else
        Me.grdNokori.Item(2, i).Value = "選択"
      End If
      ' Only entries longer than 1 show a length. The value is converted to full-width digits
      ' followed by a suffix, so 2 shows as "２" plus the suffix.
      If tNOKORI(i).intLEN > 1 Then
        Me.grdNokori.Item(3, i).Value = StrConv(Trim(Str(tNOKORI(i).intLEN)), vbWide, 0) & "連"
      Else
        Me.grdNokori.Item(3, i).Value = ""
      End If
      Me.grdNokori.Item(4, i).Value = Trim(Class_Renamed(tNOKORI(i).intC).strName)
      Me.grdNokori.Item(5, i).Value = Trim(Room(tNOKORI(i).intR).strName)
      Me.grdNokori.Item(6, i).Value = Trim(Lesson(tNOKORI(i).intL).strName)
      Me.grdNokori.Item(7, i).Value = Trim(Teach(tNOKORI(i).intT).strName)

    Next i

    ' Widths are applied again from the settings after filling. Any width change this raises while
    ' the form is showing is saved back by ColumnWidthChanged.
    Me.grdNokori.Columns(1).Width = GetSetting(gconstRegName, "TSSIZE", "COLW01", CStr(820)) / 15
    Me.grdNokori.Columns(2).Width = GetSetting(gconstRegName, "TSSIZE", "COLW02", CStr(380)) / 15
    Me.grdNokori.Columns(3).Width = GetSetting(gconstRegName, "TSSIZE", "COLW03", CStr(380)) / 15
    Me.grdNokori.Columns(4).Width = GetSetting(gconstRegName, "TSSIZE", "COLW04", CStr(780)) / 15
    Me.grdNokori.Columns(5).Width = GetSetting(gconstRegName, "TSSIZE", "COLW05", CStr(660)) / 15
    Me.grdNokori.Columns(6).Width = GetSetting(gconstRegName, "TSSIZE", "COLW06", CStr(780)) / 15

    isRunning = False

  End Sub

  ''' <summary>
  ''' Copies the shared NOKORI entries whose teacher is tNO into tNOKORI. If entries for this
  ''' teacher sit at positions 3, 7 and 12, they become elements 1 to 3 and the count is 3.
  ''' </summary>
  Private Sub tNOKORISET()
    Array.Clear(tNOKORI, 0, tNOKORI.Length)
    ' When the shared table is empty, sJSSETNOKORI is called first to build it.
    If NOKORI(0).intNum = 0 Then

      Call sJSSETNOKORI()

    End If

    Dim i3 As Integer

    Dim i As Integer
    i3 = 0
    For i = 1 To NOKORI(0).intNum
      If tNO = NOKORI(i).intT Then
        i3 = i3 + 1
        tNOKORI(i3) = AIgogo.tblNOKORIClones(NOKORI(i))
      End If
      ' Stops at 32 copies, the last index tNOKORI can hold.
      If i3 = 32 Then Exit For
    Next i
    tNOKORI(0).intNum = i3
  End Sub

  Private Sub grdNokori_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdNokori.ColumnWidthChanged
    ' Saves only changes made while the form is idle. Widths set during loading or repainting are
    ' not written back.
    If sFin = False Then Exit Sub
    sSaveRegS()
  End Sub

  ''' <summary>
  ''' Saves the column widths whenever it is called. It carries no Handles clause.
  ''' </summary>
  Private Sub grdNokori_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    sSaveRegS()
  End Sub

  Private Sub frmTeachS_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Sets the starting size of 409 by 393, divided by the system font ratio. A ratio of 1.25
    ' gives 327 by 314 after conversion to whole pixels.
    Me.Size = New System.Drawing.Size(409 / GSngSysFntHRatio, 393 / GSngSysFntHRatio)
    Call frmTeachS_Paint(Me)
  End Sub

End Class
