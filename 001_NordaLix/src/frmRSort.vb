' Lets the user reorder the Room entries, either by typing a new position number into the box
' beside each name or by clicking the name's check box to move it first, up one, down one or last,
' as the selected option button says. Edits work on two clone arrays, wkRoom and wkRoom2. Each
' change passes from the Leave handler to gintPrnOptSENR, which shifts the other numbers in
' gintPrnOptSen, rebuilds the order and calls frmRSort_Paint to lay the rows out again. Names sit
' 20 per column, several columns per page, with a button cycling the pages. Only a close through
' the finish button copies wkRoom back into Room.
Option Explicit On
Option Strict Off
Imports VB = Microsoft.VisualBasic
Friend Class frmRSort
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts at 2 (cancel), so closing any way other than the finish button, which sets 1, skips
    ''' the commit in FormClosing.
    ''' </summary>
    Private closetype As Integer = 2

    '画面の大きさによって入る定数
    Dim WidthMax As Integer '最大の幅
    Dim PageNow As Integer '現在のページ番号
    ''' <summary>
    ''' Columns of 20 rows that fit on one page; PagePer is this times 20.
    ''' </summary>
    Dim PageLow As Integer
    Dim PageMax As Integer '全ページ数
    Dim PagePer As Integer 'ページ改頁の行数

    ''' <summary>
    ''' Indexed by position 1..gintRoom, and each control's Tag must equal its index because the
    ''' handlers read it back with CInt(Tag).
    ''' </summary>
    Public chkSenPrn3() As System.Windows.Forms.CheckBox
    Public txtSenPrin() As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Moves the entry at position iTD to the number typed in its box and shifts the entries in
    ''' between by one. Moving up pushes entries numbered from new to old-1 down one; moving down
    ''' pulls entries numbered from old+1 to new up one. Example with 5 entries where position 4
    ''' gets 2: positions 2 and 3 become 3 and 4, position 4 becomes 2, so the new order is old
    ''' entries 1,4,2,3,5.
    ''' </summary>
    Private Sub gintPrnOptSENR(ByVal iTD As Integer)

        Dim i As Integer
        Dim istart As Integer
        Dim iend As Integer
        Dim ibaseNo As Integer
        Dim isort As Integer


        If gintPrnOptSen(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then

            istart = Val(txtSenPrin(iTD).Text)
            iend = gintPrnOptSen(iTD).iJUN
            ibaseNo = gintRoom

            For isort = 1 To ibaseNo
                ' Only entries with FLG 1 shift; Load and Paint set FLG 1 on every position, which
                ' keeps the iJUN values a permutation of 1..gintRoom for the rebuild below.
                If gintPrnOptSen(isort).FLG = 1 Then

                    If gintPrnOptSen(isort).iJUN >= istart And gintPrnOptSen(isort).iJUN < iend Then
                        gintPrnOptSen(isort).iJUN = gintPrnOptSen(isort).iJUN + 1
                        txtSenPrin(isort).Text = Trim(Str(gintPrnOptSen(isort).iJUN))
                    End If
                End If
            Next
            gintPrnOptSen(iTD).iJUN = istart

        Else

            ' When the typed number equals the current one, neither branch runs and the rebuild
            ' below keeps the order.
            If gintPrnOptSen(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then

                istart = gintPrnOptSen(iTD).iJUN
                iend = Val(txtSenPrin(iTD).Text)
                ibaseNo = gintRoom

                For isort = 1 To ibaseNo
                    If gintPrnOptSen(isort).FLG = 1 Then
                        If gintPrnOptSen(isort).iJUN > istart And gintPrnOptSen(isort).iJUN <= iend Then
                            gintPrnOptSen(isort).iJUN = gintPrnOptSen(isort).iJUN - 1
                            txtSenPrin(isort).Text = Trim(Str(gintPrnOptSen(isort).iJUN))
                        End If
                    End If
                Next
                gintPrnOptSen(iTD).iJUN = iend
            End If

        End If

        ' Puts each wkRoom2 entry at its new position; because iJUN is a permutation, each slot
        ' from 1 to gintRoom is written once.
        For i = 1 To gintRoom
            wkRoom(gintPrnOptSen(i).iJUN) = wkRoom2(i).Clones
        Next

        ' The new order becomes the base for the next move, and iJUN goes back to the identity so
        ' the numbers shown match positions again.
        For i = 1 To gintRoom
            wkRoom2(i) = wkRoom(i).Clones
            gintPrnOptSen(i).iJUN = i
        Next

        frmRSort_Paint(Me)

    End Sub

    ''' <summary>
    ''' Quick move raised by clicking a name's check box; the new number goes through
    ''' txtSenPrin_Leave just like a typed one. The Static keyflag blocks the nested event raised
    ''' when the box is set back to Indeterminate.
    ''' </summary>
    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static keyflag As Boolean

        If keyflag = True Then
            Exit Sub
        End If
        keyflag = True

        ' Disabled during the move, since Leave calls DoEvents, which could otherwise handle
        ' another click on it.
        chkSenPrn3(Index).Enabled = False

        If _Option1_0.Checked = True Then
            txtSenPrin(Index).Text = "1"
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())

        ElseIf _Option1_1.Checked = True Then
            ' At position 1 this gives 0, and at the last position gintRoom+1; Leave clamps those
            ' to 1 and gintPrnTjunMax, so the entry stays put.
            txtSenPrin(Index).Text = Str(CShort(txtSenPrin(Index).Text) - 1)
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())

        ElseIf _Option1_2.Checked = True Then
            txtSenPrin(Index).Text = Str(CShort(txtSenPrin(Index).Text) + 1)
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())

        ElseIf _Option1_3.Checked = True Then
            txtSenPrin(Index).Text = Str(gintRoom)
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())

        End If

        ' Back to the resting state so the next click raises CheckStateChanged again; after the
        ' repaint, Index may hold a different entry.
        chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Indeterminate
        chkSenPrn3(Index).Enabled = True

        keyflag = False

    End Sub

    Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Select Case Index

            ' closetype 1 makes FormClosing commit the order; case 1 sets 2 so it is discarded.
            Case 0 '終了

                closetype = 1
                Me.Close()
            Case 1 'ｷｬﾝｾﾙ
                closetype = 2
                Me.Close()

            Case 4 '表示頁の切替

                Dim STNum, EDNum As Integer

                ' Hides the current page's rows, moves PageNow on (wrapping past PageMax to 1),
                ' then shows that page. With 100 entries and PagePer 80, leaving page 2 hides
                ' 81..100 (the loop stops at gintRoom) and shows 1..80.
                STNum = (PageNow - 1) * PagePer + 1
                EDNum = PageNow * PagePer

                For i As Integer = STNum To EDNum
                    If i > gintRoom Then Exit For

                    chkSenPrn3(i).Visible = False
                    txtSenPrin(i).Visible = False

                Next

                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If

                STNum = (PageNow - 1) * PagePer + 1
                EDNum = PageNow * PagePer

                For i As Integer = STNum To EDNum
                    If i > gintRoom Then Exit For

                    chkSenPrn3(i).Visible = True
                    txtSenPrin(i).Visible = True

                Next

        End Select

    End Sub

    Private Sub frmRSort_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim a As Integer
        ' Preserve keeps the existing global data while making sure indexes up to gintRoom+1
        ' exist.
        ReDim Preserve gintPrnOptSen(gintRoom + 1)

        ReDim Preserve wkRoom(gintRoom + 1)
        ReDim Preserve wkRoom2(gintRoom + 1)

        Me.SuspendLayout()

        ' Removing before adding leaves each button with exactly one Click subscription.
        RemoveHandler Me._comSenPrn3_0.Click, AddressOf Me.comSenPrn3_Click
        RemoveHandler Me._comSenPrn3_1.Click, AddressOf Me.comSenPrn3_Click
        RemoveHandler Me._comSenPrn3_4.Click, AddressOf Me.comSenPrn3_Click

        AddHandler Me._comSenPrn3_0.Click, AddressOf Me.comSenPrn3_Click
        AddHandler Me._comSenPrn3_1.Click, AddressOf Me.comSenPrn3_Click
        AddHandler Me._comSenPrn3_4.Click, AddressOf Me.comSenPrn3_Click


        Call CheckBoxARM(chkSenPrn3, gintRoom)
        Call TextBoxARM(txtSenPrin, gintRoom)

        ' Sizes are worked in units 15 times a pixel and multiplied by 1/15 back to pixels.
        ' WidthMax holds the upper limit taken from the main window width.
        Me.Width = 1 / 15 * (15 * (mdi2019.Width) - 300 / GSngSysFntHRatio)
        WidthMax = 15 * Me.Width


        ' Leave sends an empty or too-large number to this last position.
        gintPrnTjunMax = gintRoom

        ' Both work copies start as clones of Room, which stays untouched until commit; position a
        ' starts showing number a.
        For a = 0 To gintRoom
            wkRoom(a) = Room(a).Clones
            wkRoom2(a) = Room(a).Clones
            gintPrnOptSen(a).iJUN = a
        Next

        If gintRoom > 20 Then
            ' One 1700-unit column per 20 entries: 45 entries give (2+1)*1700+1268 = 6368 units,
            ' which the 8300 minimum below then raises.
            Me.Width = 1 / 15 * ((Int(gintRoom / 20) + 1) * 1700 + 1268) / GSngSysFntHRatio
            Me.Height = 1 / 15 * 7500 / GSngSysFntHRatio

        Else
            Me.Width = 1 / 15 * 6868 / GSngSysFntHRatio
            Me.Height = 1 / 15 * 4500 / GSngSysFntHRatio

        End If

        'もし最大値を超えていたら
        If 15 * Me.Width >= WidthMax Then
            ' Trims to the widest whole count of 1300-unit columns plus 1668 units that fits, and
            ' moves the form to the top left corner.
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1300) * 1300 + 1668) / GSngSysFntHRatio

            PageMax = Int((Int(gintRoom / 20) * 1300 + 1600) / (15 * Me.Width) + 1)

            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        'フォーム最小値
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
        ' WidthMax becomes the final width so the column count matches the form.
        WidthMax = 15 * Me.Width

        ' A width of 8300 units gives Int(6700/1700)+1 = 4 columns and PagePer 80; 100 entries
        ' then give PageMax Int(99/80)+1 = 2.
        PageLow = Int((WidthMax - 1600) / 1700) + 1
        PagePer = PageLow * 20

        PageMax = Int((gintRoom - 1) / PagePer) + 1
        PageNow = 1

        If PageMax > 1 Then
            _comSenPrn3_4.Visible = True
            _comSenPrn3_4.Enabled = True
            ' The page button sits 200 units in from the right edge.
            _comSenPrn3_4.Left = 1 / 15 * (WidthMax - 200 - (15 * (_comSenPrn3_4.Width)))
        Else
            _comSenPrn3_4.Visible = False
            _comSenPrn3_4.Enabled = False
        End If

        For i As Integer = 1 To gintRoom
            Call prnRColorSet(chkSenPrn3(i), i) '名前の色を設定

            ' Row is ((i-1) Mod PagePer) Mod 20 and column Int(((i-1) Mod PagePer)/20). For i = 21
            ' with PagePer 80 that is row 0, column 1, so Top = (900+280)/15 and Left =
            ' (3400-1000)/15, each divided by GSngSysFntHRatio.
            chkSenPrn3(i).Top = 1 / 15 * (1600 - 700 + 280 * ((((i - 1) Mod PagePer) Mod 20) + 1)) / GSngSysFntHRatio
            chkSenPrn3(i).Left = 1 / 15 * (1700 * (Int(((i - 1) Mod PagePer) / 20) + 1) - 200 - 800) / GSngSysFntHRatio
            chkSenPrn3(i).Text = Trim(VB.Left(wkRoom(i).strName, 12))
            ' Entry i is on page Int((i-1)/PagePer)+1, so i = 81 with PagePer 80 is on page 2.
            chkSenPrn3(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)

            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Width = 87 / GSngSysFntHRatio
            chkSenPrn3(i).Height = 16 / GSngSysFntHRatio
            ' Indeterminate is the resting state, and a click leaving it starts the quick move.
            chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Indeterminate

            RemoveHandler Me.chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged
            AddHandler Me.chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged

            ' Names of 6 or more characters get 2 points below chkSenPrn3(0), and 9 or more lose
            ' another 1.5. Because sizing starts from element 0 and not the current font, repeated
            ' paints do not keep shrinking it.
            If Len(Trim(wkRoom(i).strName)) >= 6 Then
                chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
                If Len(Trim(wkRoom(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = 1 / 15 * (1600 - 700 + 280 * ((((i - 1) Mod PagePer) Mod 20) + 1)) / GSngSysFntHRatio
            txtSenPrin(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)

            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Width = 22 / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn3(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Height = 16 / GSngSysFntHRatio
            txtSenPrin(i).Text = Trim(Str(gintPrnOptSen(i).iJUN))


            RemoveHandler Me.txtSenPrin(i).Enter, AddressOf Me.txtSenPrin_Enter
            RemoveHandler Me.txtSenPrin(i).KeyPress, AddressOf Me.txtSenPrin_KeyPress
            RemoveHandler Me.txtSenPrin(i).Leave, AddressOf Me.txtSenPrin_Leave

            AddHandler Me.txtSenPrin(i).Enter, AddressOf Me.txtSenPrin_Enter
            AddHandler Me.txtSenPrin(i).KeyPress, AddressOf Me.txtSenPrin_KeyPress
            AddHandler Me.txtSenPrin(i).Leave, AddressOf Me.txtSenPrin_Leave

            ' Marks every entry as taking part in shifts in gintPrnOptSENR.
            gintPrnOptSen(i).FLG = 1

        Next

        Me.Controls.AddRange(chkSenPrn3)
        Me.Controls.AddRange(txtSenPrin)

        Array.ForEach(txtSenPrin, Sub(tBX) tBX.BringToFront())

        Me.Enabled = True

        Me.ResumeLayout(False)


    End Sub

    ''' <summary>
    ''' Repeats Load's per-row layout after a reorder, using the current PageNow and filling names
    ''' and numbers from wkRoom and gintPrnOptSen.
    ''' </summary>
    Private Sub frmRSort_Paint(ByVal eventSender As System.Object)
        Dim i As Integer

        Me.SuspendLayout()

        For i = 1 To gintRoom
            ' Color comes from wkRoom(i).intNum rather than the position, so it follows the entry
            ' when it moves.
            Call prnRColorSet(chkSenPrn3(i), wkRoom(i).intNum) '名前の色を設定

            chkSenPrn3(i).Top = 1 / 15 * (1600 - 700 + 280 * ((((i - 1) Mod PagePer) Mod 20) + 1)) / GSngSysFntHRatio
            chkSenPrn3(i).Left = 1 / 15 * (1700 * (Int(((i - 1) Mod PagePer) / 20) + 1) - 200 - 800) / GSngSysFntHRatio
            chkSenPrn3(i).Text = Trim(VB.Left(wkRoom(i).strName, 12))
            chkSenPrn3(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)

            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Width = 87 / GSngSysFntHRatio
            chkSenPrn3(i).Height = 16 / GSngSysFntHRatio

            ' Detached while the state is reset, so this reset does not start another quick move.
            RemoveHandler Me.chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged
            chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Indeterminate
            AddHandler Me.chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged

            If Len(Trim(wkRoom(i).strName)) >= 6 Then
                chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
                If Len(Trim(wkRoom(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = chkSenPrn3(i).Top
            txtSenPrin(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)

            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Width = 22 / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn3(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Height = 16 / GSngSysFntHRatio

            ' These Remove/Add pairs keep one subscription per event however often Paint runs.
            RemoveHandler Me.txtSenPrin(i).Enter, AddressOf Me.txtSenPrin_Enter
            RemoveHandler Me.txtSenPrin(i).KeyPress, AddressOf Me.txtSenPrin_KeyPress
            RemoveHandler Me.txtSenPrin(i).Leave, AddressOf Me.txtSenPrin_Leave

            txtSenPrin(i).Text = Trim(Str(gintPrnOptSen(i).iJUN))

            AddHandler Me.txtSenPrin(i).Enter, AddressOf Me.txtSenPrin_Enter
            AddHandler Me.txtSenPrin(i).KeyPress, AddressOf Me.txtSenPrin_KeyPress
            AddHandler Me.txtSenPrin(i).Leave, AddressOf Me.txtSenPrin_Leave

            gintPrnOptSen(i).FLG = 1

        Next

        Me.ResumeLayout(True)

    End Sub


    ''' <summary>
    ''' Every close records each check box in FLG (Checked gives 1, otherwise 0). Only when
    ''' closetype is not 2 does it count the edit, call sItteR(0) before Room changes, set
    ''' ItteCountMAX to the new ItteCount, and copy wkRoom over Room, element 0 included.
    ''' </summary>
    Private Sub frmRSort_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer

        For i = 1 To gintRoom
            If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptSen(i).FLG = 1
            Else
                gintPrnOptSen(i).FLG = 0
            End If
        Next

        If closetype = 2 Then
            'キャンセル
        Else 'OK,押されていない時

            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            Call sItteR(0)
            ItteCountMAX = ItteCount

            For i = 0 To gintRoom
                Room(i) = wkRoom(i).Clones
            Next

        End If

    End Sub

    ''' <summary>
    ''' The Static guard stops nested calls while Text_Sel runs.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static keyflag As Boolean
        If keyflag = True Then
            Exit Sub
        End If

        keyflag = True
        Call Text_Sel(txtSenPrin(Index))
        keyflag = False

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Enter applies the number at once and moves focus to the finish button; Escape first restores
    ''' the current number, so Leave moves nothing. A KeyAscii of 0 marks the key handled so it is
    ''' not typed. The focus change raises Leave again, but the box then shows its own position, so
    ''' nothing shifts.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)

        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn3_0.Focus()

        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(gintPrnOptSen(Index).iJUN))
            KeyAscii = 0

            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn3_0.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' StrConv Narrow turns full-width digits into half-width ones so Val reads them. Empty text or
    ''' a value above gintRoom becomes gintPrnTjunMax; zero, negative or non-numeric text (Val gives
    ''' 0) becomes 1. The Static keyflag blocks re-entry during the repaint and DoEvents.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = CInt(eventSender.Tag)
        Static keyflag As Boolean

        If keyflag = True Then
            Exit Sub
        End If

        keyflag = True

        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
        If Val(txtSenPrin(Index).Text) > gintRoom Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
        If Val(txtSenPrin(Index).Text) <= 0 Then txtSenPrin(Index).Text = "1"


        gintPrnOptSENR(Index)

        keyflag = False

        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Disposes the check boxes and text boxes built for this form once it has closed.
    ''' </summary>
    Private Sub frmRSort_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn3, Sub(cBX) cBX.Dispose())
        Array.ForEach(txtSenPrin, Sub(tBX) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
