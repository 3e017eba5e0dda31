' Displays one class record from the shared Class_Renamed array in an MDI child window, with a
' day-by-hour grid drawn into Picture1's image. Load takes the class number from gintCNO, writes
' it into lblClass, fills the controls and sets sFin. frmClassS_Paint reads the number back from
' lblClass and redraws the form, Picture1, PicY and PicJ, so a change made through lblClass
' reaches every later paint. Two per-form flags, Lockflg and JyuFLG, are packed into the class's
' iLock field and unpacked on every paint. Picture1_Paint computes the cell sizes that
' Picture1_MouseMove needs for hit-testing.
Option Strict Off
Option Explicit On
Friend Class frmClassS
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Current class index, kept in 1..gintClass by the navigation buttons and re-read from
	''' lblClass by frmClassS_Paint.
	''' </summary>
	Dim cNO As Integer
	Dim iMBDown As Integer

	''' <summary>
	''' Both font sizes are recomputed in Load and Resize, but Picture1_Paint overwrites them from
	''' the cell height before each grid draw.
	''' </summary>
	Dim fonSZ As Single
	Dim fonSZW As Single
	
	''' <summary>
	''' Lockflg and JyuFLG are each 0 or 1 and are stored together as iLock = Lockflg * 10 + JyuFLG;
	''' for example, 1 and 0 give 10.
	''' </summary>
	Dim Lockflg As Integer
	Dim DwnFlg As Integer
	Dim JyuFLG As Integer
	
	''' <summary>
	''' Cell sizes set only by Picture1_Paint: pX and pY are the drawn box size, and pXX and pYY are
	''' the column and row pitch. They stay 0 until the first grid paint, which keeps MouseMove from
	''' dividing by them.
	''' </summary>
	Dim pX As Single
	Dim pY As Single
	Dim pXX As Single
	Dim pYY As Single
	
	Dim optGflg As Integer
	
	''' <summary>
	''' Set by MouseMove to the entry number under the pointer (sjFlg 1 means JUGYO, 2 means
	''' Sentaku), and reset to 0 whenever the shown class changes.
	''' </summary>
	Dim intSSJJ As Integer
	Dim sjFlg As Integer
	
    '20060612 SaveﾎﾞﾀﾝON/OFFで文字ズレするのを対策（IFDEFに含まれていなかったのかも
	Dim sFin As Boolean = False
	
	''' <summary>
	''' Copies strZoku3 untrimmed, unlike Load and Paint, which Trim it.
	''' </summary>
	Public Sub Text1UpDate()
		_Text1_0.Text = Class_Renamed(cNO).strZoku3
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' Errors raised while closing are ignored.
		On Error Resume Next
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Toggles JyuFLG between 0 and 1 and re-packs iLock, keeping the Lockflg tens digit. The grid
    ''' repaint then shows or hides cell texts, because those are drawn only when JyuFLG is 1.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        If JyuFLG = 0 Then
            Command2.Text = "設定へ"
            JyuFLG = 1
            Class_Renamed(cNO).iLock = Lockflg * 10 + JyuFLG
            Picture1_Paint(Picture1)
        Else
            Command2.Text = "手直しへ"
            JyuFLG = 0
            Class_Renamed(cNO).iLock = Lockflg * 10 + JyuFLG
            Picture1_Paint(Picture1)
        End If
    End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		
		' The current iLock is kept so that the next class opens with the same two flags.
		Dim PP As Integer
		
		PP = Class_Renamed(cNO).iLock

        cNO = cNO + 1
		intSSJJ = 0
		sjFlg = 0
        ' Wraps past the last class back to 1; for example, with gintClass 8, class 8 goes to 1.
        If cNO > gintClass Then
            cNO = 1
        End If
        Class_Renamed(cNO).iLock = PP

		Dim objFCST As Object
        ' If another frmClassS child already shows the target class (matched through its lblClass
        ' text), that window is restored and brought forward, and this one closes, so no two
        ' windows show the same class.
        For Each objFCST In mdi2010.MdiChildren
            If ("frmClassS" = objFCST.Name) AndAlso objFCST IsNot Me Then
                If (Val(objFCST.lblClass.Text) = cNO) Then
                    objFCST.Show()
					objFCST.WindowState = 0
                    objFCST.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
        Next objFCST
		
		' lblClass must be updated before frmClassS_Paint, which takes cNO from this label.
		lblClass.Text = Str(cNO)
		frmClassS_Paint(Me)
		
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		
		Dim objFCST As Object
        Dim PP As Integer

        ' Mirrors Command4 in the other direction: the flags are carried over, and class 1 wraps
        ' to gintClass.
        PP = Class_Renamed(cNO).iLock


        cNO = cNO - 1
		intSSJJ = 0
		sjFlg = 0
        If (cNO <= 0) Then
            cNO = gintClass
        End If
        ' From here on, errors are ignored, including an out-of-range index into Class_Renamed.
        On Error Resume Next

        Class_Renamed(cNO).iLock = PP

        For Each objFCST In mdi2010.MdiChildren
            If ("frmClassS" = objFCST.Name) AndAlso objFCST IsNot Me Then
                If (Val(objFCST.lblClass.Text) = cNO) Then
                    objFCST.Show()
                    objFCST.WindowState = 0
                    objFCST.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
        Next objFCST
		
		lblClass.Text = Str(cNO)
		frmClassS_Paint(Me)
    End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim i, PP As Integer
		
		' The stored color is replaced by i, and then the name texts and Picture3 are recoloured
		' from it. A stored 0 gives Picture3 the fixed OLE colour &H8000000F rather than 0.
		If i <> Class_Renamed(cNO).lngColor Then
			Class_Renamed(cNO).lngColor = i
		End If
		_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
		_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
		_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
		If Class_Renamed(cNO).lngColor = 0 Then
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		Else
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
		End If
		PP = cNO
		' The frmClassA repaint is requested only when gClassAFLG is 1.
		If gClassAFLG = 1 Then
			frmClassA.frmClassA_Paint(frmClassA)
		End If
	End Sub
	
	''' <summary>
	''' Toggles Lockflg, re-packs iLock keeping JyuFLG, and shows or hides the name, attribute and
	''' label controls above the grid. The button caption names the action that the next click
	''' performs.
	''' </summary>
	Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click
		If Lockflg = 0 Then
			Lockflg = 1
			Class_Renamed(cNO).iLock = Lockflg * 10 + JyuFLG
			comMODE.Text = "全て表示"
			
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			
			Combo2.Visible = False
			_Text1_0.Visible = False
			_Text1_2.Visible = False
			
			Frame1.Visible = False
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False '20040226
			_Label1_4.Visible = False
			_Label1_5.Visible = False
			Picture1_Paint(Picture1)
		Else 
			Lockflg = 0
			Class_Renamed(cNO).iLock = Lockflg * 10 + JyuFLG
			comMODE.Text = "上部を隠す"
			
			
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			
			Combo2.Visible = True
			_Text1_0.Visible = True
			_Text1_2.Visible = True
			
			Frame1.Visible = True
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
			Picture1_Paint(Picture1)
		End If
		' Full repaint so that the rest of the form reflects the new iLock, since frmClassS_Paint
		' re-derives both flags from it.
		frmClassS_Paint(Me)
	End Sub
	
    Sub frmClassS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        cNO = Val(lblClass.Text)  'CNT）のクラス番号を取得
        ' A label value of 0 or above gintClass makes the window close itself.
        If (cNO) = 0 Or cNO > gintClass Then '定義されたクラス数より大きい場合/定員数オーバー=歯抜け→消去モード
            Close() 'このフォームを閉じる
        End If
    End Sub
	
    Private Sub frmClassS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended while the controls are filled and resumed just before sFin is set.
        Me.SuspendLayout()
        gintUpdateFlg = 1

        cNO = gintCNO

        ' Only the upper bound is clamped; a gintCNO of 0 or less is not raised.
        If cNO > gintClass Then
            cNO = gintClass
        End If
        intSSJJ = 0
        sjFlg = 0

        iMBDown = 0

        lblClass.Text = Str(cNO)

        ' Per-class colours apply only when gintCColorFlg is positive. Otherwise names are drawn
        ' in black, and Picture3 gets the fixed OLE colour also used when the class colour is 0.
        If gintCColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
            If Class_Renamed(cNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        End If

        _txtName_0.Text = Trim(Class_Renamed(cNO).strName)
        _txtName_1.Text = Trim(Class_Renamed(cNO).strName1)
        _txtName_2.Text = Trim(Class_Renamed(cNO).strName2)

        ' Unpacks iLock; for example, 11 gives Lockflg 1 and JyuFLG 1, and 10 gives 1 and 0.
        Lockflg = Int(Class_Renamed(cNO).iLock / 10)
        JyuFLG = Class_Renamed(cNO).iLock Mod 10
        ' optGflg stays 0 while the option buttons are being set and becomes 1 once the form is
        ' filled.
        optGflg = 0
        PicJ.Height = Picture1.Height
        PicY.Width = Picture1.Width

        Me.Text = "クラスの詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
        _Text1_0.Text = Trim(Class_Renamed(cNO).strZoku3)
        _Text1_2.Text = Trim(Class_Renamed(cNO).strZoku2)
        ' Any school value that does not match falls through to 他. 高専 is 高 at position 4, written
        ' "高" or "高専".
        If Mid(Class_Renamed(cNO).strsCHOOL, 1, 1) = "小" Then
            _OptGaku_0.Checked = True
        ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 2, 1) = "中" Then
            _OptGaku_1.Checked = True
        ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 3, 1) = "高" Then
            _OptGaku_2.Checked = True
        ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 4, 1) = "高" Then
            _OptGaku_3.Checked = True
        ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 5, 1) = "大" Then
            _OptGaku_4.Checked = True
        ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 6, 1) = "他" Then
            _OptGaku_5.Checked = True
        Else
            _OptGaku_5.Checked = True
        End If

        ' Starting font size, taken as the smaller of a width-based and a height-based value. For
        ' example, with width 300, 5 days, height 200 and 6 hours: 225/4.2/5 = 10.71 versus
        ' 148/2.5/6 = 9.87, so fonSZ becomes 9.87 and fonSZW becomes 10.87.
        fonSZ = ((15 * Picture1.Width) / 20) / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
            fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        End If
        fonSZW = fonSZ + 1

        ' The Command2 toggle is available only when gintJyugyo or gintSJyugyo is positive.
        ' Otherwise JyuFLG is forced to 0 here without rewriting iLock.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
            JyuFLG = 0
        End If
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
        Else
            Command2.Text = "手直しへ"
        End If
        If Lockflg = 1 Then
            comMODE.Text = "全て表示"

            _txtName_0.Visible = False
            _txtName_1.Visible = False
            _txtName_2.Visible = False

            Combo2.Visible = False
            _Text1_0.Visible = False
            _Text1_2.Visible = False

            Frame1.Visible = False
            _Label1_0.Visible = False
            _Label1_1.Visible = False
            _Label1_2.Visible = False
            _Label1_3.Visible = False
            _Label1_4.Visible = False
            _Label1_5.Visible = False
        Else
            comMODE.Text = "上部を隠す"

            _txtName_0.Visible = True
            _txtName_1.Visible = True
            _txtName_2.Visible = True

            Combo2.Visible = True
            _Text1_0.Visible = True
            _Text1_2.Visible = True

            Frame1.Visible = True
            _Label1_0.Visible = True
            _Label1_1.Visible = True
            _Label1_2.Visible = True
            _Label1_3.Visible = True
            _Label1_4.Visible = True
            _Label1_5.Visible = True
        End If
        optGflg = 1
        ' Combo2 is filled from strZoku1 through sComb2Set after the flags are in place.
        sComb2Set(Combo2, Class_Renamed(cNO).strZoku1)
        Picture1.Enabled = True

        Me.Enabled = True
        Picture3.Height = Me.Height

        frmClassS_Paint(Me)
        Me.ResumeLayout(False)
        ' From here on, Resize reacts and frmClassS_Paint may close the form. Before this point,
        ' an invalid class number leaves the window open.
        sFin = True
    End Sub
	
    ''' <summary>
    ''' Refreshes every control from Class_Renamed for the class number in lblClass. Errors are
    ''' ignored throughout, so a failing step does not stop the steps after it.
    ''' </summary>
    Sub frmClassS_Paint(ByVal eventSender As System.Object)
        On Error Resume Next

        ' lblClass is the source of the class number, so navigation and outside code steer this
        ' form by setting the label.
        cNO = Val(lblClass.Text)  'CNT）のクラス番号を取得
        If (cNO) = 0 Or cNO > gintClass Then '定義されたクラス数より大きい場合/定員数オーバー=歯抜け→消去モード
            If sFin Then Close() 'このフォームを閉じる
        Else
            
            If gintCColorFlg > 0 Then
                _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
                _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
                _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
                If Class_Renamed(cNO).lngColor = 0 Then
                    Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
                Else
                    Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cNO).lngColor)
                End If
            Else
                _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            End If
            
            _txtName_0.Text = Trim(Class_Renamed(cNO).strName)
            _txtName_1.Text = Trim(Class_Renamed(cNO).strName1)
            _txtName_2.Text = Trim(Class_Renamed(cNO).strName2)
            
            Lockflg = Int(Class_Renamed(cNO).iLock / 10)
            JyuFLG = Class_Renamed(cNO).iLock Mod 10
            Me.Text = "クラスの詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
            _Text1_0.Text = Trim(Class_Renamed(cNO).strZoku3)
            _Text1_2.Text = Trim(Class_Renamed(cNO).strZoku2)
            ' optGflg is held at 0 while the school option is re-checked, as in Load.
            optGflg = 0
            If Mid(Class_Renamed(cNO).strsCHOOL, 1, 1) = "小" Then
                _OptGaku_0.Checked = True
            ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 2, 1) = "中" Then
                _OptGaku_1.Checked = True
            ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 3, 1) = "高" Then
                _OptGaku_2.Checked = True
            ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 4, 1) = "高" Then
                _OptGaku_3.Checked = True
            ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 5, 1) = "大" Then
                _OptGaku_4.Checked = True
            ElseIf Mid(Class_Renamed(cNO).strsCHOOL, 6, 1) = "他" Then
                _OptGaku_5.Checked = True
            Else 
                _OptGaku_5.Checked = True
            End If
            optGflg = 1

            If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                Command2.Enabled = True
            Else
                Command2.Enabled = False
                JyuFLG = 0
            End If
            If JyuFLG = 1 Then
                Command2.Text = "設定へ"
            Else
                Command2.Text = "手直しへ"
            End If
            If Lockflg = 1 Then
                comMODE.Text = "全て表示"

                _txtName_0.Visible = False
                _txtName_1.Visible = False
                _txtName_2.Visible = False

                Combo2.Visible = False
                _Text1_0.Visible = False
                _Text1_2.Visible = False

                Frame1.Visible = False
                _Label1_0.Visible = False
                _Label1_1.Visible = False
                _Label1_2.Visible = False
                _Label1_3.Visible = False
                _Label1_4.Visible = False
                _Label1_5.Visible = False
            Else
                comMODE.Text = "上部を隠す"

                _txtName_0.Visible = True
                _txtName_1.Visible = True
                _txtName_2.Visible = True

                Combo2.Visible = True
                _Text1_0.Visible = True
                _Text1_2.Visible = True

                Frame1.Visible = True
                _Label1_0.Visible = True
                _Label1_1.Visible = True
                _Label1_2.Visible = True
                _Label1_3.Visible = True
                _Label1_4.Visible = True
                _Label1_5.Visible = True
            End If

            sComb2Set(Combo2, Class_Renamed(cNO).strZoku1)

            ' Any error left from the steps above is cleared before the three drawing calls. Error
            ' trapping is then switched back on for the rest of the method.
            Err.Clear()
            Picture1_Paint(Picture1)
            CntMake.PictY_Paint(PicY)
            CntMake.PictJ_Paint(PicJ)
            On Error GoTo 0
        End If

    End Sub
	
	Private Sub frmClassS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Ignores resizes that happen before Load has finished, while minimized, or while the form
        ' is disabled.
        If (sFin = False) Then Exit Sub
        If (Me.WindowState = FormWindowState.Minimized) Or Me.Enabled = False Then Exit Sub
        ' Any height of 153 or less is set to 153, because 153 * 15 = 2295 is below 2300.
        If (Me.Height * 15) < 2300 Then Me.Height = 153

        Picture3.Height = Me.Height

        ' Same min-of-two font size as Load, with divisors 4.25 and 2.55 instead of 4.2 and 2.5.
        fonSZ = ((15 * Picture1.Width) / 20) / 4.25 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.55 / gintHour Then
            fonSZ = (15 * Picture1.Height - 40) / 20 / 2.55 / gintHour
        End If
        fonSZW = fonSZ + 1

        frmClassS_Paint(Me)

    End Sub
	
	Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		' Records only that a press happened on the grid.
		DwnFlg = 1
	End Sub
	
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		' Static guard so that a move event raised during the repaint below does not re-enter the
		' handler.
		Static inMouseMove As Boolean
		
		' Also exits until Picture1_Paint has set a nonzero cell pitch.
		If inMouseMove Or pXX = 0 Or pYY = 0 Or pXX = 0 Or pYY = 0 Then Exit Sub

		Dim i, j As Integer
		Dim DDt As String
		Dim CN, NM As Integer
		Dim LS, TC As Integer '20031120
		Dim RM As Integer
		Dim PN As Integer '20051124 選択内容関係

		Dim oldSSJJ, oldSjFlg As Integer
		Dim mstF As Integer

        inMouseMove = True
        ' Converts the pointer position to a 1-based cell; for example, pXX 50 and X 120 give
        ' Int(2.4) + 1 = column 3. Cells past gintDay or gintHour leave with the guard cleared.
        i = Int(X / pXX) + 1 : If i <= 0 Then i = 1
        j = Int(Y / pYY) + 1 : If j <= 0 Then j = 1
        If i> gintDay Or j> gintHour Or i<= 0 Or j <= 0 Then
            inMouseMove = False
            Exit Sub
        End If
        oldSSJJ = intSSJJ
        oldSjFlg = sjFlg
        CN = cNO
        If CN > gintClass Then
            ToolTip1.SetToolTip(Picture1, "") 'ToolTipテキスト 
            intSSJJ = 0
            sjFlg = 0
        Else
            ' When more than one entry shares the cell, the tooltip gets a suffix with the extra
            ' count; for example, intNum(0) = 3 gives "、ほか 2", where Str supplies the space.
            If (InClass(CN).DDHH(i, j).intNum(0) >1) Then DDt = "、ほか" & Str(InClass(CN).DDHH(i, j).intNum(0) - 1) Else DDt = ""
            ' The kind of cell is taken from InClass2, and the entry number from InClass. Kind 0
            ' gives an empty tooltip, any other value below 29 reads a JUGYO entry, and 29 or
            ' above reads a Sentaku entry.
            If InClass2(CN).DDHH(i, j).intHOPT(1) = 0 Then '00
                ToolTip1.SetToolTip(Picture1, "") 'ToolTipテキスト 
            ElseIf InClass2(CN).DDHH(i, j).intHOPT(1) < 29 Then
                NM = InClass(CN).DDHH(i, j).intNum(1)
                intSSJJ = NM
                sjFlg = 1

                CN = JUGYO(NM).CRLT.intC
                RM = JUGYO(NM).CRLT.intR
                LS = JUGYO(NM).CRLT.intL
                TC = JUGYO(NM).CRLT.intT
                PN = 0
                ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(TC).strName) & "、科目:" & Trim(Lesson(LS).strName) & "、教室:" & Trim(Room(RM).strName) & DDt)      'ToolTipテキスト '20060121
            Else 
                NM = InClass(CN).DDHH(i, j).intNum(1)
                intSSJJ = NM
                sjFlg = 2

                ' Starts from the first CRLT row of the Sentaku entry, so that row is used when no
                ' row matches below.
                RM = Sentaku(NM).CRLT(1).intR
                LS = Sentaku(NM).CRLT(1).intL
                TC = Sentaku(NM).CRLT(1).intT
                PN = 0

                ' Picks the first row whose jFlg has "○" at the position given by intKnum(1) and
                ' whose intC equals this class, and takes its room, lesson and teacher.
                For mstF = 1 To Sentaku(NM).intCRLTMAX
                    If Mid(Sentaku(NM).CRLT(mstF).jFlg, InClass(CN).DDHH(i, j).intKnum(1), 1) = "○" And CN = Sentaku(NM).CRLT(mstF).intC Then
                        CN = Sentaku(NM).CRLT(mstF).intC
                        RM = Sentaku(NM).CRLT(mstF).intR
                        LS = Sentaku(NM).CRLT(mstF).intL
                        TC = Sentaku(NM).CRLT(mstF).intT
                        Exit For
                    End If
                Next mstF
                '20051124追加ココマデ

                ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(TC).strName) & "、科目:" & Trim(Sentaku(NM).strName) & "(" & Trim(Lesson(LS).strName) & ")、教室:" & Trim(Room(RM).strName) & DDt)      'ToolTipテキスト 
            End If
        End If

        ' The grid is repainted and refreshed after every move inside the grid.
        Picture1_Paint(Picture1)
        Picture1.Refresh()
        inMouseMove = False
    End Sub

    Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim i, j, jk As Integer
        Dim D As Object
        Dim KNM As String
        Dim X, Y As Single
        Dim SZ As Single = 2
        Dim wX As Single
        Dim wY As Single
        ' The width is split into gintDay cells of 0.9 units and gintDay + 1 gaps of 0.05. For
        ' example, width 600 and 5 days give 600 / (0.3 + 4.5) = 125, so pX = 112.5 and pXX =
        ' 118.75; rows work the same way with gintHour.
        wX = Picture1.ClientSize.Width / ((gintDay + 1) * 0.05! + gintDay * (0.9!))
        wY = Picture1.ClientSize.Height / ((gintHour + 1) * 0.05! + gintHour * (0.9!))
        pX = wX * 0.9! : pXX = wX * 0.95! '15pt用
        pY = wY * 0.795! : pYY = wY * 0.95! '15pt用

        ' Font sizes follow the cell height: fonSZW is half of pY and is used as the second text
        ' line's offset and the count's x inset.
        fonSZ = pY / 2! / 1.333! '20060717
        fonSZW = pY / 2!
        Dim g As Graphics
        ' ClsP is called on Picture1 before a Graphics is taken from its Image. That Graphics is
        ' disposed after the loops and before Refresh.
        Call ClsP(Picture1)
        g = Graphics.FromImage(Me.Picture1.Image)

        Dim J1 As Integer
        Picture1.Font = CFontSize(Picture1.Font, fonSZ)
        ' Columns are days (jk) and rows are hours (j); each cell's left edge is pXX * (jk - 1)
        ' plus a 5% inset, and its top is pYY * (j - 1) plus a 7% inset.
        For jk = 1 To gintDay '-----縦列の繰り返し
            For j = 1 To gintHour '-----横列の繰り返し
                ' The base index into ClsO comes from the class's iOPT table. When JyuFLG is 1,
                ' the cell kind replaces it for the listed values, while 0–3 and any unlisted
                ' value keep the base.
                i = Class_Renamed(cNO).iOPT.iNM(jk, j)

                If JyuFLG = 1 Then
                    Select Case InClass2(cNO).DDHH(jk, j).intHOPT(1)
                        Case 0, 1, 2, 3

                        Case 10
                            i = 2 'Cls, 0 - 63
                        Case 11, 12, 13
                            i = 58 + 0 'Cls, 0 - 63
                        Case 20
                            i = 6 'Cls, 0 - 63
                        Case 21, 22, 23
                            i = 58 + 4 'Cls, 0 - 63
                        Case 30
                            i = 3 'Cls, 0 - 63
                        Case 31, 32, 33
                            i = 58 + 1 'Cls, 0 - 63
                        Case 40
                            i = 4 'Cls, 0 - 63
                        Case 41, 42, 43
                            i = 58 + 2 'Cls, 0 - 63

                        Case 90
                            i = 41 'Cls, 0 - 63
                        Case 99
                            i = 49 'Cls, 0 - 63
                    End Select
                End If

                ' The cell box is drawn for every cell, whatever JyuFLG is; the texts below are
                ' drawn only when JyuFLG is 1.
                PRcaMaker(ClsO(i), g, pXX * (jk - 1) + pXX * 0.05!, pYY * (j - 1) + pYY * 0.07!, pX, pY)

                If JyuFLG = 1 Then
                    ' Kinds above 29 draw the Sentaku name and hand the second line to
                    ' colorSet.picPrnSentakuT. Other kinds draw the lesson name and then the
                    ' teacher name one line lower.
                    If InClass2(cNO).DDHH(jk, j).intHOPT(1) > 29 Then       '選択授業の場合
                        J1 = InClass(cNO).DDHH(jk, j).intNum(1)
                        KNM = Trim(Sentaku(J1).strName)
                        X = pXX * (jk - 1) + pXX * 0.05!
                        Y = pYY * (j - 1) + pYY * 0.07!
                        PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, KNM)

                        X = pXX * (jk - 1) + pXX * 0.05!
                        Y = pYY * (j - 1) + fonSZW + pYY * 0.07!           'ワン行下目に表示

                        colorSet.picPrnSentakuT(Picture1, J1, InClass2(cNO).DDHH(jk, j).intJnum(1), 1, cNO, X, Y, g)
                    Else
                        J1 = InClass(cNO).DDHH(jk, j).intNum(1)
                        X = pXX * (jk - 1) + pXX * 0.05!
                        Y = pYY * (j - 1) + pYY * 0.07!
                        KNM = Trim(Lesson(JUGYO(J1).CRLT.intL).strName)
                        ' Lesson and teacher texts use their own stored colours only when the
                        ' matching global flag is nonzero; otherwise they are drawn in black.
                        If gintLColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(JUGYO(J1).CRLT.intL).lngColor)
                        End If
                        PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, KNM)


                        X = pXX * (jk - 1) + pXX * 0.05!
                        Y = pYY * (j - 1) + fonSZW + pYY * 0.07!           'ワン行下目に表示
                        KNM = Trim(Teach(JUGYO(J1).CRLT.intT).strName)
                        If gintTColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(J1).CRLT.intT).lngColor)
                        End If
                        PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, KNM)
                    End If
                    ' ForeColor goes back to black, so the count and the next cell do not inherit
                    ' a lesson or teacher colour.
                    Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    ' A count above 1 is drawn at 60% size in the cell's top-right corner, padded
                    ' to two characters: 3 gives " 3", and 12 gives "12". The font size is
                    ' restored afterwards.
                    If (InClass(cNO).DDHH(jk, j).intNum(0) >1) Then
                        D = Picture1.Font.SizeInPoints

                        X = pXX * (jk) - fonSZW + pXX * 0.05!
                        Y = pYY * (j - 1) + pYY * 0.07!

                        Picture1.Font = NFontSize(Picture1.Font, D * 0.6)
                        PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, Strings.Right("  " & Str(InClass(cNO).DDHH(jk, j).intNum(0)), 2))
                        Picture1.Font = NFontSize(Picture1.Font, D)
                    End If
                End If
            Next
        Next
        g.Dispose()
        Picture1.Refresh()
    End Sub

    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        ' The control's Tag selects the ClsO entry, and the box is drawn over the whole client
        ' area scaled by 15. The calls on eventSender are late-bound, which Option Strict Off
        ' allows.
        Dim i As Integer = eventSender.Tag
        ClsP(eventSender)
        Dim g As Graphics
        g = Graphics.FromImage(eventSender.Image)
        PRcaMaker(ClsO(i), g, 0, 0, 15 * eventSender.ClientRectangle.Width, 15 * eventSender.ClientRectangle.Height)
        g.Dispose()


    End Sub

    Private Sub frmClassS_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The base 415 × 342 size is divided by GSngSysFntHRatio; for example, a ratio of 1.25
        ' gives 332 × 273.6, which becomes 274 when converted to Integer.
        Me.Size = New System.Drawing.Size(415 / GSngSysFntHRatio, 342 / GSngSysFntHRatio)

        ' Repaints at the new size; because sFin is already set, Resize has also repainted on the
        ' size change.
        frmClassS_Paint(Me)

    End Sub
End Class
