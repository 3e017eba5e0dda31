' Lets the user tick which classes take part in an elective, joint or split lesson, a meeting or
' an event, put the ticked classes in order, and then turn that choice into entries of 定義.Sentaku.
' Load builds one check box and one order box per class, lays them out in pages of 20-row columns,
' and seeds the ticks from a referenced entry or from the meeting class. Ticking, unticking and
' typing a number all keep prin.gintSenClass(i).iJUN a gap-free run 1..intTjunMax over the ticked
' classes. FormClosing reads closetype. The cancel path undoes through ItteModosi. The commit path
' copies the order into prin.WKintPrnOptClass and fills one entry, or one entry per class, pair or
' triple, depending on the chosen option.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSClassSEL
	Inherits System.Windows.Forms.Form
	'EF-IDEA用プロジェクトファイル
	'frmSClassSel.frm
	'専用に戻すボタンが違っていた件 ver.1.19.4.12 2012/05/23
	'選択授業のクラスを設定します。
	Dim closetype As Integer = 2
	''' <summary>
	''' Widest the form may become, kept in the ×15 units Load works in; it caps the form width and
	''' decides how many class columns fit on a page.
	''' </summary>
	Dim WidthMax As Integer
	''' <summary>
	''' One-based page now shown; the paging button advances it and wraps back to 1 after PageMax.
	''' </summary>
	Dim PageNow As Integer
	''' <summary>
	''' Number of 20-row columns that fit across the form width.
	''' </summary>
	Dim PageLow As Integer
	Dim PageMax As Integer
	''' <summary>
	''' Classes per page, PageLow times 20; class j is on page Int((j-1)/PagePer)+1.
	''' </summary>
	Dim PagePer As Integer
	Dim teaRes As Integer
	''' <summary>
	''' Highest order number handed out, which equals the number of ticked classes while the order
	''' stays gap-free; FormClosing caps it at 50.
	''' </summary>
	Dim intTjunMax As Integer
	''' <summary>
	''' Indexes of the class and the room used for a meeting (gintSNameSFlg = 8); both stay 0 in
	''' other modes.
	''' </summary>
	Dim kaigiCC, kaigiRR As Integer
	''' <summary>
	''' Both control arrays are indexed by class number from 1 to 定義.gintClass, and the shared
	''' handlers read that number from each control's Tag; the check box handler ignores a Tag of 0.
	''' </summary>
	Public chkSenPrn3() As System.Windows.Forms.CheckBox 'クラス名
	Public txtSenPrin() As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Moves class iTD to the position typed in its box and shifts the ticked classes in between by
	''' one, so the numbers stay a gap-free run. Example: with A=1, B=2, C=3, D=4, typing 2 for D
	''' shifts B to 3 and C to 4, then D becomes 2. Typing 3 for A instead shifts B to 1 and C to 2,
	''' then A becomes 3. An unchanged number matches neither branch and nothing moves.
	''' </summary>
	Private Sub gintSenClassR(ByVal iTD As Integer)
		Dim iB, i, j As Integer
		
		'順番の入れ替えを行います。
		If prin.gintSenClass(iTD).iJUN > VB.Val(txtSenPrin(iTD).Text) Then
			' Moving to an earlier position: ticked classes numbered from the new number up to,
			' but not including, the old one move one place later.
			i = VB.Val(txtSenPrin(iTD).Text) 'iJUN以上
			j = prin.gintSenClass(iTD).iJUN
			For iB = 1 To 定義.gintClass
				If prin.gintSenClass(iB).FLG = 1 Then
					If prin.gintSenClass(iB).iJUN >= i And prin.gintSenClass(iB).iJUN < j Then
						prin.gintSenClass(iB).iJUN = prin.gintSenClass(iB).iJUN + 1
						txtSenPrin(iB).Text = Trim(Str(prin.gintSenClass(iB).iJUN)) 'iJUN以上
					End If
				End If
			Next iB
			prin.gintSenClass(iTD).iJUN = i
			
		ElseIf prin.gintSenClass(iTD).iJUN < VB.Val(txtSenPrin(iTD).Text) Then 
			' Moving to a later position: ticked classes numbered above the old number, up to and
			' including the new one, move one place earlier.
			i = prin.gintSenClass(iTD).iJUN
			j = VB.Val(txtSenPrin(iTD).Text) 'iJUN以下
			For iB = 1 To 定義.gintClass
				If prin.gintSenClass(iB).FLG = 1 Then
					If prin.gintSenClass(iB).iJUN > i And prin.gintSenClass(iB).iJUN <= j Then
						prin.gintSenClass(iB).iJUN = prin.gintSenClass(iB).iJUN - 1
						txtSenPrin(iB).Text = Trim(Str(prin.gintSenClass(iB).iJUN)) 'iJUN以上
					End If
				End If
			Next iB
			prin.gintSenClass(iTD).iJUN = j
		End If
		
	End Sub
	
	''' <summary>
	''' Removes class iTD from the order. Its number is cleared, every class numbered at or above
	''' the old number moves down one, and intTjunMax becomes the largest number left. Example: with
	''' A=1, B=2, C=3, unticking B sets B to 0 and C to 2, and intTjunMax becomes 2.
	''' </summary>
	Private Sub gintSenClassD(ByVal iTD As Integer)
		Dim i, iB, iY As Integer
		
		' The old number is read before it is cleared below, since it marks where the gap starts.
		i = prin.gintSenClass(iTD).iJUN
		prin.gintSenClass(iTD).iJUN = 0
		prin.gintSenClass(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		'順番の入れ替えを行います。
		iY = 0
		For iB = 1 To 定義.gintClass
			If i <= prin.gintSenClass(iB).iJUN Then
				prin.gintSenClass(iB).iJUN = prin.gintSenClass(iB).iJUN - 1
				txtSenPrin(iB).Text = Trim(Str(prin.gintSenClass(iB).iJUN)) 'iJUN以上
			End If
			' The maximum is taken after the shift, so it reflects the closed-up order.
			If prin.gintSenClass(iB).iJUN > iY Then iY = prin.gintSenClass(iB).iJUN
		Next 
		intTjunMax = iY
		
	End Sub
	
	''' <summary>
	''' Writes the teacher list into LblTeach, each teacher followed by a lesson and, when present,
	''' a room in brackets. Element 0 of each WKintPrnOpt array holds its count in iNum. The lesson
	''' index j walks forward with the teacher index until the lessons run out. The last teacher
	''' also gets every lesson from its own index to the end, separated by 、.
	''' </summary>
	Private Sub lblPaint()
		Dim i, j As Integer
		Dim strDate As String
		
		j = 1
		LblTeach.Text = " "
		strDate = ""
		' The lesson and room arrays are given a size when they are Nothing, so element 0 exists
		' before the counts are read below.
		If prin.WKintPrnOptLesson Is Nothing Then ReDim Preserve prin.WKintPrnOptLesson(定義.gintLesson)
		If prin.WKintPrnOptRoom Is Nothing Then ReDim Preserve prin.WKintPrnOptRoom(定義.gintRoom)
		For i = 1 To prin.WKintPrnOptTeach(0).iNum
			' strDate keeps the last room suffix it was given, so a teacher past the room count
			' reuses the previous room's name.
			If i <= prin.WKintPrnOptRoom(0).iNum Then strDate = ":" & Trim(定義.Room(prin.WKintPrnOptRoom(i).iNum).strName)
			If i <> prin.WKintPrnOptTeach(0).iNum Then
				LblTeach.Text = LblTeach.Text & Trim(定義.Teach(prin.WKintPrnOptTeach(i).iNum).strName) & "(" & Trim(定義.Lesson(prin.WKintPrnOptLesson(j).iNum).strName) & strDate & ")"
				LblTeach.Text = LblTeach.Text & "、"
			Else
				If j < prin.WKintPrnOptLesson(0).iNum Then
					LblTeach.Text = LblTeach.Text & Trim(定義.Teach(prin.WKintPrnOptTeach(i).iNum).strName) & "("
					For j = i To prin.WKintPrnOptLesson(0).iNum
						LblTeach.Text = LblTeach.Text & Trim(定義.Lesson(prin.WKintPrnOptLesson(j).iNum).strName)
						If j < prin.WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & strDate & "、"
					Next 
					LblTeach.Text = LblTeach.Text & strDate & ")"
				Else
					LblTeach.Text = LblTeach.Text & Trim(定義.Teach(prin.WKintPrnOptTeach(i).iNum).strName) & "(" & Trim(定義.Lesson(prin.WKintPrnOptLesson(j).iNum).strName) & strDate & ")"
				End If
			End If
			' j stops at the last lesson, so further teachers repeat that lesson.
			If j < prin.WKintPrnOptLesson(0).iNum Then j = j + 1
		Next 
	End Sub
	
	''' <summary>
	''' Keeps the order in step with the tick. Ticking keeps an existing number or appends the class
	''' as intTjunMax+1. Unticking hands over to gintSenClassD, which closes the gap. Load, the
	''' grade combo and the select-all buttons set CheckState in code, so they all number classes
	''' through this handler in the order they tick them.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim strWork As String
		
		i = eventSender.Tag
		On Error Resume Next
		' Tag 0 is no class slot, so nothing is done.
		If i = 0 Then Exit Sub
		If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
			prin.gintSenClass(i).FLG = 1
			' A class that still has a number when ticked keeps it instead of taking a new one.
			If prin.gintSenClass(i).iJUN > 0 Then
				txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
			Else
				intTjunMax = intTjunMax + 1
				prin.gintSenClass(i).iJUN = intTjunMax
				txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
			End If
		Else
			Call gintSenClassD(i)
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Ticks every class whose strZoku1 equals the chosen grade text, after the user confirms.
	''' Items 0 and 1 are skipped; item 1 is the prompt item Load inserts. flg ends as 2 when
	''' nothing was asked or the user cancelled. It ends as 0 when the user confirmed but no class
	''' matched, which shows the not-found message, and as 1 when at least one class was ticked.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		
		Dim i As Integer
		Dim flg As Integer
		
		' Load disables the combo while filling it, so the selection changes made there return
		' here without a prompt.
		If Combo2.Enabled = False Then Exit Sub
		
		flg = 2
		If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
			Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
				Case MsgBoxResult.Ok
					flg = 0
					For i = 1 To 定義.gintClass
						If Trim(定義.Class_Renamed(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
							' Ticking fires chkSenPrn3_CheckStateChanged, which appends each
							' matched class to the order in class-number order.
							chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                            flg = 1
						End If
					Next 
				Case MsgBoxResult.Cancel
			End Select
		End If
        If flg = 0 Then MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        Exit Sub
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call MainAndSub.subHELPOpen("html/05051xwx.htm")
	End Sub
	
	''' <summary>
	''' Handles the six buttons by Tag: 0 confirms, 1 cancels, 2 ticks all, 3 unticks all and 4
	''' shows the next page; Tag 5 has no case here.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim l As Integer
		Dim strWork As String
		
		Select Case CInt(eventSender.Tag)
			Case 0 '印刷終了
				' Confirm closes only when 1 to 50 classes are ticked; closetype 1 makes
				' FormClosing take the commit path rather than the undo path.
				k = 0
				For j = 1 To 定義.gintClass
					If chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Checked Then
						k = k + 1
					End If
				Next 
				If k = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				ElseIf k > 50 Then 
					MsgBox("選択されているクラスの数が多すぎます。一つの選択授業には５０以下を目安にして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				Else
					closetype = 1
					Me.Close()
				End If
			Case 1 '取り消し
				
				Select Case MsgBox("選択授業の登録／変更をキャンセルしますか", MsgBoxStyle.YesNo, "選択授業の新規登録／変更")
					Case MsgBoxResult.Ok, MsgBoxResult.Yes
						' closetype 2 makes FormClosing undo the changes through ItteModosi.
						closetype = 2
						定義.GYOJIFLG = 4
						Me.Close()
					Case MsgBoxResult.No
						' No leaves the dialog open, and closetype 3 makes FormClosing cancel
						' the close that follows this click, once.
						closetype = 3
				End Select
			Case 2 '全て選択
				' Each change fires the check box handler. Ticking all appends the unticked
				' classes in class order after those already numbered, and unticking all removes
				' them one by one.
				For j = 1 To 定義.gintClass
					chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Checked
				Next 
			Case 3 '全て解除
				For j = 1 To 定義.gintClass
					chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next 
			Case 4 '表示領域切替
				' Hides the page now shown, advances PageNow with wrap-around, then shows the new
				' page. Example: 90 classes with PagePer 40 give pages 1-40, 41-80 and 81-90, and
				' from page 3 the next click goes back to page 1. The Exit For stops the last,
				' partly filled page at 定義.gintClass.
				For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > 定義.gintClass Then Exit For
					chkSenPrn3(j).Visible = False 'クラス名
					txtSenPrin(j).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > 定義.gintClass Then Exit For
					chkSenPrn3(j).Visible = True 'クラス名
					txtSenPrin(j).Visible = True
				Next 
                System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Sets the form up for the mode in gintSNameSFlg, builds and places the class controls,
	''' restores the stored order and then seeds the ticks.
	''' </summary>
	Private Sub frmSClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Growing Class_Renamed by one spare slot first lets meeting mode below append a new class
		' without resizing it again; InClass and InClass2 are grown there instead.
		ReDim Preserve 定義.Class_Renamed(定義.gintClass + 1)
		Dim i, j As Integer
		Dim strWork As String
        ' Meeting mode: finds a class and a room named like the current 定義.Sentaku entry or with
        ' one of the fixed meeting names, and creates either one when none exists.
        If gintSNameSFlg = 8 Then
            Me.Text = "会議のクラス設定"
            kaigiCC = 0 : kaigiRR = 0
            For i = 1 To 定義.gintClass
                If Trim(定義.Class_Renamed(i).strName) = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName) Or Trim(定義.Class_Renamed(i).strName) = "会議" Or Trim(定義.Class_Renamed(i).strName) = "会議室" Then
                    kaigiCC = i
                    Exit For
                End If
            Next i
            For i = 1 To 定義.gintRoom
                If Trim(定義.Room(i).strName) = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName) Or Trim(定義.Room(i).strName) = "会議" Or Trim(定義.Room(i).strName) = "会議室" Then
                    kaigiRR = i
                    Exit For
                End If
            Next i
            ' A new class is appended at 定義.gintClass, given the entry's name in all three name
            ' fields, and matched with blank InClass and InClass2 rows. CCHGFlg3 is then raised
            ' and the class combo of frmSJyugyo is passed to modShell.ClassCHG.
            If kaigiCC = 0 Then   '会議がクラスになければ作成する
                定義.gintClass = 定義.gintClass + 1
                kaigiCC = 定義.gintClass
                On Error Resume Next
                ReDim Preserve 定義.InClass(定義.gintClass + 1)
                ReDim Preserve 定義.InClass2(定義.gintClass + 1)
                System.Windows.Forms.Application.DoEvents()
                On Error Resume Next
                定義.Class_Renamed(定義.gintClass) = New 定義.tblClass(True)
                定義.Class_Renamed(定義.gintClass).intNum = 定義.gintClass
                定義.Class_Renamed(定義.gintClass).strName = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Class_Renamed(定義.gintClass).strName1 = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Class_Renamed(定義.gintClass).strName2 = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Class_Renamed(定義.gintClass).strsCHOOL = 定義.gstrGakkoFLG
                定義.Class_Renamed(定義.gintClass).intLEN = 1
                定義.Class_Renamed(定義.gintClass).iOPT.iNM = 定義.gintKihon.iNM.Clone
                定義.InClass(定義.gintClass) = New 定義.tblIN(True) : 定義.InClass2(定義.gintClass) = New 定義.tblIN2(True)


                '教室ナンバーも必要
                定義.CCHGFlg3 = 定義.CCHGFlg3 + 1
                Call modShell.ClassCHG(frmSJyugyo.comboC, 0)    'ComboクラスR　選択授業　クラス単位
            End If
            ' Same steps for the room, except that Room is grown here as well as InRoom and
            ' InRoom2.
            If kaigiRR = 0 Then   '会議がなければ作成する
                定義.gintRoom = 定義.gintRoom + 1
                kaigiRR = 定義.gintRoom
                On Error Resume Next
                ReDim Preserve 定義.Room(定義.gintRoom + 1)
                ReDim Preserve 定義.InRoom(定義.gintRoom + 1)
                ReDim Preserve 定義.InRoom2(定義.gintRoom + 1)
                System.Windows.Forms.Application.DoEvents()
                On Error Resume Next
                定義.Room(定義.gintRoom) = New 定義.tblClass(True)
                定義.Room(定義.gintRoom).intNum = 定義.gintRoom
                定義.Room(定義.gintRoom).strName = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Room(定義.gintRoom).strName1 = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Room(定義.gintRoom).strName2 = Trim(定義.Sentaku(MainAndSub.gintSNameSS).strName)
                定義.Room(定義.gintRoom).strsCHOOL = 定義.gstrGakkoFLG
                定義.Room(定義.gintRoom).intLEN = 1
                定義.Room(定義.gintRoom).iOPT.iNM = 定義.gintKihon.iNM.Clone
                定義.InRoom(定義.gintRoom) = New 定義.tblIN(True) : 定義.InRoom2(定義.gintRoom) = New 定義.tblIN2(True)


                '教室ナンバーも必要
                定義.RCHGFlg3 = 定義.RCHGFlg3 + 1
                Call modShell.RoomCHG(frmSJyugyo.comboR, 0)    'ComboクラスR　選択授業　クラス単位
            End If
        Else
            ' Event mode hides the three option frames, and the elective mode shows them.
            If gintSNameSFlg = 9 Or gintSNameSFlg = 10 Then '行事
                Me.Text = "行事のクラスを設定"
                _Option1_0.Checked = True
                Frame1.Visible = False
                Frame2.Visible = False
                Frame3.Visible = False
            Else
                Me.Text = "選択・合同・展開授業のクラス設定"
                _Option1_0.Checked = True
                Frame1.Visible = True
                Frame2.Visible = True
                Frame3.Visible = True
            End If
        End If
        Me.SuspendLayout()

        ' The code after these calls reads both arrays from index 1 to 定義.gintClass.
        CntMake.CheckBoxARM(chkSenPrn3, 定義.gintClass)
		CntMake.TextBoxARM(txtSenPrin, 定義.gintClass)
		
		'各種初期設定
		intTjunMax = 0
		' The order state starts fresh on each open, with the counter at 0.
		ReDim prin.gintSenClass(定義.gintClass + 1)
		_comSenPrn1_5.Visible = False
        'Combo2　学年用
        Combo2.Enabled = False
        ' Combo2 stays disabled while it is filled and the prompt item is selected, so
        ' Combo2_SelectedIndexChanged returns early.
        Call MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定") : Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        ' The position of each type in ComboZ matters, because Option1_CheckedChanged and the
        ' restore step later in Load refer to the types by index.
        ComboZ.Enabled = False
        ComboZ.Items.Clear()
        ComboZ.Items.Insert(0, "")
        ComboZ.Items.Insert(1, "同時展開")
        ComboZ.Items.Insert(2, "男女別展開")
        ComboZ.Items.Insert(3, "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)")
        ComboZ.Items.Insert(4, "少人数指導")
        ComboZ.Items.Insert(5, "習熟度別")
        ComboZ.Items.Insert(6, "選択")
        ComboZ.Items.Insert(7, "合同")
        ComboZ.Items.Insert(8, "総合")
        ComboZ.Items.Insert(9, "実習")
        ComboZ.Items.Insert(10, "抱き合わせ")
        ComboZ.Items.Insert(11, "会議")
        ComboZ.Items.Insert(12, "研修")
        ComboZ.Items.Insert(13, "その他")
        ComboZ.Items.Insert(14, "行事")
        _Option1_9.Checked = True

        If gintSNameSFlg = 0 Then
            Frame1.Visible = True
        Else
            Frame1.Visible = False
        End If

        ' Only print number 41 shows the extra button and moves the help button to make room for
        ' it.
        Select Case prin.gintPrnBANGO
            Case 41
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        On Error Resume Next
        ' Sizes below are worked in units 15 times the form's Width value. Multiplying by 15
        ' enters that scale, and 0.0666…, which is 1/15, leaves it. This first width, taken from
        ' MDI2019, sets WidthMax, the widest the form may become.
        Me.Width = 0.06666666666666667 * (15 * MDI2019.Width - (300 / 定義.GSngSysFntHRatio)) 'プリンタの有効領域が無効な値を返すWindowsVer指定の場合
        WidthMax = 15 * Me.Width
        ' More than 16 classes widen the form by 1600 units for every 20 classes plus a 1668-unit
        ' margin; otherwise the form is a fixed 480 square. Both are divided by GSngSysFntHRatio.
        If 定義.gintClass > 16 Then
            Me.Width = 0.06666666666666667 * ((Int(定義.gintClass / 20) + 1) * 1600 + 1668) / 定義.GSngSysFntHRatio
            Me.Height = 586.6666666666666 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 480 / 定義.GSngSysFntHRatio
            Me.Height = 480 / 定義.GSngSysFntHRatio
        End If
        ' If that width would reach WidthMax, the form is cut down to as many 1600-unit columns as
        ' fit and moved to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / 定義.GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintClass / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' A form narrower than 8300 units, scaled by the ratio, is widened to a fixed minimum.
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then Me.Width = 553.3333333333334 / 定義.GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        ' From the final width, PageLow columns fit across and each page holds 20 rows per column.
        ' PageMax = Int((gintClass-1)/PagePer)+1 rounds up. Example: PageLow 2 gives PagePer 40,
        ' and 90 classes give Int(89/40)+1 = 3 pages.
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageMax = Int((定義.gintClass - 1) / PagePer) + 1
        PageNow = 1
        ' The paging button shows only when there is more than one page, placed 200 units in from
        ' the right edge.
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = 0.06666666666666667 * (WidthMax - 200 - (15 * _comSenPrn1_4.Width))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

		For j = 1 To 定義.gintClass
			' Class names use a fixed system colour unless class colours are switched on, in which
			' case each class's lngColor is used.
			If 定義.gintCColorFlg = 0 Then
				chkSenPrn3(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(j).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(j).lngColor)
			End If
            ' Class j sits in slot r = (j-1) Mod PagePer, in row r Mod 20 + 1 and column Int(r/20)
            ' + 1. Rows are 280 units apart below a 2000-unit top margin, and columns are 1700
            ' apart. Example: with PagePer 40, class 25 gives r 24, row 5, column 2, and class 65
            ' lands in the same spot on page 2.
            chkSenPrn3(j).Top = 0.06666666666666667 * ((((j - 1) Mod PagePer) Mod 20 + 1) * 280 + 2000) / 定義.GSngSysFntHRatio
            chkSenPrn3(j).Left = 0.06666666666666667 * ((Int(((j - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 定義.GSngSysFntHRatio
            chkSenPrn3(j).Text = Trim(定義.Class_Renamed(j).strName)
            ' Only classes on the current page start visible.
            chkSenPrn3(j).Visible = Int(((j - 1) / PagePer)) + 1 = PageNow
			chkSenPrn3(j).TabIndex = j
			chkSenPrn3(j).Height = 13
			' Names of 6 or more characters get a tooltip with the full name and a font 2 points
			' smaller; names of 9 or more lose another 1.5 points.
			If VB.Len(Trim(定義.Class_Renamed(j).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(j), Trim(定義.Class_Renamed(j).strName))
				chkSenPrn3(j).Font = FandS.NFontSize(chkSenPrn3(j).Font, chkSenPrn3(j).Font.SizeInPoints - 2)
				If VB.Len(Trim(定義.Class_Renamed(j).strName)) >= 9 Then chkSenPrn3(j).Font = FandS.NFontSize(chkSenPrn3(j).Font, chkSenPrn3(j).Font.SizeInPoints - 1.5)
			End If
            txtSenPrin(j).Top = 0.06666666666666667 * ((((j - 1) Mod PagePer) Mod 20 + 1) * 280 + 2000) / 定義.GSngSysFntHRatio
			txtSenPrin(j).Width = 22
			' The order box sits directly to the left of its check box.
			txtSenPrin(j).Left = chkSenPrn3(j).Left - txtSenPrin(j).Width
            txtSenPrin(j).Visible = Int(((j - 1) / PagePer)) + 1 = PageNow
			txtSenPrin(j).TabIndex = j
			txtSenPrin(j).Height = 13
			' A stored order number is kept only if it lies in 1..gintClass; otherwise the class
			' is reset to unticked with no number.
			If prin.gintSenClass(j).iJUN > 0 And prin.gintSenClass(j).iJUN <= 定義.gintClass Then
				txtSenPrin(j).Text = Trim(Str(prin.gintSenClass(j).iJUN))
				prin.gintSenClass(j).FLG = 1
			Else
				prin.gintSenClass(j).iJUN = 0
				prin.gintSenClass(j).FLG = 0
				txtSenPrin(j).Text = ""
			End If
			' FLG 0 or 1 becomes Unchecked or Checked. CheckState is set before the handlers are
			' attached, so this restore does not run chkSenPrn3_CheckStateChanged. Removing each
			' handler before adding it leaves exactly one subscription per control.
			chkSenPrn3(j).CheckState = prin.gintSenClass(j).FLG
			RemoveHandler txtSenPrin(j).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(j).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(j).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(j).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(j).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(j).Leave, AddressOf txtSenPrin_Leave
			RemoveHandler chkSenPrn3(j).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(j).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
		Next 
		
		' The two- and three-period options open up only when gintSTANI allows them.
		If gintSTANI >= 2 Then _Option2_1.Enabled = True
		If gintSTANI >= 3 Then _Option2_2.Enabled = True
		' The counter restarts at 0, so the ticks made below through the handler are numbered 1,
		' 2, 3 in the order they happen.
		intTjunMax = 0
		
        If gintSNameSFlg = 8 Then
            '先頭で会議がなければ作成した分を選択
            chkSenPrn3(kaigiCC).CheckState = System.Windows.Forms.CheckState.Checked

        End If
		' When a reference entry gintSansyo is given, its classes are ticked in its CRLT row
		' order, which copies its class order. Class numbers out of range and classes already
		' ticked are skipped.
		If gintSansyo > 0 Then
			For j = 1 To 定義.Sentaku(gintSansyo).intCRLTMAX
				If 定義.Sentaku(gintSansyo).CRLT(j).intC > 0 And 定義.Sentaku(gintSansyo).CRLT(j).intC <= 定義.gintClass Then
					If chkSenPrn3(定義.Sentaku(gintSansyo).CRLT(j).intC).CheckState = System.Windows.Forms.CheckState.Unchecked Then
						chkSenPrn3(定義.Sentaku(gintSansyo).CRLT(j).intC).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				End If
			Next 
		End If
        ' If the entry's stored type text matches a ComboZ item, that item is selected. For a new
        ' elective (gintSNameSFlg 0) the item maps to a split option: index 2 gives Option1_5, 3
        ' gives Option1_3, 4 gives Option1_6, and the listed others give Option1_0. Index 13 and
        ' the other modes also end on Option1_0.
        If ComboZ.Items.Contains(Trim(定義.Sentaku(MainAndSub.gintSNameSS).JName(0))) = True Then
            ComboZ.SelectedIndex = ComboZ.Items.IndexOf(Trim(定義.Sentaku(MainAndSub.gintSNameSS).JName(0)))
            i = ComboZ.SelectedIndex
            If gintSNameSFlg = 0 Then
                Select Case i '新規選択授業・クラス
                    Case 0, 1, 5, 6, 7, 8, 9, 10, 12
                        _Option1_0.Checked = True
                    Case 2
                        _Option1_5.Checked = True
                    Case 3
                        _Option1_3.Checked = True
                    Case 4
                        _Option1_6.Checked = True
                End Select
            Else
                _Option1_0.Checked = True
            End If
            If i = 13 Then
                _Option1_0.Checked = True
            End If
        End If

        ' The controls are added only after all placement, inside SuspendLayout. Each order box is
        ' then brought to the front so it draws over a check box that overlaps it.
        Me.Controls.AddRange(chkSenPrn3)
        Me.Controls.AddRange(txtSenPrin)
        For i = 1 To 定義.gintClass
            txtSenPrin(i).BringToFront()
        Next
        Me.Enabled = True
        Me.ResumeLayout(False)
        ComboZ.Visible = True : ComboZ.Enabled = True
		Call lblPaint()
	End Sub
	
	''' <summary>
	''' Runs on every close, whichever way it was started, and closetype picks the path. It starts
	''' at 2, so a close by the window's own button also takes the undo path through ItteModosi,
	''' which repaints frmSJyugyo. A value of 3 cancels this close once. A value of 1 commits the
	''' selection into 定義.Sentaku.
	''' </summary>
	Private Sub frmSClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i, j, k, l, lp, iY As Integer
		
        ' FLG is taken from the boxes as they are now, so it matches the screen on every path.
        For i = 1 To 定義.gintClass
            If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintSenClass(i).FLG = 1
            Else
                prin.gintSenClass(i).FLG = 0
            End If
        Next i
		If closetype = 2 Then
			Call ItteModosi.sItteModosi()
			Call frmSJyugyo.grdSJyu_ALL()
			Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            MDI2019.Enabled = True
        ElseIf closetype = 3 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        Else

            Dim car As String
			' Builds the ordered list: slot i, for i up to intTjunMax, receives a copy of the
			' class numbered i, with iNum set to that class's index. Example: class 7 numbered 1
			' and class 3 numbered 2 give slot 1 iNum 7 and slot 2 iNum 3. Slots past the count
			' are cleared, and slot 0's iNum holds the count.
			ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
			' At most 50 classes are carried over, the same limit the confirm button enforces.
			If intTjunMax > 50 Then intTjunMax = 50
			For i = 1 To 定義.gintClass
				If i <= intTjunMax Then
					For j = 1 To 定義.gintClass
						If prin.gintSenClass(j).iJUN = i Then
							prin.WKintPrnOptClass(i) = prin.gintSenClass(j).Clones
							prin.WKintPrnOptClass(i).iNum = j
							Exit For
						End If
					Next 
				Else
					prin.WKintPrnOptClass(i).FLG = 0
					prin.WKintPrnOptClass(i).iNum = 0
				End If
			Next 
			' intTjunMaxMAX keeps the largest count seen so far, and the single-entry branch below
			' pads CRLT rows up to it.
			If intTjunMax > 定義.intTjunMaxMAX Then 定義.intTjunMaxMAX = intTjunMax
			
			prin.WKintPrnOptClass(0).iNum = intTjunMax
			
			' l is the number of consecutive periods chosen: 1, 2 or 3.
			l = 1
            If _Option2_1.Checked = True Then '連続２時間授業受講が指定されている
                l = 2
            ElseIf _Option2_2.Checked = True Then    '連続３時間授業受講が指定されている
                l = 3
            End If

			' For Option1_6 the period count is multiplied by the number of teachers, and each
			' CRLT row's jFlg gets that many leading ○ marks.
			If _Option1_6.Checked Then
                定義.Sentaku(gintSNameSS).JYU.numMAX = 定義.Sentaku(gintSNameSS).JYU.numMAX * prin.WKintPrnOptTeach(0).iNum
                For j = 0 To 定義.Sentaku(gintSNameSS).intCRLTMAX
                    Mid(定義.Sentaku(gintSNameSS).CRLT(j).jFlg, 1, 定義.Sentaku(gintSNameSS).JYU.numMAX) = New String("○"c, 定義.Sentaku(gintSNameSS).JYU.numMAX)
                Next
            End If
            ' Numbers the periods and marks groups of l consecutive ones: 31 starts a group, 32 is
            ' inside one, 33 ends one, and 30 is a lone period. Every period in a group takes the
            ' first one's intJnum. Example: numMAX 5 and l 2 give 31, 33, 31, 33, 30 with intJnum
            ' 1, 1, 3, 3, 5; periods after the last full group stay 30.
            For i = 1 To 定義.Sentaku(gintSNameSS).JYU.numMAX
                定義.Sentaku(gintSNameSS).JYU.intJnum(i) = i : 定義.Sentaku(gintSNameSS).JYU.intKnum(i) = i
                If l <= 1 Then
                    定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 30 '普通
                Else
                    If i > Int(定義.Sentaku(gintSNameSS).JYU.numMAX / l) * l Then
                        定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 30 '普通
                    ElseIf l > 1 Then
                        If (i Mod l) = 1 Then
                            定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 31 '連続はじまり
                        ElseIf (i Mod l) = 0 Then
                            定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 33 '連続おわり
                            定義.Sentaku(gintSNameSS).JYU.intJnum(i) = 定義.Sentaku(gintSNameSS).JYU.intJnum(i - 1)
                        Else
                            定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 32 '連続　途中
                            定義.Sentaku(gintSNameSS).JYU.intJnum(i) = 定義.Sentaku(gintSNameSS).JYU.intJnum(i - 1)
                        End If
                    Else
                        定義.Sentaku(gintSNameSS).JYU.intHOPT(i) = 30 '普通
                    End If
                End If
            Next i
			
			' Single entry: the plain or event option, fewer than 2 classes, or a pair option with
			' fewer than 3 classes. All of these keep the chosen classes in one entry, with one
			' CRLT row per class in order.
			If _Option1_0.Checked Or _Option1_9.Checked Or intTjunMax < 2 Or (_Option1_1.Checked And intTjunMax < 3) Or (_Option1_5.Checked And intTjunMax < 3) Then
				If 定義.Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then 定義.Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
				For i = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
					If i <= intTjunMax Then
						定義.Sentaku(gintSNameSS).CRLT(i).intC = prin.WKintPrnOptClass(i).iNum
                        ' In meeting mode the meeting class gets the meeting room.
                        If gintSNameSFlg = 8 And prin.WKintPrnOptClass(i).iNum = kaigiCC Then 定義.Sentaku(gintSNameSS).CRLT(i).intR = kaigiRR
                        ' A row without a room takes the lesson's room. Failing that it takes a
                        ' room whose name equals the class name, and failing that the class number
                        ' is used as the room number.
                        If 定義.Sentaku(gintSNameSS).CRLT(i).intR = 0 Then
                            If 定義.Lesson(定義.Sentaku(gintSNameSS).CRLT(i).intL).intRoom > 0 Then
                                定義.Sentaku(gintSNameSS).CRLT(i).intR = 定義.Lesson(定義.Sentaku(gintSNameSS).CRLT(i).intL).intRoom
                            Else
                                k = 0
                                For j = 1 To 定義.gintRoom
                                    If Trim(定義.Class_Renamed(定義.Sentaku(gintSNameSS).CRLT(i).intC).strName) = Trim(定義.Room(j).strName) Then
                                        k = j
                                        Exit For
                                    End If
                                Next j
                                If k = 0 Then
                                    定義.Sentaku(gintSNameSS).CRLT(i).intR = 定義.Sentaku(gintSNameSS).CRLT(i).intC
                                Else
                                    定義.Sentaku(gintSNameSS).CRLT(i).intR = k
                                End If
                            End If
                        End If
                        定義.Sentaku(gintSNameSS).CRLT(i).jFlg = 定義.Sentaku(gintSNameSS).CRLT(0).jFlg
					Else
						定義.Sentaku(gintSNameSS).CRLT(i).intC = 0
					End If
				Next 
                ' Rows past the count, up to the widest count seen, repeat the previous row's
                ' class. A missing room there falls back the same way but ends at kaigiRR, which
                ' is 0 outside meeting mode.
                If 定義.intTjunMaxMAX > 定義.Sentaku(gintSNameSS).intCRLTMAX Then 定義.Sentaku(gintSNameSS).intCRLTMAX = 定義.intTjunMaxMAX
				If 定義.Sentaku(gintSNameSS).intCRLTMAX > intTjunMax Then
					For i = intTjunMax + 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
						定義.Sentaku(gintSNameSS).CRLT(i).intC = 定義.Sentaku(gintSNameSS).CRLT(i - 1).intC
                        If 定義.Sentaku(gintSNameSS).CRLT(i).intR = 0 Then
                            If 定義.Lesson(定義.Sentaku(gintSNameSS).CRLT(i).intL).intRoom > 0 Then
                                定義.Sentaku(gintSNameSS).CRLT(i).intR = 定義.Lesson(定義.Sentaku(gintSNameSS).CRLT(i).intL).intRoom
                            Else
                                k = 0
                                For j = 1 To 定義.gintRoom
                                    If Trim(定義.Class_Renamed(定義.Sentaku(gintSNameSS).CRLT(i).intC).strName) = Trim(定義.Room(j).strName) Then
                                        k = j
                                        Exit For
                                    End If
                                Next j
                                If k = 0 Then
                                    定義.Sentaku(gintSNameSS).CRLT(i).intR = kaigiRR
                                Else
                                    定義.Sentaku(gintSNameSS).CRLT(i).intR = k
                                End If
                            End If
                        End If
                    Next 
				End If
				' Teacher and lesson numbers left at 0 are copied down from the row above,
				' starting from row 0.
				For i = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
					If 定義.Sentaku(gintSNameSS).CRLT(i).intT = 0 Then 定義.Sentaku(gintSNameSS).CRLT(i).intT = 定義.Sentaku(gintSNameSS).CRLT(i - 1).intT
					If 定義.Sentaku(gintSNameSS).CRLT(i).intL = 0 Then 定義.Sentaku(gintSNameSS).CRLT(i).intL = 定義.Sentaku(gintSNameSS).CRLT(i - 1).intL
				Next 
				
				'空白ｶﾗ変更
				For i = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
					' Row names follow gintSNameNFlg: 0 uses the entry name, 1 the row's lesson
					' name, and other values keep the existing name.
					If gintSNameNFlg = 0 Then
						定義.Sentaku(gintSNameSS).JName(i) = Trim(定義.Sentaku(gintSNameSS).strName)
					ElseIf gintSNameNFlg = 1 Then 
						定義.Sentaku(gintSNameSS).JName(i) = Trim(定義.Lesson(定義.Sentaku(gintSNameSS).CRLT(i).intL).strName)
					Else
						定義.Sentaku(gintSNameSS).JName(i) = Trim(定義.Sentaku(gintSNameSS).JName(i))
					End If
				Next 
				' The grid gets one row per chosen class plus two.
				frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
				
			ElseIf _Option1_3.Checked Or _Option1_6.Checked Then 
                ' One entry per class: the entry at gintSNameSS is cloned into the slots after it,
                ' and entry j takes the (j+1)-th chosen class in row 1. Example: 3 classes give
                ' entries gintSNameSS to gintSNameSS+2, and gintSJyugyo grows by 2.
                iY = intTjunMax
				ReDim Preserve 定義.Sentaku(gintSNameSS + iY + 1)
				For j = gintSNameSS + 1 To gintSNameSS + iY -1
					定義.Sentaku(j) = 定義.Sentaku(gintSNameSS).Clones
				Next 
				
				For j = 0 To iY - 1
                    ' With gintAutoNUM 0, each entry's name gets its one-based position appended,
                    ' so an entry named Math becomes Math1, Math2 and Math3, the original
                    ' included.
                    If 定義.gintAutoNUM = 0 Then
                        定義.Sentaku(gintSNameSS + j).strName = Trim(定義.Sentaku(gintSNameSS + j).strName) & Trim(Str(j + 1))
                    End If
					i = j + 1
					定義.Sentaku(gintSNameSS + j).CRLT(1).intC = prin.WKintPrnOptClass(i).iNum
					' Here an empty room skips the lesson's room and goes straight to the name
					' match, then to the class number.
					If 定義.Sentaku(gintSNameSS + j).CRLT(1).intR = 0 Then
						k = 0
                        For l = 1 To 定義.gintRoom
							If Trim(定義.Class_Renamed(定義.Sentaku(gintSNameSS + j).CRLT(1).intC).strName) = Trim(定義.Room(l).strName) Then
								k = l
								Exit For
							End If
						Next l
                        If k = 0 Then
                            定義.Sentaku(gintSNameSS + j).CRLT(1).intR = 定義.Sentaku(gintSNameSS + j).CRLT(1).intC
                        Else
                            定義.Sentaku(gintSNameSS + j).CRLT(1).intR = k
                        End If
                    End If
                    定義.Sentaku(gintSNameSS + j).CRLT(1).jFlg = 定義.Sentaku(gintSNameSS + j).CRLT(0).jFlg.Clone
					' Extra rows repeat row 1's class and fill an empty room from the row above.
					If 定義.Sentaku(gintSNameSS + j).intCRLTMAX > 1 Then
                        For i = 2 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
                            定義.Sentaku(gintSNameSS + j).CRLT(i).intC = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intC
                            If 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intR
                        Next
                    End If
					For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
						If 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intT
						If 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intL
					Next 
					
					For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
						If gintSNameNFlg = 0 Then
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).strName)
						ElseIf gintSNameNFlg = 1 Then 
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Lesson(定義.Sentaku(gintSNameSS + j).CRLT(i).intL).strName)
						Else
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).JName(i))
						End If
					Next 
				Next 
				定義.gintSJyugyo = 定義.gintSJyugyo + iY -1
				' SentakuCHG2 is called once all new entries are in place.
				Call frmSJyugyo.SentakuCHG2()
			ElseIf _Option1_1.Checked Or _Option1_5.Checked Then 
                If 定義.Sentaku(gintSNameSS).intCRLTMAX < 2 Then 定義.Sentaku(gintSNameSS).intCRLTMAX = 2
                ' Pairs: Int(count/2 + 0.5) rounds up, so 5 classes give 3 entries.
                iY = Int(intTjunMax / 2 + 0.5)
				ReDim Preserve 定義.Sentaku(gintSNameSS + iY)
				For j = gintSNameSS + 1 To gintSNameSS + iY -1
					定義.Sentaku(j) = 定義.Sentaku(gintSNameSS).Clones
				Next 
				
				For j = 0 To iY - 1
                    If 定義.gintAutoNUM = 0 Then
                        定義.Sentaku(gintSNameSS + j).strName = Trim(定義.Sentaku(gintSNameSS + j).strName) & Trim(Str(j + 1))
                    End If
					' Entry j takes classes 2j+1 and 2j+2. When the count is odd, row 2 of the
					' last entry repeats row 1, so 5 classes give (1,2), (3,4) and (5,5).
					For k = 1 To 2
						If j * 2 + k > intTjunMax Then
							i = j * 2 + k
                            定義.Sentaku(gintSNameSS + j).CRLT(k).intC = 定義.Sentaku(gintSNameSS + j).CRLT(k - 1).intC
                            If 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 定義.Sentaku(gintSNameSS + j).CRLT(k - 1).intR
                            定義.Sentaku(gintSNameSS + j).CRLT(k).jFlg = 定義.Sentaku(gintSNameSS + j).CRLT(0).jFlg
                        Else
							i = j * 2 + k
							定義.Sentaku(gintSNameSS + j).CRLT(k).intC = prin.WKintPrnOptClass(i).iNum
							If 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 0 Then
								l = 0
                                For lp = 1 To 定義.gintRoom
                                    If Trim(定義.Class_Renamed(定義.Sentaku(gintSNameSS + j).CRLT(k).intC).strName) = Trim(定義.Room(lp).strName) Then
										l = lp
										Exit For
									End If
								Next lp
                                If l = 0 Then
                                    定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 定義.Sentaku(gintSNameSS + j).CRLT(k).intC
                                Else
                                    定義.Sentaku(gintSNameSS + j).CRLT(k).intR = l
                                End If
                            End If
                            定義.Sentaku(gintSNameSS + j).CRLT(k).jFlg = 定義.Sentaku(gintSNameSS + j).CRLT(0).jFlg
                        End If
					Next 
					If 定義.Sentaku(gintSNameSS + j).intCRLTMAX > 2 Then
                        For i = 3 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
                            定義.Sentaku(gintSNameSS + j).CRLT(i).intC = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intC
                            If 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intR
                        Next
                    End If
					For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
						If 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intT
						If 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intL
					Next 
					
					For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
						If gintSNameNFlg = 0 Then
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).strName)
						ElseIf gintSNameNFlg = 1 Then 
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Lesson(定義.Sentaku(gintSNameSS + j).CRLT(i).intL).strName)
						Else
							定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).JName(i))
						End If
					Next 
				Next 
				定義.gintSJyugyo = 定義.gintSJyugyo + iY -1
				Call frmSJyugyo.SentakuCHG2()
			ElseIf _Option1_2.Checked Then 
                If 定義.Sentaku(gintSNameSS).intCRLTMAX < 3 Then 定義.Sentaku(gintSNameSS).intCRLTMAX = 3
                ' In Visual Basic True is -1, so subtracting the comparison adds one whenever
                ' there is a remainder and rounds up: 7 classes give 2 - (-1) = 3 entries.
                iY = Int(intTjunMax / 3) - (intTjunMax Mod 3 > 0)
                ReDim Preserve 定義.Sentaku(gintSNameSS + iY)
                For j = gintSNameSS + 1 To gintSNameSS + iY -1
                    定義.Sentaku(j) = 定義.Sentaku(gintSNameSS).Clones
                Next

                For j = 0 To iY - 1
                    If 定義.gintAutoNUM = 0 Then
                        定義.Sentaku(gintSNameSS + j).strName = Trim(定義.Sentaku(gintSNameSS + j).strName) & Trim(Str(j + 1))
                    End If
                    ' Rows 1 to 3 of entry j take classes 3j+1 to 3j+3, and a missing class
                    ' repeats the row above, so 7 classes give (1,2,3), (4,5,6) and (7,7,7).
                    For k = 1 To 3
                        If j * 3 + k > intTjunMax Then
                            i = j * 3 + k
                            定義.Sentaku(gintSNameSS + j).CRLT(k).intC = 定義.Sentaku(gintSNameSS + j).CRLT(k - 1).intC
                            If 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 定義.Sentaku(gintSNameSS + j).CRLT(k - 1).intR
                            定義.Sentaku(gintSNameSS + j).CRLT(k).jFlg = 定義.Sentaku(gintSNameSS + j).CRLT(0).jFlg
                        Else
                            i = j * 3 + k
                            定義.Sentaku(gintSNameSS + j).CRLT(k).intC = prin.WKintPrnOptClass(i).iNum
                            If 定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 0 Then
                                l = 0
                                For lp = 1 To 定義.gintRoom
                                    If Trim(定義.Class_Renamed(定義.Sentaku(gintSNameSS + j).CRLT(k).intC).strName) = Trim(定義.Room(lp).strName) Then
                                        l = lp
                                        Exit For
                                    End If
                                Next lp
                                If l = 0 Then
                                    定義.Sentaku(gintSNameSS + j).CRLT(k).intR = 定義.Sentaku(gintSNameSS + j).CRLT(k).intC
                                Else
                                    定義.Sentaku(gintSNameSS + j).CRLT(k).intR = l
                                End If
                            End If
                            定義.Sentaku(gintSNameSS + j).CRLT(k).jFlg = 定義.Sentaku(gintSNameSS + j).CRLT(0).jFlg
                        End If
                    Next
                    If 定義.Sentaku(gintSNameSS + j).intCRLTMAX > 3 Then
                        For i = 4 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
                            定義.Sentaku(gintSNameSS + j).CRLT(i).intC = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intC
                            If 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intR = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intR
                        Next
                    End If
                    For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
                        If 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intT = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intT
                        If 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 0 Then 定義.Sentaku(gintSNameSS + j).CRLT(i).intL = 定義.Sentaku(gintSNameSS + j).CRLT(i - 1).intL
                    Next

                    For i = 1 To 定義.Sentaku(gintSNameSS + j).intCRLTMAX
                        If gintSNameNFlg = 0 Then
                            定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).strName)
                        ElseIf gintSNameNFlg = 1 Then
                            定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Lesson(定義.Sentaku(gintSNameSS + j).CRLT(i).intL).strName)
                        Else
                            定義.Sentaku(gintSNameSS + j).JName(i) = Trim(定義.Sentaku(gintSNameSS + j).JName(i))
                        End If
                    Next
                Next
                定義.gintSJyugyo = 定義.gintSJyugyo + iY -1
                Call frmSJyugyo.SentakuCHG2()
            End If
			
			' Every commit path ends by repainting frmSJyugyo and returning OK.
			Call frmSJyugyo.grdSJyu_ALL()
			Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        ' Reached by the undo and commit paths only; the meeting note shows only after a commit.
        MDI2019.Enabled = True
        If gintSNameSFlg = 8 And closetype <> 2 Then MsgBox("会議を登録しました。会議の曜日と時間を指定する場合は、選択授業のウインドウで確定授業として配置します", MsgBoxStyle.OkOnly, "登録終了")
	End Sub
	
	''' <summary>
	''' When a split option becomes checked, ComboZ is set to the matching type by Tag: 0, 1 and 2
	''' give item 1, 3 gives 3, 5 gives 2 and 6 gives 4; other tags leave it alone. The unchecking
	''' half of each change is ignored.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_9.CheckedChanged, _Option1_6.CheckedChanged, _Option1_5.CheckedChanged, _Option1_3.CheckedChanged, _Option1_2.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged
		Dim i As Integer
		
		If eventSender.Checked Then
			i = eventSender.Tag
			If ComboZ.Visible Then
                Select Case i
                    Case 0 : ComboZ.SelectedIndex = 1
                    Case 1 : ComboZ.SelectedIndex = 1
                    Case 2 : ComboZ.SelectedIndex = 1
                    Case 3 : ComboZ.SelectedIndex = 3
                    Case 5 : ComboZ.SelectedIndex = 2
                    Case 6 : ComboZ.SelectedIndex = 4
                End Select
			End If
		End If
	End Sub
	
	''' <summary>
	''' Entering an empty order box ticks its class, which numbers it through the check box handler.
	''' The static flag stops a second entry while that runs. The Accept and Cancel buttons are
	''' taken away so Enter and Esc reach txtSenPrin_KeyPress instead of closing the form.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim i As Integer
		Static isRunning As Boolean
		
		i = eventSender.Tag
		If isRunning Then Exit Sub
		isRunning = True
		If txtSenPrin(i).Text = "" Then
			chkSenPrn3(i).CheckState = 1
		End If
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing
		
		Call MainAndSub.Text_Sel(txtSenPrin(i))
		isRunning = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		' Enter commits the number, while Esc first restores the class's stored number and then
		' commits it. Both then move focus to the confirm button, and a key code of 0 swallows the
		' key.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim i As Integer
		
		i = eventSender.Tag
		If KeyAscii = 13 Then
			KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(i), New System.EventArgs())
            _comSenPrn1_0.Focus()
		ElseIf KeyAscii = 27 Then 
			txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
			KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(i), New System.EventArgs())
            _comSenPrn1_0.Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim i As Integer
		Static isRunning As Boolean
		
		i = eventSender.Tag
		If isRunning Then Exit Sub
		isRunning = True
		'順番の入れ替えを行います。
		txtSenPrin(i).Text = StrConv(txtSenPrin(i).Text, VbStrConv.Narrow)
		' An emptied box unticks the class, which removes it from the order.
		If txtSenPrin(i).Text = "" Then
			chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else 
			' Out-of-range numbers are clamped: a number above intTjunMax becomes intTjunMax, and
			' one below 1 falls back to the stored number. Example: with 4 classes, 9 becomes 4
			' and 0 keeps the old number.
			If VB.Val(txtSenPrin(i).Text) > intTjunMax Then txtSenPrin(i).Text = Trim(Str(intTjunMax))
			If VB.Val(txtSenPrin(i).Text) < 1 Then txtSenPrin(i).Text = Trim(Str(prin.gintSenClass(i).iJUN))
            Call gintSenClassR(i)
		End If
		
		' Restores the buttons removed in txtSenPrin_Enter.
		Me.AcceptButton = _comSenPrn1_0
		Me.CancelButton = _comSenPrn1_1
		isRunning = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Every text change stores the type text straight into JName(0) of the current entry.
	''' </summary>
	Private Sub ComboZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.TextChanged
		Call ComboZ_Leave(ComboZ, New System.EventArgs())
	End Sub
	
	Private Sub ComboZ_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.SelectedIndexChanged
		
	End Sub
	
	''' <summary>
	''' Enter and Esc both store the text and are swallowed, and a typed double quote is replaced by
	''' a single quote.
	''' </summary>
	Private Sub ComboZ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboZ.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			KeyAscii = 0
			Call ComboZ_Leave(ComboZ, New System.EventArgs())
		ElseIf KeyAscii = 27 Then
			KeyAscii = 0
			Call ComboZ_Leave(ComboZ, New System.EventArgs())
		ElseIf KeyAscii = Asc("""") Then
			KeyAscii = Asc("'")
		ElseIf KeyAscii = -32408 Then
			KeyAscii = -32410
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub ComboZ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.Leave
		
		定義.Sentaku(gintSNameSS).JName(0) = ComboZ.Text
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    ''' <summary>
    ''' The class controls are created at run time, so they are disposed here when the form closes.
    ''' </summary>
    Private Sub frmSClassSEL_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Me.chkSenPrn3, Sub(cBX As CheckBox)
                                         cBX.Dispose()
                                     End Sub)
        Array.ForEach(Me.txtSenPrin, Sub(tBX As TextBox)
                                         tBX.Dispose()
                                     End Sub)
        GC.Collect()
    End Sub
End Class
