' Lets the user choose which classes are masked by ticking one checkbox per class, laid out in
' columns of 20 and split into pages when the form cannot be made wide enough. Load builds the
' checkbox array, sizes the form, places each box and copies each class's optMASK into it, then
' sets sFin so the handlers start acting. While the form is open, each tick writes optMASK at once
' and repaints the main view. The grade combo and the select-all and clear buttons only set
' CheckState, so they reach optMASK through that same handler. On closing, every box is written
' back to optMASK and the boxes are disposed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmMClassSEL
    Inherits System.Windows.Forms.Form

	Dim closetype As Integer = 2
	Dim WidthMax As Integer
	Dim PageNow As Integer
	''' <summary>
	''' Number of columns per page; PagePer is this times 20.
	''' </summary>
	Dim PageLow As Integer
	''' <summary>
	''' The value used for paging is the one recomputed from the final form width near the end of
	''' Load.
	''' </summary>
	Dim PageMax As Integer
	Dim PagePer As Integer

	'チェック欄の配列
    Public chkSenPrn3() As CheckBox '(gintClass) クラスマスク用チェックボックス配列
	Dim teaRes As Integer
	Dim intTjunMax As Integer

	''' <summary>
	''' Stays False until Load has filled every box, so CheckState changes made during setup neither
	''' write optMASK nor repaint.
	''' </summary>
	Dim sFin As Boolean = False

    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Slot 0 holds the designer checkbox and has no class behind it.
        If Index = 0 Then Exit Sub

        ' Only Checked (1) masks; Indeterminate counts as unmasked.
        If chkSenPrn3(Index).CheckState = 1 Then
            Class_Renamed(Index).optMASK = 1
        Else
            Class_Renamed(Index).optMASK = 0
        End If
        MainAndSub.sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If sFin = False Then Exit Sub
        ' Load disables Combo2 while filling it, so the index changes made there are ignored.
        If Combo2.Enabled = False Then Exit Sub

        Dim i As Integer
        ' 2 means not asked or cancelled, 0 means confirmed with no match, 1 means at least one
        ' class matched; only 0 shows the not-found message.
        Dim cgak As Integer = 2

        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    cgak = 0
                    For i = 1 To gintClass
                        If Trim(Class_Renamed(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            ' This fires chkSenPrn3_CheckStateChanged, so each matching class gets
                            ' optMASK 1 and a repaint; matching only adds ticks and never clears
                            ' others.
                            chkSenPrn3(i).CheckState = 1
                            cgak = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If

        If cgak = 0 Then MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        MainAndSub.subHELPOpen("html/05076nu8.htm")
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim i As Integer
        Select Case CInt(eventSender.Tag)
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 2    '全選択
                For i = 1 To gintClass
                    chkSenPrn3(i).CheckState = 1
                Next i

            Case 3    '全解除

                For i = 1 To gintClass
                    chkSenPrn3(i).CheckState = 0
                Next i

            ' Example: with PagePer 80 and 100 classes, page 1 hides boxes 1–80 and shows 81–100;
            ' the next click passes PageMax and wraps back to page 1.
            Case 4
                ' 表示頁を1ページ毎に切り替える
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintClass Then Exit For
                    chkSenPrn3(i).Visible = False
                Next i

                PageNow = PageNow + 1

                If PageMax < PageNow Then PageNow = 1

                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintClass Then Exit For
                    chkSenPrn3(i).Visible = True
                Next i
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmMClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        intTjunMax = 0

        Me.SuspendLayout()
        ' Button 5 is shown only when prin.gintPrnBANGO is 41.
        _comSenPrn1_5.Visible = False
        CntMake.CheckBoxARM(chkSenPrn3, gintClass)
        Dim i As Integer
        chkSenPrn3(0) = _chkSenPrn1_0
        Combo2.Enabled = False
        MainAndSub.sComb2Set(Combo2, "")
        ' Index 1 is a placeholder; only items after it act in Combo2_SelectedIndexChanged.
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        ' Select Case
        Select Case (prin.gintPrnBANGO)
            Case 41
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        ' From here on, any error in sizing or layout is skipped and Load carries on.
        On Error Resume Next
        Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio)
        WidthMax = 15 * Me.Width
        ' ★★★クラス数が１６以上なら見栄えのするサイズにする
        If gintClass > 16 Then
            ' Widths are worked in units of 15 per pixel. Example: 45 classes at ratio 1 give
            ' (2+1)*1600+1668 = 6468, i.e. 431 pixels.
            Me.Width = 1 / 15 * ((Int(定義.gintClass / 20) + 1) * 1600 + 1668) / 定義.GSngSysFntHRatio
            Me.Height = 440.0 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 1660 / 3 / 定義.GSngSysFntHRatio
            Me.Height = 1120 / 3 / 定義.GSngSysFntHRatio
        End If

        ' Too wide for the parent: shrink to the whole columns that fit and pin the form to the
        ' top left.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / 定義.GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintClass / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then Me.Width = 1660 / 3 / 定義.GSngSysFntHRatio

        WidthMax = 15 * Me.Width
        ' Example: WidthMax 8300 at ratio 1 gives Int(6632/1700)+1 = 4 columns, so PagePer 80; 100
        ' classes then give PageMax Int(99/80)+1 = 2.
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageMax = Int((定義.gintClass - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        For i = 1 To 定義.gintClass
            ' Rows repeat every 20 boxes and columns every 20 within a page. Example: box 21 at
            ' ratio 1 sits in row 1, column 2, at top 750/15 = 50 and left 2400/15 = 160.
            chkSenPrn3(i).Top = 1 / 15 * (((i - 1) Mod PagePer Mod 20 + 1) * 250 + 500) / 定義.GSngSysFntHRatio
            chkSenPrn3(i).Left = 1 / 15 * ((Int((i - 1) Mod PagePer / 20) + 1) * 1700 - 1000) / 定義.GSngSysFntHRatio
            chkSenPrn3(i).Text = Trim(Class_Renamed(i).strName)

            chkSenPrn3(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Height = 15
            ' Long names get a tooltip and a smaller font: 2 points smaller at 6 or more
            ' characters, 3.5 points smaller at 9 or more.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Class_Renamed(i).strName))
                chkSenPrn3(i).Font = FandS.NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = FandS.NFontSize(chkSenPrn3(i).Font, CSng(chkSenPrn3(i).Font.SizeInPoints - 1.5))
                End If
            End If
            ' Set before the handler is attached and while sFin is False, so loading does not
            ' repaint.
            chkSenPrn3(i).CheckState = Class_Renamed(i).optMASK
            ' Removing first keeps the handler from being attached twice to the same box.
            RemoveHandler chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged
            AddHandler chkSenPrn3(i).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged
        Next i
        sFin = True
        ' The array includes slot 0, so the designer checkbox is added as well.
        Me.Controls.AddRange(chkSenPrn3)
        Me.ResumeLayout()

    End Sub

    Private Sub frmMClassSEL_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim MASKCNT As Integer
        MASKCNT = 0
        ' Writes every box back whatever way the form is closed, so optMASK ends up matching the
        ' ticks.
        For i = 1 To gintClass
            If chkSenPrn3(i).CheckState = 1 Then
                Class_Renamed(i).optMASK = 1
                MASKCNT = MASKCNT + 1
            Else
                Class_Renamed(i).optMASK = 0
            End If
        Next i

    End Sub

    Private Sub frmMClassSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, slot 0 included.
        Array.ForEach(chkSenPrn3, Sub(cBx) cBx.Dispose())
    End Sub
End Class
