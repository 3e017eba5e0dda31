' Shows a dialog for entering the name, two abbreviations, unit count and kind of one entry in the
' shared Sentaku array (the entry at gintSNameSS), with gintSNameSFlg choosing the mode at load
' time. The kind combo is written back into the entry's JName(0) whenever its text changes. The
' buttons and text editing set iMODE, and FormClosing acts on it: it cancels, asks the user, or
' copies the inputs into the globals and the Sentaku entry before opening the teacher selection
' dialog. The main window mdi2019 stays disabled from load until a closing path enables it again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSName
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Closing action: 1 is cancel, 2 is save and continue, and 0 means a text box was edited, so
	''' closing first asks the user what to do.
	''' </summary>
	Dim iMODE As Integer
	
	''' <summary>
	''' Index 0 means no reference, so each later item index equals its Sentaku index.
	''' </summary>
	Private Sub SentakuCHG()
		ComboS.Enabled = False
		
		ComboS.Items.Clear()
        ComboS.Items.Insert(0, "参照しない")
		
        If gintSJyugyo > 0 Then
            Dim ij As Integer
            ' Under Option Strict Off, True converts to -1, so in new mode (flag 0) the last entry
            ' is left out. With gintSJyugyo = 5, new mode lists entries 1..4 and the other modes
            ' list 1..5.
            For ij = 1 To gintSJyugyo + (gintSNameSFlg = 0)
                ComboS.Items.Insert(ij, VB.Trim(Sentaku(ij).strName))
            Next ij
        End If
		
		ComboS.SelectedIndex = 0
		ComboS.Visible = True
		
		ComboS.Enabled = True
		
	End Sub
	
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' CheckState 1 is Checked. Calling the selection handler directly keeps gintSansyo and
        ' ComboZ in step even when the index does not change.
        If Check1.CheckState = 1 Then
            _Label1_3.Enabled = True
            ComboS.Enabled = True
            ComboS_SelectedIndexChanged(ComboS, New System.EventArgs())
            If ComboS.SelectedIndex = 0 Then
                ' Falls back to the last listed entry. In new mode that is entry gintSJyugyo - 1.
                ComboS.SelectedIndex = gintSJyugyo - 1
            End If
        Else
            _Label1_3.Enabled = False
            ComboS.Enabled = False
            
        End If
		
	End Sub
	
    Private Sub ChkKaigi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkKaigi.CheckStateChanged
        
        '会議科目チック
        gintKaigiCNT = ChkKaigi.CheckState
		
	End Sub
	
    Private Sub ComboS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.SelectedIndexChanged
        System.Windows.Forms.Application.DoEvents()
        
        ' The guard skips the programmatic index changes made during load while the combo is
        ' disabled.
        If ComboS.Enabled = True And ComboS.SelectedIndex >= 0 Then
            gintSansyo = ComboS.SelectedIndex
            ' The kind is looked up from the entry being edited (gintSNameSS), not from the
            ' selected reference entry. An unknown kind falls back to item 1.
            If ComboZ.Items.Contains(VB.Trim(Sentaku(gintSNameSS).JName(0))) = True Then
                ComboZ.SelectedIndex = ComboZ.Items.IndexOf(VB.Trim(Sentaku(gintSNameSS).JName(0)))
            Else
                ComboZ.SelectedIndex = 1
            End If

        End If
	End Sub
	
    Private Sub ComboS_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.Leave
        
        ComboS_SelectedIndexChanged(ComboS, New System.EventArgs())
		
	End Sub
	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click
        ' Both buttons share this handler, and the Tag tells them apart. Closing then runs
        ' FormClosing, which acts on iMODE.
        Dim Index As Integer = CInt(eventSender.Tag)
        Sentaku(gintSNameSS).JName(0) = ComboZ.Text
        

        Select Case Index
            Case 0  'キャンセルボタン
                iMODE = 1
                Me.Close()
            Case 1  '次へボタン
                iMODE = 2
                Me.Close()
        End Select
		
	End Sub
	
    Private Sub frmSName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Scales the design size by the system font ratio. For example, a ratio of 1.5 gives
        ' height 240 and width 160.
        Me.Height = 360 / GSngSysFntHRatio
        Me.Width = 240 / GSngSysFntHRatio
        
        gintSansyo = 0
        Check1.CheckState = CheckState.Unchecked
        iMODE = 1
        ' Disables the main window while this dialog is open. Only the cancel, No and blank-entry
        ' paths in FormClosing enable it again.
        mdi2019.Enabled = False
        
        Call CenterToParent()
        
        _TextName_0.Text = gstrSNAME '新しい授業名
        _TextName_1.Text = gstrSNAME1 '新しい授業略称名１
        _TextName_2.Text = gstrSNAME2 '新しい授業略称2名
        
        SentakuCHG()
        
        _Label1_3.Enabled = False

        ComboS.Enabled = False
        
        ComboN.Enabled = False
        ComboN.Items.Clear()
        ' With 未設定 at index 0, items 1..32 make each SelectedIndex equal to its unit count, which
        ' is why gintSTANI is used directly as an index.
        ComboN.Items.Insert(0, "未設定")
        
        Dim II As Integer
        For II = 1 To 32
            ComboN.Items.Insert(II, Str(II))
        Next II
        
        ComboZ.Enabled = False
        
        ' Setting SelectedIndex on this list raises TextChanged, which stores the kind text into
        ' Sentaku(gintSNameSS).JName(0). The mode branches below therefore also overwrite the
        ' stored kind.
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
        ComboZ.Items.Insert(13, "行事")
        ComboZ.Items.Insert(14, "その他")
        ComboZ.Visible = True
        ComboZ.Enabled = True

        ComboN.SelectedIndex = gintSTANI '単位数初期設定
        
        ChkKaigi.Visible = False
        ' The mode flag sets the caption, the labels and the preset kind: 0 is new, 1 is change, 8
        ' is a meeting (kind 11), and 9 and 10 register or modify an event (kind 13).
        If gintSNameSFlg = 0 Then
            Me.Text = "新規"
            gintKaigiCNT = 0
            _Label1_2.Text = "選択授業名"
            _Label1_1.Text = "選択・合同・展開授業を新たに登録します"
            
            ComboZ.SelectedIndex = 1
        ElseIf gintSNameSFlg = 1 Then
            Me.Text = "変更"
            gintKaigiCNT = 0
            _Label1_1.Text = "選択・合同・展開授業の内容を変更します"
            _Label1_2.Text = "選択授業名"
            Check1.CheckState = 1
            gintSansyo = 1
            ' ComboS is still disabled here, so its handler ignores this change. Enabling it and
            ' calling the Check1 handler later performs the sync.
            ComboS.SelectedIndex = gintSNameSS
            ComboS.Enabled = True
            If ComboZ.Items.Contains(VB.Trim(Sentaku(gintSNameSS).JName(0))) = True Then
                ComboZ.SelectedIndex = ComboZ.Items.IndexOf(VB.Trim(Sentaku(gintSNameSS).JName(0)))
            Else
                ComboZ.SelectedIndex = 1
            End If

        ElseIf gintSNameSFlg = 8 Then
            Me.Text = "会議"
            
            ' The handler is called explicitly because assigning an unchanged state raises no
            ' event, and gintKaigiCNT must still be written back.
            ChkKaigi.CheckState = gintKaigiCNT
            ChkKaigi.Visible = True
            ChkKaigi_CheckStateChanged(ChkKaigi, New System.EventArgs())
            
            _Label1_1.Text = "会議を新たに登録します"
            _Label1_2.Text = "　会議名"
            ComboS.SelectedIndex = gintSNameSS
            ComboS.Enabled = False
            ComboZ.SelectedIndex = 11
        ElseIf gintSNameSFlg = 9 Then
            Me.Text = "行事の登録"
            _Label1_1.Text = "行事を選択授業として新規登録します"
            _Label1_2.Text = "　行事名"
            ' In non-new modes the list holds items 0..gintSJyugyo, so this selects the last
            ' entry.
            ComboS.SelectedIndex = gintSJyugyo
            ComboS.Enabled = False
            ComboZ.SelectedIndex = 13
        ElseIf gintSNameSFlg = 10 Then
            Me.Text = "行事の修正"
            _Label1_1.Text = "選択授業として登録してある行事を修正します"
            _Label1_2.Text = "　行事名"
            ComboS.SelectedIndex = gintSJyugyo
            ComboS.Enabled = False
            ComboZ.SelectedIndex = 13
        End If
        
        ' Applies the final Check1 state: it enables ComboS only in change mode, where Check1 was
        ' checked above.
        Call Check1_CheckStateChanged(Check1, New System.EventArgs())
        
        _Option1_0.Checked = True
        ComboN.Enabled = True
        
    End Sub
	
    Private Sub frmSName_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim II As Integer
        Dim doubleFlag As Boolean = False
        
        ' Hides the form first, so it must be shown again when the user cancels.
        Me.Visible = False

        If iMODE = 0 Then
            Dim rtn As MsgBoxResult = MsgBox("続いて先生の設定を行いますか", MsgBoxStyle.YesNoCancel, "選択授業の設定")
            Select Case rtn
                Case MsgBoxResult.Cancel
                    ' Cancelling the prompt keeps the form open with iMODE still 0, so the next
                    ' close asks again.
                    eventArgs.Cancel = True
                    iMODE = 0
                    Me.Visible = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    iMODE = 2
                Case MsgBoxResult.No
                    iMODE = 1
                    mdi2019.Enabled = True
            End Select
        End If
        
        If iMODE = 1 Then
            mdi2019.Enabled = True
            sItteModosi()
            
        Else
            If iMODE = 2 Then
                
                ' Only an entry that already has units goes through sJOutSen and refreshes
                ' frmSJyugyo. The index is set only when that list is long enough to hold it.
                If Sentaku(gintSNameSS).JYU.numMAX > 0 Then
                    sJOutSen(gintSNameSS, 1, Sentaku(gintSNameSS).JYU.numMAX, 2)
                    
                    frmSJyugyo.Show()
                    System.Windows.Forms.Application.DoEvents()
                    If frmSJyugyo.ComboS.Items.Count - 1 >= gintSNameSS Then
                        frmSJyugyo.ComboS.SelectedIndex = gintSNameSS
                    End If
                    frmSJyugyo.grdSJyu_ALL()
                    frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
                End If
                
                gstrSNAME = _TextName_0.Text
                gstrSNAME1 = _TextName_1.Text
                gstrSNAME2 = _TextName_2.Text
                
                ' Handles a unit count typed rather than picked. For example, "12" selects index
                ' 12, while "40", "0" or "abc" falls back to gintSTANI. The Abs check keeps CShort
                ' from overflowing.
                If ComboN.SelectedIndex < 0 Then
                    If ComboN.Text <> "" Then
                        If IsNumeric(ComboN.Text) AndAlso Math.Abs(CDbl(ComboN.Text)) < 32767 AndAlso CShort(ComboN.Text) > 0 AndAlso CShort(ComboN.Text) < 33 Then
                            ComboN.SelectedIndex = CShort(ComboN.Text)
                        Else
                            ComboN.SelectedIndex = gintSTANI '単位数初期設定
                        End If
                    Else
                        ComboN.SelectedIndex = gintSTANI '単位数初期設定
                    End If
                End If
                gintSTANI = ComboN.SelectedIndex
                
                
                Sentaku(gintSNameSS).strName = gstrSNAME '新しい授業名
                Sentaku(gintSNameSS).strName1 = gstrSNAME1.Clone '新しい授業略称名１
                Sentaku(gintSNameSS).strName2 = gstrSNAME2.Clone '新しい授業略称2名
                Sentaku(gintSNameSS).JYU.numMAX = gintSTANI
                
                ' Keeps per-unit data for units 1..gintSTANI and clears it beyond. Multiplying by
                ' -(II <= gintSTANI) gives ×1 inside the range and ×0 outside. With gintSTANI = 3,
                ' intHOPT(2) = 0 becomes 30, intHOPT(2) = 45 stays 45, and intHOPT(5) = 45 becomes
                ' 0.
                For II = 1 To 32
                    If II <= gintSTANI And Sentaku(gintSNameSS).JYU.intHOPT(II) = 0 Then
                        Sentaku(gintSNameSS).JYU.intHOPT(II) = 30
                    Else
                        Sentaku(gintSNameSS).JYU.intHOPT(II) = CShort(Sentaku(gintSNameSS).JYU.intHOPT(II) * -(II <= gintSTANI))
                    End If
                    If II <= gintSTANI Then
                        ' Writes one marker per unit position in place, so jFlg must already be at
                        ' least 32 characters long.
                        Mid(Sentaku(gintSNameSS).CRLT(0).jFlg, II, 1) = "○"
                    Else
                        Mid(Sentaku(gintSNameSS).CRLT(0).jFlg, II, 1) = "　"
                    End If
                    Sentaku(gintSNameSS).JYU.intDnum(II) = CShort(Sentaku(gintSNameSS).JYU.intDnum(II) * -(II <= gintSTANI))
                    Sentaku(gintSNameSS).JYU.intHnum(II) = CShort(Sentaku(gintSNameSS).JYU.intHnum(II) * -(II <= gintSTANI))
                    ' CShort(True) is -1, so units in range get their own number and the rest get
                    ' 0. With gintSTANI = 3, II = 2 gives 2 and II = 5 gives 0.
                    Sentaku(gintSNameSS).JYU.intJnum(II) = (0 - II) * CShort(II <= gintSTANI)
                    Sentaku(gintSNameSS).JYU.intKnum(II) = (0 - II) * CShort(II <= gintSTANI)
                    
                Next II
                
                If Check1.CheckState = 1 Then
                    gintSansyo = ComboS.SelectedIndex
                    
                    ' Index 0 means no reference entry. The user may then add a blank entry, which
                    ' skips the teacher selection dialog.
                    If gintSansyo = 0 Then
                        If MsgBox("先生・科目・クラス・教室の設定を行わずに空白の授業を追加しますか？" & vbCrLf &
                                    "「はい」で空白の授業を追加し、「いいえ」で先生・科目・クラス・教室の設定を行います。",
                                    MsgBoxStyle.YesNo, "選択授業の設定") = MsgBoxResult.Yes Then
                            doubleFlag = True
                        Else
                            doubleFlag = False
                        End If
                    End If
                Else
                    ' Without the reference check, gintSansyo is 0 and doubleFlag stays False, so
                    ' the teacher dialog always opens.
                    gintSansyo = 0
                End If
                
                If _Option1_0.Checked = True Then
                    gintSNameNFlg = 0
                ElseIf _Option1_1.Checked = True Then
                    gintSNameNFlg = 1
                ElseIf _Option1_2.Checked = True Then
                    gintSNameNFlg = 2
                Else
                    gintSNameNFlg = 0
                End If
                
                frmSJyugyo.SentakuCHG2()                                              '選択授業の設定の単位数他初期設定
                frmSJyugyo.ComboN.SelectedIndex = gintSTANI
                System.Windows.Forms.Application.DoEvents()
                ' The teacher dialog is modal and owned by the main window. The result is OK only
                ' if that dialog returns OK.
                If doubleFlag = False AndAlso frmSTeachSEL.ShowDialog(mdi2019) = System.Windows.Forms.DialogResult.OK Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                ElseIf doubleFlag = True Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
                    mdi2019.Enabled = True
                End If
                
            End If
            ' Lets the close proceed on every path except the prompt's Cancel, which exits
            ' earlier.
            eventArgs.Cancel = False
        End If
		
	End Sub
	
    Private Sub TextName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _TextName_0.KeyPress, _TextName_1.KeyPress, _TextName_2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        ' Any key typed in a name box marks the form as edited, so closing asks before discarding.
        iMODE = 0
        Select Case KeyAscii
            Case 34  '"→'
                KeyAscii = 39
            Case -32408  '”→’
                KeyAscii = -32410
            Case 13  'Enterの時
                ' Enter applies the same abbreviation copy as leaving the box.
                TextName_Leave(eventSender, New System.EventArgs())
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        
	End Sub
	
	Private Sub TextName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextName_0.Leave, _TextName_1.Leave, _TextName_2.Leave
        Dim Index As Integer = eventSender.Tag
        
        iMODE = 0
        
        ' Only the main name box (Tag 0) drives the abbreviations. The check uses the stored entry
        ' values, not the current box text. For example, if strName and strName1 are both stored
        ' as the same text, the first abbreviation box follows the newly typed name.
        If Index = 0 Then
            If Trim(Sentaku(gintSNameSS).strName1) = "" Or Trim(Sentaku(gintSNameSS).strName1) = Trim(Sentaku(gintSNameSS).strName) Then
                _TextName_1.Text = _TextName_0.Text '授業名１が未入力の時
            End If
            If Trim(Sentaku(gintSNameSS).strName2) = "" Or Trim(Sentaku(gintSNameSS).strName2) = Trim(Sentaku(gintSNameSS).strName) Then
                _TextName_2.Text = _TextName_0.Text '授業名２が未入力の時
            End If
        End If
        
        
    End Sub
	
	Private Sub ComboZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.TextChanged
        ' Every text change, typed or set by index, is stored at once into the entry's JName(0).
        ComboZ_Leave(ComboZ, New System.EventArgs())
    End Sub
	
	Private Sub ComboZ_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.SelectedIndexChanged
	End Sub
	
    Private Sub ComboZ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboZ.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then 'Enter の時
            ' Enter and Esc are swallowed (KeyAscii 0 marks the key as Handled) after the current
            ' text is stored.
            KeyAscii = 0
            ComboZ_Leave(ComboZ, New System.EventArgs()) 'フォーカスを外す
        ElseIf KeyAscii = 27 Then 'Escの時
            KeyAscii = 0
            ComboZ_Leave(ComboZ, New System.EventArgs())
        ElseIf KeyAscii = 34 Then '"の時
            KeyAscii = 39 '  'の時
        ElseIf KeyAscii = -32408 Then '”の時
            KeyAscii = -32410 '’の時
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    Private Sub ComboZ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.Leave
        ' Keeps the stored kind in step with the combo text. Command1_Click performs the same
        ' write before closing.
        Sentaku(gintSNameSS).JName(0) = ComboZ.Text
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
