' Sets up the base timetable frame: how many days (1–12) and periods (1–16) there are, their
' labels, the school-type boxes, the lunch-break position, the band option, and a per-cell state
' grid that the user edits by clicking Picture1. Load fills working copies either from stored user
' settings (new mode) or from the shared 定義 globals (other modes). Text2_Leave validates the
' counts, seeds the grid and triggers the preview paints. When the form closes and the user
' confirms, the working copies are written back to the globals and settings, and the base grid is
' pushed into every class, room, lesson, teacher and placed lesson. The next form then opens
' according to 定義.sinkiMODE, and modeFLG carries the chosen exit path from the buttons into
' FormClosing.
Option Strict Off
Option Explicit On
Friend Class frmsinki
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Exit path read by FormClosing. 1 means Load finished and closing must ask first. 0 or 6
	''' apply the settings. 2 or 7 abandon them. Values 2, 6 and 7 match the MsgBox results Cancel,
	''' Yes and No, so the dialog answer can be stored here directly.
	''' </summary>
	Dim modeFLG As Integer
	''' <summary>
	''' Grid row currently edited by the Text3/Text4 overlay boxes; the same index is used for both
	''' GridYoubi and GridJigen.
	''' </summary>
	Dim ActivRow As Integer
	''' <summary>
	''' Day labels: element 0 holds the day count as text, 1..12 hold labels, and 13 and 14 are kept
	''' blank.
	''' </summary>
	Dim pstrDay(14) As String
	''' <summary>
	''' Period labels: element 0 holds the period count as text and 1..16 hold labels.
	''' </summary>
	Dim pstrHour(16) As String
	''' <summary>
	''' Working copy of the base grid, indexed (day, period). Entries (d,0) and (0,p) are markers
	''' set to 1 once Text2_Leave has seeded that day or period. It reaches 定義.gintKihon only on the
	''' apply path in FormClosing.
	''' </summary>
	Dim pintKihon As New 定義.tbl1416(True)
	
	''' <summary>
	''' Holds gintItteFLG while the form is open; Load zeroes the global and FormClosing restores it
	''' from here.
	''' </summary>
	Dim itteBAK As Integer
	''' <summary>
	''' Gates the Text3/Text4 Enter and Leave handlers; Load sets it True before any control can
	''' raise them.
	''' </summary>
	Dim sFin As Boolean = False
	''' <summary>
	''' Day and period counts last accepted by Text2_Leave; Picture1_MouseUp ignores clicks on cells
	''' beyond them.
	''' </summary>
	Dim intworkDay As Integer
	Dim intworkHour As Integer
	
	''' <summary>
	''' Makes the form a child of the main MDI window and ensures that window is shown.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = My.Forms.mdi2019
		mdi2019.Show()
	End Sub
	
	''' <summary>
	''' Builds the HnJUGYO and HnSENTAKU tables from clones of the current JUGYO and Sentaku
	''' entries, stores each count in element 0's intNum, then zeroes gintJyugyo and gintSJyugyo.
	''' The counts must be copied into element 0 before they are reset. Each ReDim to count+1 gives
	''' room for indices 0..count+1, so every 1-based entry fits. It is called only on the exam
	''' path, just before frmTestV opens.
	''' </summary>
	Private Sub sJSswapp()
		Dim i As Integer
		Dim J As Integer
		'登録の反転
		
		ReDim 定義.HnJUGYO(定義.gintJyugyo + 1)
		定義.InitTbJYUGYO(定義.HnJUGYO)
		
		' Entry i is indexed through JUGYO(i), so each mirrored record is a clone rather than the
		' same reference.
		For i = 1 To 定義.gintJyugyo
			定義.HnJUGYO(i) = 定義.tJYUGYOClones(定義.JUGYO(i))
		Next 
		定義.HnJUGYO(0).intNum = 定義.gintJyugyo
		定義.gintJyugyo = 0
		
		'選択の反転
		
		ReDim 定義.HnSENTAKU(定義.gintSJyugyo + 1)
		定義.InitTbGOUDO(定義.HnSENTAKU)
		
		' The same mirroring for the selected-lesson table, using tblGoudoClones.
		For J = 1 To 定義.gintSJyugyo
			定義.HnSENTAKU(J) = 定義.tblGoudoClones(定義.Sentaku(J))
		Next 
		定義.HnSENTAKU(0).intNum = 定義.gintSJyugyo
		定義.gintSJyugyo = 0
	End Sub
	''' <summary>
	''' Selects all the text in a box and focuses it, so a rejected entry can be retyped at once. An
	''' empty box is left alone, and runtime errors here are skipped.
	''' </summary>
	Private Sub Text2_Sel(ByVal sender As System.Windows.Forms.TextBox)
		
		On Error Resume Next
		If sender.Text = "" Then Exit Sub
		sender.SelectionStart = 0
		sender.SelectionLength = Len(sender.Text)
		sender.Focus()
	End Sub
	
	''' <summary>
	''' The band checkbox is offered only when the second school-type box is the only one checked.
	''' Any other combination unchecks and disables it, and that uncheck raises
	''' CheckObi_CheckStateChanged, which turns band mode off.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_4.CheckStateChanged, _Check1_3.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_0.CheckStateChanged
		Dim Index As Integer = eventSender.Tag
		
		
		
		' Example: only _Check1_1 checked enables CheckObi; checking _Check1_0 as well disables
		' and unchecks it.
		If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked And _Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked And _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked And _Check1_3.CheckState = System.Windows.Forms.CheckState.Unchecked And _Check1_4.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			CheckObi.Enabled = True
		Else
			CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckObi.Enabled = False
		End If
	End Sub
	
	''' <summary>
	''' Band on/off is stored as the sign of gintOBIFLG, so its magnitude survives toggling: 3
	''' becomes -3 when unchecked and returns to 3 when rechecked. gintONAJI and gintOPTMAX take the
	''' opposite sign. Turning band on also clears and locks the lunch options and sets the lunch
	''' position to 0.
	''' </summary>
	Private Sub CheckObi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckObi.CheckStateChanged
		If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintOBIFLG = -Math.Abs(gintOBIFLG)
			定義.gintONAJI = Math.Abs(定義.gintONAJI)
			定義.gintOPTMAX = Math.Abs(定義.gintOPTMAX)
			' Band off: the lunch-break options become selectable again.
			Frame1.Enabled = True
			_Option1_3.Enabled = True
			_Option1_4.Enabled = True
			_Option1_5.Enabled = True
			_Option1_8.Enabled = True
			
		Else
			gintOBIFLG = Math.Abs(gintOBIFLG)
			定義.gintONAJI = -Math.Abs(定義.gintONAJI)
			定義.gintOPTMAX = -Math.Abs(定義.gintOPTMAX)
			' Band on: lunch options are cleared before Frame1 is disabled, so none stays checked
			' while locked.
			_Option1_3.Checked = False
			_Option1_4.Checked = False
			_Option1_5.Checked = False
			_Option1_8.Checked = False
			Frame1.Enabled = False
			
			定義.gintHiruyasumi = 0
		End If
		'授業選択の条件　帯　＜　１日の最大時限
		If 定義.gintHour > 1 Then
			If gintOBIFLG > 定義.gintHour - 1 Then gintOBIFLG = 定義.gintHour - 1
		Else
			If gintOBIFLG > 5 Then gintOBIFLG = 5
		End If
		' The three values are persisted at once. The previews are then repainted because band
		' mode switches the period column to plain numbers and numbers the active grid cells.
		SaveSetting("nordaLixT", "OPTION", "OBIFLG", CStr(gintOBIFLG))
		SaveSetting("nordaLixT", "OPTION", "OPTMAX", CStr(定義.gintOPTMAX))
		SaveSetting("nordaLixT", "OPTION", "ONAJI", CStr(定義.gintONAJI))
		PicY_Paint(PicY)
		PicJ_Paint(PicJ)
		Picture1_Paint(Picture1)
		
	End Sub
	
	''' <summary>
	''' Marks the data as updated. Button 0 closes and applies the settings without asking, button 1
	''' opens a help page, and button 2 closes and discards. modeFLG must be set before Close,
	''' because FormClosing only shows its confirmation when modeFLG is still 1.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click, _Command1_2.Click
		Dim Index As Integer = eventSender.Tag
		
		定義.gintUpdateFlg = 1
		Select Case Index
			
			Case 0 '終了
				modeFLG = 0
				Me.Close()
				' Runs after Close has returned; the trailing comment notes the closing path
				' already handles this.
				Call sfrmEnableALLnMe(Me, True) 'frmsinki.Closeで処理済み
			Case 1
				Call subHELPOpen("html/050276wg.htm")
				System.Windows.Forms.Application.DoEvents()
			Case 2
				modeFLG = 2
				Me.Close()
		End Select
	End Sub
	
	''' <summary>
	''' Label editor for day and period names. Button 0 fills the two grids and shows the Picture3
	''' panel, button 1 copies the grid text back into pstrDay/pstrHour and hides the panel, and
	''' button 2 hides it without copying. Every case then reformats the grids and repaints the
	''' previews.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_2.Click, _Command2_0.Click
		Dim Index As Integer = eventSender.Tag
		
		Dim y, z, n, m, r As Integer
		Select Case Index
			Case 0
				
				Me.Height = 410
				Me.Width = 384
				
				'曜日表示
				GridYoubi.RowCount = CInt(Val(_Text2_0.Text) + 1)
				GridYoubi.Columns(0).Width = 121
				GridYoubi.Item(0, 0).Value = "曜日の設定"
				GridYoubi.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
				y = Val(_Text2_0.Text)
				
				For z = 1 To y
					GridYoubi.Item(0, z).Value = pstrDay(z)
				Next 
				
				GridJigen.RowCount = CInt(Val(_Text2_1.Text) + 1)
				GridJigen.Columns(0).Width = 121
				GridJigen.Item(0, 0).Value = "時限の設定"
				GridJigen.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
				
				n = Val(_Text2_1.Text)
				
				For z = 1 To n
					GridJigen.Item(0, z).Value = pstrHour(z)
				Next 
				
				Picture3.Visible = True
				Picture3.Top = 0
				Picture3.Left = 0
			Case 1
				
				' Reads back rows 1..count using the current text-box counts; this assumes the
				' grids were sized by button 0 with the same counts.
				m = Val(_Text2_0.Text)
				For y = 1 To m
					pstrDay(y) = CStr(GridYoubi.Item(0, y).Value)
				Next 
				
				r = Val(_Text2_1.Text)
				For y = 1 To r
					pstrHour(y) = CStr(GridJigen.Item(0, y).Value)
				Next 
				Picture3.Visible = False
			Case 2
				Picture3.Visible = False
		End Select
		' Reapplies header formatting after the grid contents change.
		Call DGVHead(GridJigen) 'mdl_ｾｯｱｯ, クラス
		Call DGVHead(GridYoubi) 'mdl_ｾｯｱｯ, クラス
		
		PicYoubi_Paint(PicYoubi)
		PicJigen_Paint(PicJigen)
		PicY_Paint(PicY)
		PicJ_Paint(PicJ)
		
		Me.Height = 410
		Me.Width = 384
		
	End Sub
	
	''' <summary>
	''' Prepares the working state for the current mode and paints every preview. The order matters:
	''' labels and counts are set before Text2_Leave seeds the grid, the grid is finalised before
	''' the paints, and modeFLG becomes 1 last, so only a fully loaded form asks for confirmation on
	''' close.
	''' </summary>
	Private Sub frmsinki_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim intII As Integer
		Dim z As Integer
		Dim y As Integer
		Dim n As Integer
		
		
		' Set before anything can focus Text3/Text4, so their handlers are active.
		sFin = True
		定義.gintModeBAK = 定義.gintModeFLG
		
		'新規なら枠付き時間割メニューにする
		If 定義.sinkiMODE = 0 Then
			定義.gintModeFLG = 1
			Call subMenuSET()
			Me.Text = "新規時間割"
		ElseIf 定義.sinkiMODE = 2 Then 
			Me.Text = "試験時間割の作成"
			Me.Frame3.Text = "試験時間の設定"
			Me._Label2_0.Text = "試験の日数"
		Else
			Me.Text = "基本設定の変更"
		End If
		
		' A zero day or period count falls back to 5 days and 6 periods.
		If 定義.gintDay = 0 Then 定義.gintDay = 5
		If 定義.gintHour = 0 Then 定義.gintHour = 6
		
		intworkDay = 定義.gintDay
		intworkHour = 定義.gintHour
		
		Me.Height = 410
		Me.Width = 384
		
		' Both sides are scaled by 15. Whenever the form's Left (or Top) is less than the parent's
		' width (or height) plus about 27, the form is pinned to that edge.
		If 15 * mdi2019.Width > 15 * Me.Left - 400 Then
			Me.Left = 0
		End If
		If 15 * mdi2019.Height > 15 * Me.Top - 400 Then
			Me.Top = 0
		End If
		
		' The band checkbox mirrors the sign of gintOBIFLG; only a positive value leaves it
		' checked and enabled.
		CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked
		CheckObi.Enabled = False
		If gintOBIFLG > 0 Then
			CheckObi.CheckState = System.Windows.Forms.CheckState.Checked
			CheckObi.Enabled = True
		Else
			CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		
		定義.gintDAME = 1
		' New mode: values come from stored user settings. Defaults are blank names, unchecked
		' school boxes, 5 days with built-in labels for days 1..5, and 6 periods labelled with
		' full-width digits.
		If 定義.sinkiMODE = 0 Then
			
			_Text1_0.Text = GetSetting("evbeVia", "USER", "CNAME", "")
			_Text1_1.Text = GetSetting("evbeVia", "USER", "JNAME", "")
			
			_Check1_0.CheckState = CShort(GetSetting("evbeVia", "USER", "SYOU", CStr(CheckState.Unchecked)))
			_Check1_1.CheckState = CShort(GetSetting("evbeVia", "USER", "TYUU", CStr(CheckState.Unchecked)))
			_Check1_2.CheckState = CShort(GetSetting("evbeVia", "USER", "KOUK", CStr(CheckState.Unchecked)))
			_Check1_3.CheckState = CShort(GetSetting("evbeVia", "USER", "TANK", CStr(CheckState.Unchecked)))
			_Check1_4.CheckState = CShort(GetSetting("evbeVia", "USER", "DAIG", CStr(CheckState.Unchecked)))
			
			pstrDay(0) = GetSetting("evbeVia", "USER", "NISSUU", "5")
			' A stored day count outside 1..12 is replaced by "5" in pstrDay(0).
			If CShort(pstrDay(0)) <= 0 Or CShort(pstrDay(0)) > 12 Then pstrDay(0) = "5"
			pstrDay(1) = GetSetting("evbeVia", "USER", "YOUBI01", 定義.gstrYOUBI(1))
			pstrDay(2) = GetSetting("evbeVia", "USER", "YOUBI02", 定義.gstrYOUBI(2))
			pstrDay(3) = GetSetting("evbeVia", "USER", "YOUBI03", 定義.gstrYOUBI(3))
			pstrDay(4) = GetSetting("evbeVia", "USER", "YOUBI04", 定義.gstrYOUBI(4))
			pstrDay(5) = GetSetting("evbeVia", "USER", "YOUBI05", 定義.gstrYOUBI(5))
			pstrDay(6) = GetSetting("evbeVia", "USER", "YOUBI06", "")
			pstrDay(7) = GetSetting("evbeVia", "USER", "YOUBI07", "")
			pstrDay(8) = GetSetting("evbeVia", "USER", "YOUBI08", "")
			pstrDay(9) = GetSetting("evbeVia", "USER", "YOUBI09", "")
			pstrDay(10) = GetSetting("evbeVia", "USER", "YOUBI10", "")
			pstrDay(11) = GetSetting("evbeVia", "USER", "YOUBI11", "")
			pstrDay(12) = GetSetting("evbeVia", "USER", "YOUBI12", "")
			pstrDay(13) = ""
			pstrDay(14) = ""
			' The text box gets the stored count itself. Text2_Leave then validates it, seeds any
			' day columns not yet marked, and paints the day previews.
			_Text2_0.Text = GetSetting("evbeVia", "USER", "NISSUU", "5")
			Call Text2_Leave(_Text2_0, New System.EventArgs())
			
			pstrHour(0) = GetSetting("evbeVia", "USER", "JIGENSUU", "6")
			If CShort(pstrHour(0)) <= 0 Or CShort(pstrHour(0)) > 16 Then pstrHour(0) = "6"
			pstrHour(1) = GetSetting("evbeVia", "USER", "JIGEN01", "１")
			pstrHour(2) = GetSetting("evbeVia", "USER", "JIGEN02", "２")
			pstrHour(3) = GetSetting("evbeVia", "USER", "JIGEN03", "３")
			pstrHour(4) = GetSetting("evbeVia", "USER", "JIGEN04", "４")
			pstrHour(5) = GetSetting("evbeVia", "USER", "JIGEN05", "５")
			pstrHour(6) = GetSetting("evbeVia", "USER", "JIGEN06", "６")
			pstrHour(7) = GetSetting("evbeVia", "USER", "JIGEN07", "")
			pstrHour(8) = GetSetting("evbeVia", "USER", "JIGEN08", "")
			pstrHour(9) = GetSetting("evbeVia", "USER", "JIGEN09", "")
			pstrHour(10) = GetSetting("evbeVia", "USER", "JIGEN10", "")
			pstrHour(11) = GetSetting("evbeVia", "USER", "JIGEN11", "")
			pstrHour(12) = GetSetting("evbeVia", "USER", "JIGEN12", "")
			pstrHour(13) = GetSetting("evbeVia", "USER", "JIGEN13", "")
			pstrHour(14) = GetSetting("evbeVia", "USER", "JIGEN14", "")
			pstrHour(15) = GetSetting("evbeVia", "USER", "JIGEN15", "")
			pstrHour(16) = GetSetting("evbeVia", "USER", "JIGEN16", "")
			_Text2_1.Text = GetSetting("evbeVia", "USER", "JIGENSUU", "6")
			
			' A lunch option after period k is enabled only when there are at least k+1 periods.
			' For example, 6 periods enables options 3, 4 and 5 but not 8.
			Select Case Val(_Text2_1.Text)
				Case 1 To 3
					_Option1_3.Enabled = False
					_Option1_4.Enabled = False
					_Option1_5.Enabled = False
					_Option1_8.Enabled = False
					
				Case 4
					_Option1_3.Enabled = True
					_Option1_4.Enabled = False
					_Option1_5.Enabled = False
					_Option1_8.Enabled = False
				Case 5
					_Option1_3.Enabled = True
					_Option1_4.Enabled = True
					_Option1_5.Enabled = False
					_Option1_8.Enabled = False
					
				Case 6 To 8
					_Option1_3.Enabled = True
					_Option1_4.Enabled = True
					_Option1_5.Enabled = True
					_Option1_8.Enabled = False
					
				Case 9 To 16
					_Option1_3.Enabled = True
					_Option1_4.Enabled = True
					_Option1_5.Enabled = True
					_Option1_8.Enabled = True
			End Select
			
			' Marks days 1..5 × periods 1..6 and their markers as 1, so Text2_Leave treats those
			' as already seeded.
			For z = 1 To 5
				pintKihon.iNM(z, 0) = 1
				For intII = 1 To 6
					pintKihon.iNM(z, intII) = 1
					pintKihon.iNM(0, intII) = 1
				Next 
			Next 
			Call Text2_Leave(_Text2_1, New System.EventArgs())
			
			' A lunch position at or beyond the period count is reset to 0; otherwise the matching
			' radio is checked.
			If gintHiruyasumi >= gintHour Then gintHiruyasumi = 0
			
			If gintHiruyasumi = 3 Then
				_Option1_3.Checked = True
			ElseIf gintHiruyasumi = 4 Then 
				_Option1_4.Checked = True
			ElseIf gintHiruyasumi = 5 Then 
				_Option1_5.Checked = True
			ElseIf gintHiruyasumi = 8 Then 
				_Option1_8.Checked = True
			End If
			
			' The guide text is chosen by mode and shown only once, because MESfrmsinki is set to
			' 1 afterwards.
			If MESfrmsinki = 0 Then
				If 定義.sinkiMODE = 0 Then
					定義.gstrGuideMES(1) = "時間割を新しく登録するための時間割の枠の設定を行います。" & vbCr & vbCr & _
					"最大の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目は一部の中学校で利用される特殊な運用形式専用ですので高校などではチェックを付けないで下さい。" & vbCr & vbCr & _
				"昼休みの指定は省略出来ます"
				ElseIf 定義.sinkiMODE = 2 Then 
					定義.gstrGuideMES(1) = "試験時間割の時間割の枠の設定を行います。" & vbCr & vbCr & _
					"試験の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目はチェックをはずして下さい。" & vbCr & vbCr & _
				"昼休みの指定は省略出来ます"
				Else
					定義.gstrGuideMES(1) = "時間割枠の変更設定を行います。" & vbCr & vbCr & _
					"最大の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目は一部の中学校で利用される特殊な運用形式専用ですので高校などではチェックを付けないで下さい。" & vbCr & vbCr & _
					"昼休みの指定は省略出来ます"
				End If
				定義.gintGuideFLG = 1
				frmAutoReport.Visible = True
				定義.gintGuideNum = 0
				MESfrmsinki = 1
			End If
		Else
			' Non-new modes: the group name falls back to the stored setting when the global is
			' empty. Labels, school boxes and counts come from the globals.
			If 定義.gstrGName = "" Then
				_Text1_0.Text = GetSetting("evbeVia", "USER", "CNAME", "")
			Else
				_Text1_0.Text = 定義.gstrGName
			End If
			_Text1_1.Text = 定義.gstrJName
			
			_Check1_0.CheckState = 定義.gintGakko(1)
			_Check1_1.CheckState = 定義.gintGakko(2)
			_Check1_2.CheckState = 定義.gintGakko(3)
			_Check1_3.CheckState = 定義.gintGakko(4)
			_Check1_4.CheckState = 定義.gintGakko(5)
			
			pstrDay(0) = Trim(Str(定義.gintDay))
			For y = 1 To 12
				pstrDay(y) = 定義.gstrDay(y)
			Next 
			_Text2_0.Text = Trim(Str(定義.gintDay))
			Call Text2_Leave(_Text2_0, New System.EventArgs())
			
			pstrHour(0) = Trim(Str(定義.gintHour))
			For y = 1 To 16
				pstrHour(y) = 定義.gstrHour(y)
			Next 
			_Text2_1.Text = Trim(Str(定義.gintHour))
			
			' The full 13×17 grid, markers included, is copied from the globals, so Text2_Leave
			' does not reseed days or periods that already exist.
			For y = 0 To 12
				For n = 0 To 16
					pintKihon.iNM(y, n) = 定義.gintKihon.iNM(y, n)
				Next 
			Next 
			Call Text2_Leave(_Text2_1, New System.EventArgs())
			
			If gintHiruyasumi >= gintHour Then gintHiruyasumi = 0
			
			If gintHiruyasumi = 3 Then
				_Option1_3.Checked = True
			ElseIf gintHiruyasumi = 4 Then 
				_Option1_4.Checked = True
			ElseIf gintHiruyasumi = 5 Then 
				_Option1_5.Checked = True
			ElseIf gintHiruyasumi = 8 Then 
				_Option1_8.Checked = True
			End If
			
			If MESfrmsinki = 0 Then
				If 定義.sinkiMODE = 0 Then
					定義.gstrGuideMES(1) = "時間割を新しく登録するための時間割の枠の設定を行います。" & vbCr & vbCr & _
					"最大の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目は一部の中学校で利用される特殊な運用形式専用ですので高校などではチェックを付けないで下さい。" & vbCr & vbCr & _
				"昼休みの指定は省略出来ます"
				ElseIf 定義.sinkiMODE = 2 Then 
					定義.gstrGuideMES(1) = "試験時間割の時間割の枠の設定を行います。" & vbCr & vbCr & _
					"試験の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目はチェックをはずして下さい。" & vbCr & vbCr & _
				"昼休みの指定は省略出来ます"
				Else
					定義.gstrGuideMES(1) = "時間割枠の変更設定を行います。" & vbCr & vbCr & _
					"最大の日数と時限数を入力し、下の時間割枠をクリックして授業のありなしを設定します。" & vbCr & vbCr & _
					"「帯（スライド・テープ）時間割を設定する」の項目は一部の中学校で利用される特殊な運用形式専用ですので高校などではチェックを付けないで下さい。" & vbCr & vbCr & _
					"昼休みの指定は省略出来ます"
				End If
				定義.gintGuideFLG = 1
				frmAutoReport.Visible = True
				定義.gintGuideNum = 0
				MESfrmsinki = 1
			End If
			
		End If
		
		' New mode marks every cell 1..12 × 1..16 and every marker as 1, so any day or period
		' count the user later enters starts fully active.
		If 定義.sinkiMODE = 0 Then
			For z = 1 To 12
				pintKihon.iNM(z, 0) = 1
				For intII = 1 To 16
					pintKihon.iNM(z, intII) = 1
					pintKihon.iNM(0, intII) = 1
				Next 
			Next 
			Call Text2_Leave(_Text2_1, New System.EventArgs())
			
		ElseIf 定義.sinkiMODE = 2 Then 
			For z = 1 To 12
				For intII = 1 To 16
					If pintKihon.iNM(z, intII) = 57 Or pintKihon.iNM(z, intII) = 17 Or pintKihon.iNM(z, intII) = 9 Then pintKihon.iNM(z, intII) = 1
				Next 
			Next 
			Call Text2_Leave(_Text2_1, New System.EventArgs())
		Else
			' Other modes show a one-time notice unless guide messages are turned off. For mode 1,
			' the notice says that restrictions set on individual classes, rooms, subjects and
			' teachers stay in place. The grid is then copied from the globals again before it is
			' repainted.
			If 定義.gintGuideMSG = 0 Then
				If 定義.sinkiMODE = 1 Then
					MsgBox("基本設定を変更しても、クラス、教室、科目、先生など個別に設定した禁制時間などはクリアされまません。", MsgBoxStyle.OkOnly, "基本設定変更の注意")
				Else
					MsgBox("試験日程の日数や時限数を設定して下さい。", MsgBoxStyle.OkOnly, "試験時間割の作成")
				End If
			End If
			For z = 0 To 12
				For n = 0 To 16
					pintKihon.iNM(z, n) = 定義.gintKihon.iNM(z, n)
				Next 
			Next 
			Call Text2_Leave(_Text2_1, New System.EventArgs())
			
			If gintHiruyasumi >= gintHour Then gintHiruyasumi = 0
			
			If gintHiruyasumi = 3 Then
				_Option1_3.Checked = True
			ElseIf gintHiruyasumi = 4 Then 
				_Option1_4.Checked = True
			ElseIf gintHiruyasumi = 5 Then 
				_Option1_5.Checked = True
			End If
			
		End If
		
		' Paints the grid and the legend swatches; each swatch's Tag selects the state colour it
		' shows.
		Call Picture1_Paint(Picture1)
		Call Picture2_Paint(_Picture2_0)
		Call Picture2_Paint(_Picture2_1)
		Call Picture2_Paint(_Picture2_9)
		Call Picture2_Paint(_Picture2_17)
		Call Picture2_Paint(_Picture2_57)
		
		' The global is kept in itteBAK and zeroed while this form is open; FormClosing puts it
		' back.
		itteBAK = gintItteFLG
		gintItteFLG = 0
		Call sItteCLEAR()
		
		' From here on, closing the window without a button asks for confirmation.
		modeFLG = 1
		Me.BringToFront()
		System.Windows.Forms.Application.DoEvents()
		
		If 定義.gintGuideMSG = 0 Then Call subGuideMES()
		sFin = True
	End Sub
	
	''' <summary>
	''' Runs for every close, whether from a button or the window. It confirms when needed, then
	''' either restores the menu state or commits the working settings to the globals and settings
	''' store and propagates the base grid into all entity tables before opening the next form.
	''' </summary>
	Private Sub frmsinki_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim z As Integer
		Dim q As Integer
		Dim n As Integer
		Dim j As Integer
		Dim y As Integer
		Dim P As Integer
		Dim k As Integer
		Dim l As Integer
		Dim yy As Integer
		Dim P1 As Integer
		Dim sss As Integer
		
		' The flag is restored before the confirmation, so this also happens when the close is
		' then cancelled.
		gintItteFLG = 0
		sItteCLEAR() 'mdl_nItte
		gintItteFLG = itteBAK
		
		' Only a close with modeFLG 1 asks Yes/No/Cancel. The answer overwrites modeFLG: 6
		' applies, 7 discards, and 2 cancels the close and resets modeFLG to 1 so the next close
		' asks again.
		If modeFLG = 1 Then
			If 定義.sinkiMODE = 0 Then
				modeFLG = 0
				modeFLG = MsgBox("新規時間割の設定を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "新規時間割の終了")
			Else
				If 定義.sinkiMODE = 1 Then
					modeFLG = 0
					modeFLG = MsgBox("基本設定の変更を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "設定変更の終了") ' OK
				Else
					modeFLG = 0
					modeFLG = MsgBox("試験時間割の基本設定を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "試験時間割基本設定の終了") ' OK
				End If
			End If
			
			If modeFLG = 2 Then
				Cancel = True
				modeFLG = 1
				eventArgs.Cancel = Cancel
				Exit Sub
			End If
		End If
		' Class_Renamed is resized to gintClass+1 with existing entries kept before either path
		' runs.
		ReDim Preserve 定義.Class_Renamed(定義.gintClass + 1)
		定義.InitTbClass(定義.Class_Renamed)
		
		Select Case modeFLG
			
			' Discard path: the menu mode saved in Load is restored, gintDAME is released and the
			' report window is shown again. None of the working copies reach the globals.
			Case 2, 7
				'ｷｬﾝｾﾙ
TORIKESISI: 
				'または終了時
				
				 定義.gintModeFLG = 定義.gintModeBAK
				Call subMenuSET() 'mdl_ﾒﾆｭｰｾｯﾃｨﾝｸﾞｸﾞ, 未整理   'ﾒﾆｭｰ書き換え
				定義.gintDAME = 0
				frmAutoReport.Enabled = True
				frmAutoReport.Show()
				frmAutoReport.frmAutoReport_Paint(frmAutoReport)
				Exit Sub
				
			' Apply path: reached from button 0 (modeFLG 0) or a Yes answer (6).
			Case 0, 6
				'次へなど
TUGI: 
				' New mode empties every entity count and clears the data file name and the save
				' date (OLE date 0).
				If 定義.sinkiMODE = 0 Then
					Call subInitTBL() 'mdl_ｾｯｱｯ, 名前とDBメインタイプ
					CType(mdi2019, System.Windows.Forms.Form).Text = "ミライのＡＩ時間割 2019 Pro 体験版　(新規)"
					
					
					定義.gintClass = 0
					定義.gintRoom = 0
					定義.gintLesson = 0
					定義.gintTeach = 0
					定義.gintJyugyo = 0
					定義.gintSJyugyo = 0
					定義.gintOPTKamMAX = 0
					定義.gstrDataFileName = ""
					定義.gstrDataPathName = ""
					定義.gSavedDate = System.DateTime.FromOADate(0)
					定義.gintKOMA = 0
					定義.gintNOKORI = 0
					
				Else
					' Exam mode gives the data a fixed file name and resets the placement
					' counters.
					If 定義.sinkiMODE = 2 Then
						CType(mdi2019, System.Windows.Forms.Form).Text = "ミライのＡＩ時間割 2019 Pro 体験版　(試験時間割)"
						Call sJSoutAllZ() 'mdl, 未整理
						定義.gstrDataFileName = "試験時間割.ide"
						定義.gSavedDate = System.DateTime.FromOADate(0)
						定義.gintKOMA = 0
						定義.gintNOKORI = 0
						
					End If
				End If
				
				定義.gintUpdateFlg = 1
				定義.gintModeFLG = 2
				
				' After the menus are rebuilt for mode 2, the working grid is cloned into
				' 定義.gintKihon, so later edits to pintKihon do not change the global.
				Call subMenuSET() 'mdl_ﾒﾆｭｰｾｯﾃｨﾝｸﾞｸﾞ, 未整理  'ﾒﾆｭｰの書き換え全メニュー表示
				
				定義.gintKihon.iNM = pintKihon.iNM.Clone
				
				
				'機能強化 2002/10/21
				
				If _Text1_0.Text <> "" Then SaveSetting("evbeVia", "USER", "CNAME", _Text1_0.Text)
				定義.gstrGName = _Text1_0.Text
				' Names are written to settings only when non-empty, but the globals always take
				' the box text, even if it is blank.
				If _Text1_1.Text <> "" Then SaveSetting("evbeVia", "USER", "JNAME", _Text1_1.Text)
				定義.gstrJName = _Text1_1.Text
				
				If 定義.sinkiMODE = 0 Then
					定義.gstrDataFileName = ""
					CType(mdi2019, System.Windows.Forms.Form).Text = "ミライのＡＩ時間割 2019 Pro 体験版　(新規)"
				End If
				
				定義.gstrGakkoFLG = "      "
				' Each school checkbox is persisted and copied into gintGakko(1..5) in the same
				' order.
				SaveSetting("evbeVia", "USER", "SYOU", CStr(_Check1_0.CheckState))
				定義.gintGakko(1) = _Check1_0.CheckState
				
				SaveSetting("evbeVia", "USER", "TYUU", CStr(_Check1_1.CheckState))
				定義.gintGakko(2) = _Check1_1.CheckState
				
				SaveSetting("evbeVia", "USER", "KOUK", CStr(_Check1_2.CheckState))
				定義.gintGakko(3) = _Check1_2.CheckState
				
				SaveSetting("evbeVia", "USER", "TANK", CStr(_Check1_3.CheckState))
				定義.gintGakko(4) = _Check1_3.CheckState
				
				SaveSetting("evbeVia", "USER", "DAIG", CStr(_Check1_4.CheckState))
				定義.gintGakko(5) = _Check1_4.CheckState
				
				定義.gstrGakkoFLG = "　　　　　　"
				
				' Box k writes one marker character at position k of a string of six full-width
				' spaces. For example, boxes 1 and 3 checked give "小" at position 1 and "高" at
				' position 3.
				If 定義.gintGakko(1) = 1 Then Mid(定義.gstrGakkoFLG, 1, 1) = "小"
				If 定義.gintGakko(2) = 1 Then Mid(定義.gstrGakkoFLG, 2, 1) = "中"
				If 定義.gintGakko(3) = 1 Then Mid(定義.gstrGakkoFLG, 3, 1) = "高"
				If 定義.gintGakko(4) = 1 Then Mid(定義.gstrGakkoFLG, 4, 1) = "高専"
				If 定義.gintGakko(5) = 1 Then Mid(定義.gstrGakkoFLG, 5, 1) = "大"
				
				' New and change modes validate and persist the counts and labels. A day count
				' outside 1..12 is forced to 5 before it is saved and copied to gintDay.
				If 定義.sinkiMODE = 0 Or 定義.sinkiMODE = 1 Then
					
					If CShort(_Text2_0.Text) <= 0 Or CShort(_Text2_0.Text) > 12 Then
						_Text2_0.Text = "5"
					End If
					SaveSetting("evbeVia", "USER", "NISSUU", CStr(Val(_Text2_0.Text)))
					
					SaveSetting("evbeVia", "USER", "YOUBI01", pstrDay(1))
					SaveSetting("evbeVia", "USER", "YOUBI02", pstrDay(2))
					SaveSetting("evbeVia", "USER", "YOUBI03", pstrDay(3))
					SaveSetting("evbeVia", "USER", "YOUBI04", pstrDay(4))
					SaveSetting("evbeVia", "USER", "YOUBI05", pstrDay(5))
					SaveSetting("evbeVia", "USER", "YOUBI06", pstrDay(6))
					SaveSetting("evbeVia", "USER", "YOUBI07", pstrDay(7))
					SaveSetting("evbeVia", "USER", "YOUBI08", pstrDay(8))
					SaveSetting("evbeVia", "USER", "YOUBI09", pstrDay(9))
					SaveSetting("evbeVia", "USER", "YOUBI10", pstrDay(10))
					SaveSetting("evbeVia", "USER", "YOUBI11", pstrDay(11))
					SaveSetting("evbeVia", "USER", "YOUBI12", pstrDay(12))
					
					定義.gintDay = CInt(Val(_Text2_0.Text))
					For z = 0 To 12
						定義.gstrDay(z) = pstrDay(z)
					Next 
					
					
					' The same rule for periods: a count outside 1..16 is forced to 6.
					If CShort(_Text2_1.Text) <= 0 Or CShort(_Text2_1.Text) > 16 Then
						_Text2_1.Text = "6"
					End If
					SaveSetting("evbeVia", "USER", "JIGENSUU", CStr(Val(_Text2_1.Text)))
					SaveSetting("evbeVia", "USER", "JIGEN01", pstrHour(1))
					
					SaveSetting("evbeVia", "USER", "JIGEN02", pstrHour(2))
					
					SaveSetting("evbeVia", "USER", "JIGEN03", pstrHour(3))
					
					SaveSetting("evbeVia", "USER", "JIGEN04", pstrHour(4))
					
					SaveSetting("evbeVia", "USER", "JIGEN05", pstrHour(5))
					
					SaveSetting("evbeVia", "USER", "JIGEN06", pstrHour(6))
					
					SaveSetting("evbeVia", "USER", "JIGEN07", pstrHour(7))
					
					SaveSetting("evbeVia", "USER", "JIGEN08", pstrHour(8))
					SaveSetting("evbeVia", "USER", "JIGEN09", pstrHour(9))
					SaveSetting("evbeVia", "USER", "JIGEN10", pstrHour(10))
					SaveSetting("evbeVia", "USER", "JIGEN11", pstrHour(11))
					SaveSetting("evbeVia", "USER", "JIGEN12", pstrHour(12))
					SaveSetting("evbeVia", "USER", "JIGEN13", pstrHour(13))
					SaveSetting("evbeVia", "USER", "JIGEN14", pstrHour(14))
					SaveSetting("evbeVia", "USER", "JIGEN15", pstrHour(15))
					SaveSetting("evbeVia", "USER", "JIGEN16", pstrHour(16))
					
					定義.gintHour = CInt(Val(_Text2_1.Text))
					
					For z = 0 To 16
						定義.gstrHour(z) = pstrHour(z)
					Next z
					
					' The lunch position is cleared if it no longer fits. A checked option applies
					' only when periods exceed it: with 6 periods, option 5 sets and saves 5,
					' while option 8 is ignored.
					If 定義.gintHiruyasumi >= 定義.gintHour Then
						定義.gintHiruyasumi = 0
					End If
					
					If _Option1_3.Checked = True And 定義.gintHour > 3 Then
						Call SaveSetting("nordaLixT", "USER", "HIRUYASUMI", CStr(3))
						定義.gintHiruyasumi = 3
					ElseIf _Option1_4.Checked = True And 定義.gintHour > 4 Then 
						Call SaveSetting("nordaLixT", "USER", "HIRUYASUMI", CStr(4))
						定義.gintHiruyasumi = 4
					ElseIf _Option1_5.Checked = True And 定義.gintHour > 5 Then 
						Call SaveSetting("nordaLixT", "USER", "HIRUYASUMI", CStr(5))
						定義.gintHiruyasumi = 5
					ElseIf _Option1_8.Checked = True And 定義.gintHour > 8 Then 
						Call SaveSetting("nordaLixT", "USER", "HIRUYASUMI", CStr(8))
						定義.gintHiruyasumi = 8
					End If
					
				Else
					定義.gintDay = CInt(Val(_Text2_0.Text))
					' Exam mode copies counts and labels into the globals without writing them to
					' user settings.
					For z = 0 To 12
						定義.gstrDay(z) = pstrDay(z)
					Next 
					定義.gintHour = CInt(Val(_Text2_1.Text))
					
					For z = 0 To 16
						定義.gstrHour(z) = pstrHour(z)
					Next z
					
					If 定義.gintHiruyasumi >= 定義.gintHour Then
						定義.gintHiruyasumi = 0
					End If
					
					' The same lunch rule as above, but not persisted.
					If _Option1_3.Checked = True And 定義.gintHour > 3 Then
						定義.gintHiruyasumi = 3
					ElseIf _Option1_4.Checked = True And 定義.gintHour > 4 Then 
						定義.gintHiruyasumi = 4
					ElseIf _Option1_5.Checked = True And 定義.gintHour > 5 Then 
						定義.gintHiruyasumi = 5
					ElseIf _Option1_8.Checked = True And 定義.gintHour > 8 Then 
						定義.gintHiruyasumi = 8
					End If
					
					
					'試験の場合全部クリアする
					
					For z = 0 To 19
						定義.tNen(z).CC = 0
						定義.tNen(z).iNen = 0
						定義.tNen(z).sNEN = Trim(定義.gstrNEN(z))
						定義.tNen(z).iCC(0) = 0
						定義.tNen(z).iLL(0) = 0
						定義.tNen(z).iTT(0) = 0
						
					Next 
					
					' Each trimmed strZoku1 is matched against the 19 year labels. iCC(0) counts
					' the matches and iCC(1..) list the class indices. iNen=1 marks a year that
					' has classes. More than 120 classes shows a message, and Exit For leaves only
					' the year loop, so later classes are still grouped.
					For q = 1 To 定義.gintClass
						For z = 1 To 19
							If Trim(定義.Class_Renamed(q).strZoku1) = 定義.tNen(z).sNEN Then
								定義.tNen(z).iCC(0) = 定義.tNen(z).iCC(0) + 1
								If 定義.tNen(z).iCC(0) > 120 Then
									MsgBox("登録されているクラス数が多すぎて対応できません", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "処理能力を超えています")
									Exit For
								End If
								
								定義.tNen(z).iCC(定義.tNen(z).iCC(0)) = q
								定義.tNen(z).iNen = 1
							End If
						Next 
					Next q
					' A year is skipped (iNen cleared) when a class named after the year followed
					' by "試験時間割" already exists, so repeated exam setups create no duplicate.
					For z = 1 To 19
						For q = 1 To 定義.gintClass
							If Trim(定義.Class_Renamed(q).strName) = Trim(定義.tNen(z).sNEN & "試験時間割") Then
								定義.tNen(z).iNen = 0
								Exit For
							End If
						Next 
						
						' For each remaining year, a new class and a matching room are added, both
						' named after the year and taking a clone of the base grid. Their indices
						' are kept in tNen(z).CC and RR.
						If 定義.tNen(z).iNen = 1 Then
							定義.gintClass = 定義.gintClass + 1
							
							
							' The three class tables grow together, with existing entries kept, so
							' index gintClass is valid in each.
							ReDim Preserve 定義.InClass(定義.gintClass + 1)
							ReDim Preserve 定義.InClass2(定義.gintClass + 1)
							ReDim Preserve 定義.Class_Renamed(定義.gintClass + 1)
							System.Windows.Forms.Application.DoEvents()
							定義.InitTbINand2(定義.InClass, 定義.InClass2)
							
							' From here to the end of the handler, runtime errors are skipped and
							' execution continues with the next statement.
							On Error Resume Next
							
							'        新規クラスを読み込む
GOON: 
							
							定義.tNen(z).CC = 定義.gintClass
							
							'        クラス情報
							定義.Class_Renamed(定義.gintClass) = New 定義.tblClass(True)
							定義.Class_Renamed(定義.gintClass).intNum = 定義.gintClass
							定義.Class_Renamed(定義.gintClass).strName = 定義.tNen(z).sNEN & "試験時間割"
							定義.Class_Renamed(定義.gintClass).strName1 = 定義.tNen(z).sNEN
							定義.Class_Renamed(定義.gintClass).strName2 = 定義.tNen(z).sNEN
							定義.Class_Renamed(定義.gintClass).strsCHOOL = 定義.gstrGakkoFLG
							定義.Class_Renamed(定義.gintClass).intLEN = 1 '格納なし
							定義.Class_Renamed(定義.gintClass).iOPT.iNM = 定義.gintKihon.iNM.Clone
							定義.InClass(定義.gintClass) = New 定義.tblIN(True)
							定義.InClass2(定義.gintClass) = New 定義.tblIN2(True)
							
							
							定義.gintRoom = 定義.gintRoom + 1
							' The room tables grow together in the same way.
							ReDim Preserve 定義.Room(定義.gintRoom + 1)
							ReDim Preserve 定義.InRoom(定義.gintRoom + 1)
							ReDim Preserve 定義.InRoom2(定義.gintRoom + 1)
							System.Windows.Forms.Application.DoEvents()
							定義.InitTbClass(定義.Room)
							定義.InitTbINand2(定義.InRoom, 定義.InRoom2)
							
							
							定義.tNen(z).RR = 定義.gintRoom
							定義.Room(定義.gintRoom) = New 定義.tblClass(True)
							
							定義.Room(定義.gintRoom).intNum = 定義.gintRoom
							定義.Room(定義.gintRoom).strName = 定義.tNen(z).sNEN & "試験時間割"
							定義.Room(定義.gintRoom).strName1 = 定義.tNen(z).sNEN
							定義.Room(定義.gintRoom).strName2 = 定義.tNen(z).sNEN
							定義.Room(定義.gintRoom).strsCHOOL = 定義.gstrGakkoFLG
							定義.Room(定義.gintRoom).intLEN = 1 '格納なし
							定義.Room(定義.gintRoom).iOPT.iNM = 定義.gintKihon.iNM.Clone
							定義.InRoom(定義.gintRoom) = New 定義.tblIN(True)
							定義.InRoom2(定義.gintRoom) = New 定義.tblIN2(True)
							
						End If
					Next 
					
				End If
				
				'各クラス
				For z = 0 To 定義.gintClass
					' A blank school tag is filled from the current school flags. Change mode
					' merges: a class cell is overwritten only when it is below 90 and the base
					' cell is nonnegative. For example, class 95 with base 0 stays 95, and class 1
					' with base 57 becomes 57. Other modes replace the whole class grid with a
					' clone of the base.
					If Trim(定義.Class_Renamed(z).strsCHOOL) = "" Then 定義.Class_Renamed(z).strsCHOOL = 定義.gstrGakkoFLG
					If 定義.sinkiMODE = 1 Then
						For J = 1 To 定義.gintHour
							For n = 1 To 定義.gintDay
								If 定義.Class_Renamed(z).iOPT.iNM(n, J) < 90 And 定義.gintKihon.iNM(n, J) >= 0 Then
									定義.Class_Renamed(z).iOPT.iNM(n, J) = 定義.gintKihon.iNM(n, J)
								End If
							Next 
						Next 
					Else
						定義.Class_Renamed(z).iOPT.iNM = 定義.gintKihon.iNM.Clone
					End If
					
				Next 
				
				
				'各教室
				For q = 0 To 定義.gintRoom
					' Rooms follow the same tag and merge rules as classes.
					If Trim(定義.Room(q).strsCHOOL) = "" Then 定義.Room(q).strsCHOOL = 定義.gstrGakkoFLG
					If 定義.sinkiMODE = 1 Then
						For J = 1 To 定義.gintHour
							For n = 1 To 定義.gintDay
								If 定義.Room(q).iOPT.iNM(n, J) < 90 And 定義.gintKihon.iNM(n, J) >= 0 Then
									定義.Room(q).iOPT.iNM(n, J) = 定義.gintKihon.iNM(n, J)
								End If
							Next 
						Next J
					Else
						定義.Room(q).iOPT.iNM = 定義.gintKihon.iNM.Clone
					End If
					
				Next q
				
				'各レッスン
				For P = 0 To 定義.gintLesson
					' Subjects follow the same tag and merge rules.
					If Trim(定義.Lesson(P).strsCHOOL) = "" Then 定義.Lesson(P).strsCHOOL = 定義.gstrGakkoFLG
					
					If 定義.sinkiMODE = 1 Then
						For J = 1 To 定義.gintHour
							For n = 1 To 定義.gintDay
								If 定義.Lesson(P).iOPT.iNM(n, J) < 90 And 定義.gintKihon.iNM(n, J) >= 0 Then
									定義.Lesson(P).iOPT.iNM(n, J) = 定義.gintKihon.iNM(n, J)
								End If
							Next 
						Next 
					Else
						定義.Lesson(P).iOPT.iNM = 定義.gintKihon.iNM.Clone
					End If
					
				Next 
				
				'各先生
				For P = 0 To 定義.gintTeach
					' Teachers follow the same tag and merge rules. fTJcheck is then called for
					' each teacher, and its result is kept in sss.
					If Trim(定義.Teach(P).strsCHOOL) = "" Then 定義.Teach(P).strsCHOOL = 定義.gstrGakkoFLG
					If 定義.sinkiMODE = 1 Then
						For J = 1 To 定義.gintHour
							For n = 1 To 定義.gintDay
								If 定義.Teach(P).iOPT.iNM(n, J) < 90 And 定義.gintKihon.iNM(n, J) >= 0 Then
									定義.Teach(P).iOPT.iNM(n, J) = 定義.gintKihon.iNM(n, J)
								End If
							Next 
						Next 
					Else
						定義.Teach(P).iOPT.iNM = 定義.gintKihon.iNM.Clone
					End If
					
					sss = fTJcheck(P, k, l, P1, yy)
				Next 
				
				'ここから授業
				For P = 0 To 定義.gintJyugyo
					定義.JUGYO(P).iOPT.iNM = 定義.gintKihon.iNM.Clone
					
					' Every placed lesson gets the base grid. Each fixed placement whose base cell
					' is in state 0, 17 or 57 is cleared to (0,0), and its intHOPT is remapped:
					' 10–13 stays, 20–23 drops by 10, and anything else becomes 10. For example,
					' 22 becomes 12 and 5 becomes 10. Cells in states 1 or 9 keep their placement.
					If 定義.JUGYO(P).JYU.numMAX > 0 Then
						For y = 1 To 定義.JUGYO(P).JYU.numMAX
							Select Case 定義.gintKihon.iNM(定義.JUGYO(P).JYU.intDnum(y), 定義.JUGYO(P).JYU.intHnum(y))
								
								
								Case 0, 17, 57
									定義.JUGYO(P).JYU.intDnum(y) = 0
									定義.JUGYO(P).JYU.intHnum(y) = 0
									Select Case 定義.JUGYO(P).JYU.intHOPT(y)
										Case 10 To 13
										Case 20 To 23
											定義.JUGYO(P).JYU.intHOPT(y) = 定義.JUGYO(P).JYU.intHOPT(y) - 10
										Case Else
											定義.JUGYO(P).JYU.intHOPT(y) = 10
									End Select
									
								Case 1
								Case 9
							End Select
						Next 
					End If
				Next 
				' Selected lessons use the same rule with the 30/40 ranges: 41 becomes 31, 30–33
				' stays, and anything else becomes 30.
				For P = 0 To 定義.gintSJyugyo
					定義.Sentaku(P).iOPT.iNM = 定義.gintKihon.iNM.Clone
					If 定義.Sentaku(P).JYU.numMAX > 0 Then
						For y = 1 To 定義.Sentaku(P).JYU.numMAX
							Select Case 定義.gintKihon.iNM(定義.Sentaku(P).JYU.intDnum(y), 定義.Sentaku(P).JYU.intHnum(y))
								
								
								Case 0, 17, 57
									定義.Sentaku(P).JYU.intDnum(y) = 0
									定義.Sentaku(P).JYU.intHnum(y) = 0
									Select Case 定義.Sentaku(P).JYU.intHOPT(y)
										Case 30 To 33
										Case 40 To 43
											定義.Sentaku(P).JYU.intHOPT(y) = 定義.Sentaku(P).JYU.intHOPT(y) - 10
										Case Else
											定義.Sentaku(P).JYU.intHOPT(y) = 30
									End Select
									
								Case 1
								Case 9
							End Select
						Next 
					End If
				Next 
				' After the tables are rebuilt, the next form depends on the mode: the setup
				' wizard for new, the report window (with gintDAME released) for change, and
				' otherwise sJSswapp followed by frmTestV.
				Call sJSSETALL(False)
				If 定義.sinkiMODE = 0 Then
					frmSetteiWZS.Show()
					System.Windows.Forms.Application.DoEvents()
				Else
					If 定義.sinkiMODE = 1 Then
						定義.gintDAME = 0
						frmAutoReport.Show()
						frmAutoReport.frmAutoReport_Paint(frmAutoReport)
					Else
						Call sJSswapp()
						frmTestV.Show()
					End If
				End If
				
				
		End Select
	End Sub
	
	''' <summary>
	''' Places Text4 over the active period cell with that cell's text and disables the grid, so
	''' editing goes through Text4 until Text4_Leave writes it back.
	''' </summary>
	Private Sub GridJigen_Dblclick()
		Text4.Text = CStr(GridJigen.Item(0, ActivRow).Value)
		Text4.Location = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Location
		Text4.Size = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Size
		Text4.Visible = True
		Text4.Focus()
		GridJigen.Enabled = False
	End Sub
	
	''' <summary>
	''' Places Text3 over the active day cell in the same way for day labels.
	''' </summary>
	Private Sub GridYoubi_DblClick()
		Text3.Text = CStr(GridYoubi.Item(0, ActivRow).Value)
		Text3.Location = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Location
		Text3.Size = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Size
		Text3.Visible = True
		Text3.Focus()
		GridYoubi.Enabled = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Draws the period column. Row height is PicJ.Height divided by the period count, capped at
	''' half the width for the font, with the font at 80% of that. For example, height 240 with 6
	''' periods gives 40, capped at 30 for a width of 60, so the font is 24. Labels are drawn only
	''' when band mode is off; band mode draws 1..n instead.
	''' </summary>
	Private Sub PicJ_Paint(ByVal eventSender As System.Object)
		
		Dim Index As Integer
		Dim MidHour As Single
		Dim HourHightTwips As Single
		Dim StrLeftTwips As Single
		Dim StrTopTwips As Single
		Dim g As Graphics
		
		If Val(_Text2_1.Text) > 0 And Val(_Text2_1.Text) < 17 Then
			Call ClsP(PicJ)
			g = Graphics.FromImage(PicJ.Image)
			HourHightTwips = PicJ.Height / Val(_Text2_1.Text)
			MidHour = HourHightTwips
			If HourHightTwips > (PicJ.Width) * 0.5 Then HourHightTwips = (PicJ.Width) * 0.5
			PicJ.Font = CFontSize(PicJ.Font, 1 * HourHightTwips * 0.8)
			For Index = 1 To Val(_Text2_1.Text)
				StrTopTwips = 1 * MidHour * (Index - 1) + (1 * MidHour - 1 * HourHightTwips) * 0.3
				If Len(pstrHour(Index)) > 1 And StrLeftTwips > 10 Then
					' CShort(True) is -1, so periods below 10 start 30% of the width in and
					' periods 10 and up start at 0. With a width of 60, period 3 starts at 18 and
					' period 12 at 0.
					StrLeftTwips = PicJ.Width * (-0.3) * CShort(Index < 10)
					If gintOBIFLG <= 0 Then PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g, Trim(pstrHour(Index)))
				Else
					StrLeftTwips = PicJ.Width * (-0.3) * CShort(Index < 10)
					If gintOBIFLG <= 0 Then PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g, Trim(pstrHour(Index)))
				End If
				If gintOBIFLG > 0 Then PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g, Trim(Str(Index)))
			Next 
		End If
	End Sub
	''' <summary>
	''' Double-clicking the period summary opens the label editor, as button 0 does.
	''' </summary>
	Private Sub PicJigen_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PicJigen.DoubleClick
		Call Command2_Click(_Command2_0, New System.EventArgs())
	End Sub
	''' <summary>
	''' Draws the period labels as one comma-joined line, for example "１,２,３", when the count is
	''' 1..16.
	''' </summary>
	Private Sub PicJigen_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer
		Dim i As String
		Dim g As Graphics
		
		i = ""
		Call ClsP(PicJigen)
		g = Graphics.FromImage(PicJigen.Image)
		If Val(_Text2_1.Text) <= 16 And Val(_Text2_1.Text) > 0 Then
			For Index = 1 To Val(_Text2_1.Text)
				i = i & Trim(pstrHour(Index))
				If Index < Val(_Text2_1.Text) Then
					i = i & ","
				End If
			Next 
			Call PSTRMaker(0, 0, PicJigen.Font, PicJigen.ForeColor, g, i)
		End If
		
	End Sub
	''' <summary>
	''' Button is MouseButtons divided by &amp;H100000, so Left gives 1 and Right gives 2. The cell
	''' is floor(coordinate / cell size) + 1: with a width of 300 and 5 days, cells are 60 wide, so
	''' x=130 falls in day 3. The drawn rectangle is width/(days+1) wide and centred by (60-50)/2 =
	''' 5. AddX is the vertical offset and AddY the horizontal one.
	''' </summary>
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim x As Single = eventArgs.X
		Dim y As Single = eventArgs.Y
		
		Dim XX0 As Single
		Dim YY0 As Single
		Dim RCX As Single
		Dim RCY As Single
		Dim AddX As Single
		Dim AddY As Single
		
		Dim x1 As Integer
		Dim y1 As Integer
		
		Dim gg As Graphics
		
		On Error Resume Next
		RCX = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text) + 1))
		RCY = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text) + 1))
		
		XX0 = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text)))
		YY0 = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text)))
		AddX = (YY0 - RCY) / 2
		AddY = (XX0 - RCX) / 2
		x1 = CInt(Int((x / XX0)) + 1)
		y1 = CInt(Int((y / YY0)) + 1)
		' Clicks beyond the accepted counts, or at or before the origin, change nothing.
		If (x1 > intworkDay Or y1 > intworkHour) Then Exit Sub
		If x1 <= 0 Then Exit Sub
		If y1 <= 0 Then Exit Sub
		
		' A left click cycles 0→1→9→17→57→0 and a right click walks the cycle backwards. A cell
		' holding any other value is not changed by a click.
		If pintKihon.iNM(x1, y1) = 0 Then
			If Button = &H2 Then
				pintKihon.iNM(x1, y1) = 57
			ElseIf Button = &H1 Then 
				pintKihon.iNM(x1, y1) = 1
			End If
		ElseIf pintKihon.iNM(x1, y1) = 1 Then 
			If Button = &H2 Then
				pintKihon.iNM(x1, y1) = 0
			ElseIf Button = &H1 Then 
				pintKihon.iNM(x1, y1) = 9
			End If
			
		ElseIf pintKihon.iNM(x1, y1) = 9 Then 
			If Button = &H2 Then
				pintKihon.iNM(x1, y1) = 1
			ElseIf Button = &H1 Then 
				pintKihon.iNM(x1, y1) = 17
			End If
			
		ElseIf pintKihon.iNM(x1, y1) = 17 Then 
			If Button = &H2 Then
				pintKihon.iNM(x1, y1) = 9
			ElseIf Button = &H1 Then 
				pintKihon.iNM(x1, y1) = 57
			End If
			
		ElseIf pintKihon.iNM(x1, y1) = 57 Then 
			If Button = &H2 Then
				pintKihon.iNM(x1, y1) = 17
			ElseIf Button = &H1 Then 
				pintKihon.iNM(x1, y1) = 0
			End If
		End If
		' The clicked cell is drawn at once, then the whole grid is repainted so band numbering
		' follows the change.
		gg = Graphics.FromImage(Picture1.Image)
		Call PRcaMaker(定義.ClsO(pintKihon.iNM(x1, y1)), gg, (XX0) * (x1 - 1) + AddY, (YY0) * (y1 - 1) + AddX, RCX, RCY)
		gg.Dispose()
		
		Call Picture1_Paint(Picture1)
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Redraws the whole grid from pintKihon. In band mode, every cell above 0 is first numbered in
	''' day-major order: with 2 days × 3 periods all active, day 1 gets 1–3 and day 2 gets 4–6.
	''' gintObiMax ends as the total, and cells at or below 0 get no number.
	''' </summary>
	Private Sub Picture1_Paint(ByVal eventSender As System.Object)
		On Error Resume Next
		Dim wIndex As Integer
		Dim zindex As Integer
		Dim StrLeftTwips As Single
		Dim StrTopTwips As Single
		Dim RCX As Single
		Dim RCY As Single
		Dim XX0 As Single
		Dim YY0 As Single
		Dim AddX As Single
		Dim AddY As Single
		Dim GG As Graphics
		
		If gintOBIFLG > 0 Then
			Array.Clear(gintobiNum, 0, gintobiNum.Length)
			gintObiMax = 0
			For wIndex = 1 To CShort(_Text2_0.Text)
				For zindex = 1 To CShort(_Text2_1.Text)
					If pintKihon.iNM(wIndex, zindex) > 0 Then
						gintObiMax = gintObiMax + 1
						gintobiNum(wIndex, zindex) = gintObiMax
					End If
				Next 
			Next 
		End If
		RCX = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text) + 1))
		RCY = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text) + 1))
		
		XX0 = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text)))
		YY0 = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text)))
		AddX = (YY0 - RCY) / 2
		AddY = (XX0 - RCX) / 2
		Call ClsP(Picture1)
		GG = Graphics.FromImage(Picture1.Image)
		
		' The font is taken from PicY's size minus 0.2 and capped at PicJ's, so those two must
		' already be painted with the current counts.
		Picture1.Font = CFontSize(Picture1.Font, PicY.Font.SizeInPoints - 0.2)
		
		If Picture1.Font.SizeInPoints > PicJ.Font.SizeInPoints Then Picture1.Font = CFontSize(Picture1.Font, PicJ.Font.SizeInPoints)
		' Cells are drawn only when both counts are in range; each rectangle is filled with ClsO
		' of the cell's state.
		If Val(_Text2_0.Text) <= 12 And Val(_Text2_0.Text) > 0 And Val(_Text2_1.Text) <= 16 And Val(_Text2_1.Text) > 0 Then
			For wIndex = 1 To Val(_Text2_0.Text)
				For zindex = 1 To Val(_Text2_1.Text)
					Call PRcaMaker(定義.ClsO(pintKihon.iNM(wIndex, zindex)), GG, (XX0) * (wIndex - 1) + AddY, (YY0) * (zindex - 1) + AddX, RCX, RCY)
					If gintOBIFLG > 0 Then '帯のときの表示
						StrLeftTwips = (XX0) * (wIndex - 1) + AddY + 1
						StrTopTwips = (YY0) * (zindex - 1) + AddX
						If gintobiNum(wIndex, zindex) > 0 Then
							Call PSTRMaker(StrLeftTwips, StrTopTwips, Picture1.Font, Picture1.ForeColor, GG, Trim(CStr(gintobiNum(wIndex, zindex))))
						End If
					End If
				Next 
			Next 
		End If
		GG.Dispose()
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	''' <summary>
	''' Fills the whole swatch with the colour for the state given by its Tag.
	''' </summary>
	Private Sub Picture2_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer = eventSender.Tag
		Dim g As Graphics
		Call ClsP(eventSender)
		g = Graphics.FromImage(eventSender.Image)
		Call PRcaMaker(定義.ClsO(Index), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
	End Sub
	
	''' <summary>
	''' Draws the day header. Column width is width divided by days, capped at 75% of the height,
	''' and the font is 80% of that. In band mode, when days × periods exceeds 99 (for example 12 ×
	''' 9 = 108), the font shrinks to 60%, because the cell numbers in Picture1 take their size from
	''' this font.
	''' </summary>
	Private Sub PicY_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer
		Dim MidWeekWide As Single
		Dim MidWeekHeight As Single
		Dim StrLeftTwips As Single
		Dim StrTopTwips As Single
		Dim g As Graphics
		
		Call ClsP(PicY)
		g = Graphics.FromImage(PicY.Image)
		If Val(_Text2_0.Text) <= 12 And Val(_Text2_0.Text) > 0 Then
			MidWeekWide = PicY.Width / Val(_Text2_0.Text)
			MidWeekHeight = MidWeekWide
			If MidWeekWide > (PicY.Height) * 0.75 Then
				MidWeekWide = PicY.Height * 0.75
			End If
			
			PicY.Font = CFontSize(PicY.Font, 1 * MidWeekWide * 0.8)
			StrTopTwips = 0
			
			If gintOBIFLG > 0 Then
				If CShort(_Text2_0.Text) * CShort(_Text2_1.Text) > 99 Then
					PicY.Font = CFontSize(PicY.Font, MidWeekWide * 0.6)
					StrTopTwips = 0
				End If
			End If
			
			For Index = 1 To CShort(_Text2_0.Text)
				StrLeftTwips = MidWeekHeight * (Index - 1) + (1 * MidWeekHeight - 1 * MidWeekWide) * 0.33
                If gintOBIFLG <= 0 Then

                    ' A label starting with a weekday character is drawn as that single character
                    ' offset a third into its column. Any other label shows its first three
                    ' characters from the column's left edge plus 1.
                    Select Case Microsoft.VisualBasic.Left(pstrDay(Index), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            PSTRMaker(StrLeftTwips, StrTopTwips, PicY.Font, PicY.ForeColor, g, Microsoft.VisualBasic.Left(pstrDay(Index), 1))
                        Case Else
                            StrLeftTwips = MidWeekHeight * (Index - 1) + 1
                            PSTRMaker(StrLeftTwips, StrTopTwips, PicY.Font, PicY.ForeColor, g, Microsoft.VisualBasic.Left(pstrDay(Index), 3))
                    End Select

                End If
            Next
			
		End If
		
	End Sub
	''' <summary>
	''' Double-clicking the day summary opens the label editor, as button 0 does.
	''' </summary>
	Private Sub PicYoubi_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PicYoubi.DoubleClick
		Call Command2_Click(_Command2_0, New System.EventArgs())
	End Sub
	''' <summary>
	''' Joins the first character of each day label with commas, for example "月,火,水", when the count
	''' is 1..12.
	''' </summary>
	Private Sub PicYoubi_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer
		Dim Youbi As String
		Dim g As Graphics
		
		Youbi = ""
		Call ClsP(PicYoubi)
		g = Graphics.FromImage(PicYoubi.Image)
		If Val(_Text2_0.Text) <= 12 And Val(_Text2_0.Text) > 0 Then
			
			For Index = 1 To Val(_Text2_0.Text)
				Youbi = Youbi & Microsoft.VisualBasic.Left((pstrDay(Index)), 1)
				If Index < Val(_Text2_0.Text) Then
					Youbi = Youbi & ","
				End If
			Next 
			Call PSTRMaker(0, 0, PicYoubi.Font, PicYoubi.ForeColor, g, Youbi)
		End If
		
	End Sub
	
	''' <summary>
	''' Enter moves focus to the next field and is swallowed by setting the key to 0. A double quote
	''' is turned into a single quote, and character code -32408 is replaced by -32410.
	''' </summary>
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_0.KeyPress, _Text1_1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		
		If KeyAscii = 13 Then
			KeyAscii = 0
			Select Case Index
				Case 0
					_Text1_1.Focus()
				Case 1
					_Check1_0.Focus()
			End Select
		ElseIf KeyAscii = 34 Then 
			KeyAscii = 39
		ElseIf KeyAscii = -32408 Then 
			KeyAscii = -32410
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Enter validates the box through Text2_Leave and is swallowed. Focus moves on only when
	''' nothing is selected, and Text2_Sel selects all text on a rejection, so a rejected value
	''' keeps the focus.
	''' </summary>
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text2_0.KeyPress, _Text2_1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = 13 Then
			Call Text2_Leave(eventSender, New System.EventArgs())
			KeyAscii = 0
			If eventSender.SelectionLength = 0 Then
				Select Case Index
					Case 0
						_Text2_1.Focus()
					Case 1
						_Command2_0.Focus()
				End Select
			End If
			
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Validates a count box, seeds newly exposed grid columns or rows, and repaints the previews.
	''' Full-width digits are narrowed first, so "１２" becomes "12". On a rejection it shows a
	''' message, restores the global count, selects the text and exits; Finally still disposes the
	''' graphics.
	''' </summary>
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text2_0.Leave, _Text2_1.Leave
		Dim Index As Integer = eventSender.Tag
		Dim wIndex As Integer
		Dim zindex As Integer
		Dim MidWeekHight As Single
		Dim MidWeekWide As Single
		Dim StrTopTwips As Single
		Dim StrLeftTwips As Single
		Dim KIS As Single
		Dim g1, g2, g3, g4 As Graphics
		If PicY.Image Is Nothing Then Call ClsP(PicY)
		If PicYoubi.Image Is Nothing Then Call ClsP(PicYoubi)
		If PicJ.Image Is Nothing Then Call ClsP(PicJ)
		If PicJigen.Image Is Nothing Then Call ClsP(PicJigen)
		g1 = Graphics.FromImage(PicY.Image)
		
		g2 = Graphics.FromImage(PicYoubi.Image)
		
		g3 = Graphics.FromImage(PicJ.Image)
		g4 = Graphics.FromImage(PicJigen.Image)
		Try
		
		' Converts the text before IsNumeric and Val see it.
		eventSender.Text = StrConv(eventSender.Text, VbStrConv.Narrow)
		Select Case Index
			
			Case 0
				If IsNumeric(_Text2_0.Text) Then
					If Val(_Text2_0.Text) > 0 And Val(_Text2_0.Text) < 13 Then
						Call ClsP(PicYoubi)
						Call ClsP(PicY)
						MidWeekWide = (PicY.Width) / Val(_Text2_0.Text)
						MidWeekHight = MidWeekWide
						If MidWeekWide > (PicY.Height) * 0.6 Then
							MidWeekWide = 15 * (PicY.Height) / 20
						End If
						PicY.Font = CFontSize(PicY.Font, MidWeekWide)
						KIS = 15 * (PicY.Height) - 20 * MidWeekWide
						' Each day whose (d,0) marker is 0 gets periods 1..current count set to 1
						' in new mode, or to the global base values otherwise. The marker is then
						' set so this runs once per day, and a blank label takes the built-in
						' weekday name.
						For wIndex = 1 To Val(_Text2_0.Text)
							If pintKihon.iNM(wIndex, 0) = 0 Then
								For zindex = 1 To Val(_Text2_1.Text)
									If 定義.sinkiMODE = 0 Then
										pintKihon.iNM(wIndex, zindex) = 1
									Else
										pintKihon.iNM(wIndex, zindex) = 定義.gintKihon.iNM(wIndex, zindex)
									End If
								Next 
								pintKihon.iNM(wIndex, 0) = 1
							End If
							If pstrDay(wIndex) = "" Then pstrDay(wIndex) = 定義.gstrYOUBI(wIndex)
							
						Next wIndex
						pstrDay(0) = _Text2_0.Text
						' Records the accepted day count used by the click-range checks.
						Integer.TryParse(_Text2_0.Text, intworkDay)
						
					Else
						MsgBox("日数は１～１２の範囲で指定してください")
						_Text2_0.Text = CStr(定義.gintDay)
						Call Text2_Sel(_Text2_0)
						Exit Sub
					End If
				Else
					MsgBox("日数は数字で入力してください")
					_Text2_0.Text = CStr(定義.gintDay)
					Call Text2_Sel(_Text2_0)
					Exit Sub
				End If
			' Periods are handled like days. Unmarked periods are seeded across the current days,
			' and a blank label becomes the full-width number, so period 7 becomes "７".
			Case 1
				If IsNumeric(_Text2_1.Text) Then
					If Val(_Text2_1.Text) > 0 And Val(_Text2_1.Text) < 17 Then
						Call ClsP(PicJigen)
						Call ClsP(PicJ)
						' Example: a height of 240 with 8 periods gives 15*240/8/20 = 22.5, capped
						' at 15*width/20.
						MidWeekWide = (15 * PicJ.Height / Val(_Text2_1.Text)) / 20
						MidWeekHight = MidWeekWide
						If MidWeekWide > (15 * PicJ.Width) / 20 Then
							MidWeekWide = (15 * PicJ.Width) / 20
						End If
						
						PicJ.Font = CFontSize(PicJ.Font, MidWeekWide)
						For wIndex = 1 To Val(_Text2_1.Text)
							If pintKihon.iNM(0, wIndex) = 0 Then
								For zindex = 1 To Val(_Text2_0.Text)
									If 定義.sinkiMODE = 0 Then
										pintKihon.iNM(zindex, wIndex) = 1
									Else
										pintKihon.iNM(zindex, wIndex) = 定義.gintKihon.iNM(zindex, wIndex)
									End If
								Next 
								pintKihon.iNM(0, wIndex) = 1
							End If
							If pstrHour(wIndex) = "" Then pstrHour(wIndex) = StrConv(Trim(Str(wIndex)), VbStrConv.Wide)
							
							StrTopTwips = MidWeekHight * 20 * (wIndex - 1) + (MidWeekHight - MidWeekWide) * 10
							If Len(pstrHour(wIndex)) > 1 And StrLeftTwips > 10 Then
								StrLeftTwips = (15 * PicJ.Width) - 32 * MidWeekWide
								Call PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g3, Microsoft.VisualBasic.Left(pstrHour(wIndex), 1))
								StrLeftTwips = (15 * PicJ.Width) - 19 * MidWeekWide
								Call PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g3, Mid(pstrHour(wIndex), 2, 1))
							Else
								StrLeftTwips = (15 * PicJ.Width) - 20 * MidWeekWide
								Call PSTRMaker(StrLeftTwips, StrTopTwips, PicJ.Font, PicJ.ForeColor, g3, Microsoft.VisualBasic.Left(pstrHour(wIndex), 1))
							End If
							
							Call PSTRMaker(StrLeftTwips, StrTopTwips, PicJigen.Font, PicJigen.ForeColor, g3, Trim(pstrHour(wIndex)))
							
							If wIndex < Val(_Text2_1.Text) Then
								Call PSTRMaker(StrLeftTwips, StrTopTwips, PicJigen.Font, PicJigen.ForeColor, g4, ",")
							End If
						Next 
						pstrHour(0) = _Text2_1.Text
						Integer.TryParse(_Text2_1.Text, intworkHour)
						
						' Same enabling rule as in Load, but options that become disabled are also
						' unchecked, so a lunch choice never stays checked beyond the period
						' count.
						Select Case Val(_Text2_1.Text)
							Case 1 To 3
								_Option1_3.Enabled = False
								_Option1_4.Enabled = False
								_Option1_5.Enabled = False
								_Option1_8.Enabled = False
								_Option1_3.Checked = False
								_Option1_4.Checked = False
								_Option1_5.Checked = False
								_Option1_8.Checked = False
							Case 4
								_Option1_3.Enabled = True
								_Option1_4.Enabled = False
								_Option1_5.Enabled = False
								_Option1_8.Enabled = False
								_Option1_4.Checked = False
								_Option1_5.Checked = False
								_Option1_8.Checked = False
							Case 5
								_Option1_3.Enabled = True
								_Option1_4.Enabled = True
								_Option1_5.Enabled = False
								_Option1_8.Enabled = False
								_Option1_5.Checked = False
								_Option1_8.Checked = False
								
							Case 6 To 8
								_Option1_3.Enabled = True
								_Option1_4.Enabled = True
								_Option1_5.Enabled = True
								_Option1_8.Enabled = False
								_Option1_8.Checked = False
							Case 9 To 16
								_Option1_3.Enabled = True
								_Option1_4.Enabled = True
								_Option1_5.Enabled = True
								_Option1_8.Enabled = True
						End Select
						
					Else
						MsgBox("時限数は１～１６の範囲で指定してください")
						_Text2_1.Text = CStr(定義.gintHour)
						Call Text2_Sel(_Text2_1)
						Exit Sub
					End If
				Else
					MsgBox("時限数は数字で入力してください")
					_Text2_1.Text = CStr(定義.gintHour)
					Call Text2_Sel(_Text2_1)
					Exit Sub
				End If
		End Select
		' The previews are repainted before Picture1, whose font is derived from the PicY and PicJ
		' font sizes set here.
		Call PicY_Paint(PicY)
		Call PicJ_Paint(PicJ)
		Call PicYoubi_Paint(PicYoubi)
		Call PicJigen_Paint(PicJigen)
		
		KIS = 15 * (PicY.Height) - 20 * MidWeekWide
		Call Picture1_Paint(Picture1)
		System.Windows.Forms.Application.DoEvents()
		Finally
			g1.Dispose()
			g2.Dispose()
			g3.Dispose()
			g4.Dispose()
		End Try
		
	End Sub
	''' <summary>
	''' Selects the whole label on entry so typing replaces it; skipped before Load has set sFin.
	''' </summary>
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		If sFin = False Then Exit Sub
		
		If Text3.Text = "" Then Exit Sub
		Text3.SelectionStart = 0
		Text3.SelectionLength = Len(Text3.Text)
	End Sub
	
	''' <summary>
	''' Enter returns focus to the grid, and Text3_Leave then writes the text back. Key code 11
	''' writes the text into the active row, refocuses the grid on the last row, and re-places the
	''' box over ActivRow. Escape reloads the grid value before leaving, so the write-back stores it
	''' unchanged.
	''' </summary>
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		Select Case KeyCode
			Case 13
				GridYoubi.Enabled = True
				GridYoubi.Focus()
			Case 11
				GridYoubi.Item(0, ActivRow).Value = CStr(Text3.Text)
				If ActivRow + 1 = GridYoubi.RowCount Then
					GridYoubi.Enabled = True
					GridYoubi.Focus()
				End If
				Text3.Text = CStr(GridYoubi.Item(0, ActivRow).Value)
				Text3.Location = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Location
				Text3.Size = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Size
			Case System.Windows.Forms.Keys.Escape, 27
				Text3.Text = GridYoubi.Item(0, ActivRow).Value
				GridYoubi.Enabled = True
				GridYoubi.Focus()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Commits the overlay text to the active day row, hides the box and re-enables the grid.
	''' </summary>
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		If sFin = False Then Exit Sub
		GridYoubi.Item(0, ActivRow).Value = CStr(Text3.Text)
		Text3.Visible = False
		GridYoubi.Enabled = True
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Selects the whole period label on entry; skipped before Load has set sFin.
	''' </summary>
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		If sFin = False Then Exit Sub
		If Text4.Text = "" Then Exit Sub
		Text4.SelectionStart = 0
		Text4.SelectionLength = Len(Text4.Text)
	End Sub
	
	''' <summary>
	''' Same keys as Text3_KeyDown, applied to GridJigen.
	''' </summary>
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		Select Case KeyCode
			Case 13
				GridJigen.Enabled = True
				GridJigen.Focus()
			Case 11
				GridJigen.Item(0, ActivRow).Value = CStr(Text4.Text)
				If ActivRow + 1 = GridJigen.RowCount Then
					GridJigen.Enabled = True
					GridJigen.Focus()
				End If
				Text4.Text = CStr(GridJigen.Item(0, ActivRow).Value)
				Text4.Location = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Location
				Text4.Size = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Size
			Case System.Windows.Forms.Keys.Escape, 27
				Text4.Text = CStr(GridJigen.Item(0, ActivRow).Value)
				GridJigen.Enabled = True
				GridJigen.Focus()
				
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Commits the overlay text to the active period row, hides the box and re-enables the grid.
	''' </summary>
	Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
		If sFin = False Then Exit Sub
		GridJigen.Item(0, ActivRow).Value = CStr(Text4.Text)
		Text4.Visible = False
		GridJigen.Enabled = True
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	
End Class
