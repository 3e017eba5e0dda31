' Shows a dialog with one radio button per class, laid out in columns of 20 and split into pages
' when the columns would not fit the width. On close it stores the checked class number in
' sjCRLT.intC and applies it to a lesson (JUGYO) or a selection entry (Sentaku), chosen by
' sjEditFlg.iSJFlg. The buttons only set closetype and close the form, and FormClosing acts on
' that value: -1 cancels the close, 2 repaints without applying, and 1 and 11 apply the class,
' with 1 then opening frmORoomSEL. Load must run first, because it builds both control arrays and
' computes PagePer and PageMax.
Option Strict Off
Option Explicit On
Friend Class frmOClassSEL
    Inherits System.Windows.Forms.Form
    '日付　２０１８年２月２７日
    Public chkSenPrn1() As System.Windows.Forms.RadioButton
    Public comSenPrn1() As System.Windows.Forms.Button
    '
    Dim closetype As Integer = 2
    '
    Dim WidthMax As Integer
    Dim MaxLtime As Integer
    Dim fMaxLtime As Integer
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
    '
    Dim teaRes As Integer
    Dim intTjunMax As Integer
    '
    Dim kaigiCC As Integer
    Dim kaigiRR As Integer
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        subHELPOpen("html/05045m9e.htm")

    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_2.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_4.Click
        Dim i As Integer
        Dim intLow As Integer
        Dim intMax As Integer

        ' The button's Tag chooses the action.
        Select Case CInt(eventSender.Tag)
            Case 0 ' 12/27
                '次へ
                closetype = 1
                Me.Close()
            Case 1
                ' Yes finishes without applying; No sets closetype to -1 and leaves the form open.
                Select Case MsgBox("クラスや教室の設定を行わずに授業の登録を終わりますか", vbYesNo, "行編集")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        closetype = -1
                End Select

            Case 2
                '行編集　終了
                closetype = 11
                Me.Close()

            ' Hides the current page's buttons, moves to the next page, wrapping after PageMax,
            ' and shows that page; e.g. PagePer 80 and 90 classes give page 2 as 81..90, where the
            ' loop stops at 91.
            Case 4
                intLow = (PageNow - 1) * PagePer + 1
                intMax = PageNow * PagePer
                For i = intLow To intMax
                    If i > gintClass Then Exit For
                    chkSenPrn1(i).Visible = False
                Next
                PageNow += 1
                If PageMax < PageNow Then PageNow = 1
                intLow = (PageNow - 1) * PagePer + 1
                intMax = PageNow * PagePer
                For i = intLow To intMax
                    If i > gintClass Then Exit For
                    chkSenPrn1(i).Visible = True

                Next

        End Select


    End Sub
    Private Sub frmOClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim I As Integer
        '
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, Nothing, _comSenPrn1_4}
        '
        On Error Resume Next
        RadioButtonARM(chkSenPrn1, gintClass)
        chkSenPrn1(0) = _chkSenPrn1_0 ' 12/27
        '
        Me.Width = CInt((1 / 15) * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        WidthMax = 15 * Me.Width
        '
        If gintClass > 16 Then
            Me.Width = CInt((1 / 15) * ((Int(gintClass / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(7800 / 15 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(6200 / 15 / GSngSysFntHRatio)
        End If

        '
        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt((1 / 15) * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / GSngSysFntHRatio)
            PageMax = CInt(Int(((Int(gintClass / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1))
            Me.Top = 0 ' 21-12-07
            Me.Left = 0 ' 21-12-07
        Else
            PageMax = 1
        End If
        '
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
        End If
        WidthMax = 15 * Me.Width
        ' 21-12-28
        PageLow = CInt(Int((WidthMax - 1668) * GSngSysFntHRatio / 1700) + 1) ' 21-06-12 1600→1700
        PagePer = PageLow * 20
        ' Pages needed; 90 classes with PagePer 80 give Int(89/80)+1 = 2.
        PageMax = Int(CDbl(gintClass - 1) / CDbl(PagePer)) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            ' Puts the next-page button 200 twips in from the right edge.
            comSenPrn1(4).Left = CInt((1 / 15) * (WidthMax - 200 - (15 * comSenPrn1(4).Width)))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        '
        For I = 1 To gintClass
            If gintCColorFlg = 0 Then
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(I).lngColor)
            End If
            '
            chkSenPrn1(I).Top = CInt((1 / 15) * ((((I - 1) Mod PagePer) Mod 20 + 1) * 280 + 500) / GSngSysFntHRatio)
            chkSenPrn1(I).Left = CInt((1 / 15) * ((Int(((I - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio)
            chkSenPrn1(I).Text = Trim(Class_Renamed(I).strName) ' 8/31
            chkSenPrn1(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(I).TabIndex = I
            chkSenPrn1(I).Height = CInt(14.0 / GSngSysFntHRatio)
            ' Names of 6 or more characters get a tooltip with the full name and a font 2 pt
            ' smaller, and 9 or more lose another 1.5 pt.
            If Len(Trim(Class_Renamed(I).strName)) >= 6 Then ' 21-12-03
                ToolTip1.SetToolTip(chkSenPrn1(I), Trim(Class_Renamed(I).strName))
                chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)

                If Len(Trim(Class_Renamed(I).strName)) >= 9 Then
                    chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
                End If
            End If
            '
            If sjCRLT.intC = I Then
                chkSenPrn1(I).Checked = True
            End If
        Next I
        Me.Controls.AddRange(chkSenPrn1)
        '
    End Sub
    Private Sub frmOClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim j As Integer

        ' Cancels this one close and resets closetype so that a later close goes ahead.
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        j = 0
        ' Takes the lowest checked class; if none is checked, sjCRLT.intC keeps its earlier value.
        For i = 1 To gintClass
            If chkSenPrn1(i).Checked = True Then
                sjCRLT.intC = i
                Exit For
            End If
        Next i
        '
        If closetype = 2 Then
            If sjEditFlg.iSJFlg = 0 Then
                frmJyugyo.frmJyugyo_Paint(frmJyugyo, True) ' 11/08/
            Else
                frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            End If
            mdi2019.Enabled = True
            Exit Sub
        End If

        If sjCRLT.intC = 0 Then ' 12/27
            MsgBox("何も選択されていません。対象のクラスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        Else
            If sjEditFlg.iSJFlg = 0 Then
                ' Passes the entry index, 1, the old class and the new class.
                sJchange(sjEditFlg.iJJ, 1, JUGYO(sjEditFlg.iJJ).CRLT.intC, sjCRLT.intC)
                frmJyugyo.grdJyu_ALL()
            Else

                sSchange(sjEditFlg.iSS, 1, Sentaku(sjEditFlg.iSS).CRLT(sjEditFlg.iJJ).intC, sjCRLT.intC, sjEditFlg.iJJ)
                frmSJyugyo.grdSJyu_ALL()
            End If
            sJSSETALL(False)
            sfrmPaintALL()
            Me.Visible = False
            ' Only closetype 1 continues to room selection, shown modally over mdi2019.
            If closetype = 1 Then
                frmORoomSEL.ShowDialog(mdi2019)
            End If

        End If
        mdi2019.Enabled = True

    End Sub
    Private Sub frmOClassSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
End Class
