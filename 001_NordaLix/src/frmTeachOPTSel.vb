' Lets the user pick one of six per-teacher option groups, then opens the settings form for it.
' Load builds the control arrays and preselects the first choice, each radio change stores its Tag
' in selectOption, and the Tag-0 button copies that value to gintTeaOptsel before showing
' frmTeachOPTSet.
Option Strict Off
Option Explicit On
Friend Class frmTeachOPTSel
	Inherits System.Windows.Forms.Form
	Public comKekaNokori() As System.Windows.Forms.Button
	Public selOpt() As System.Windows.Forms.RadioButton
	Dim closetype As Short
    Dim sortButton As Short
    Dim selectOption As Short
	
    Private Sub comKekaNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comKekaNokori_1.Click, _comKekaNokori_0.Click
        Select Case CShort(eventSender.Tag)
            Case 0
                ' ---    先生個別オプションを選択
                Me.Visible = False
                ' The choice is stored before ShowDialog, which blocks while this form stays
                ' hidden.
                gintTeaOptsel = selectOption
                frmTeachOPTSet.ShowDialog(mdi2019)
                Me.Close()
            Case 1
                ' closetype 1 marks a close made by the Tag-1 button.
                closetype = 1
                Me.Close()
        End Select
    End Sub

    Private Sub frmTeachOPTSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        comKekaNokori = New System.Windows.Forms.Button() {_comKekaNokori_0, _comKekaNokori_1}
        selOpt = New System.Windows.Forms.RadioButton() {_selOpt_0, _selOpt_1, _selOpt_2, _selOpt_3, _selOpt_4, _selOpt_5}

        ' Divides by 15 twips per pixel, then by the font ratio; with a ratio of 1 the form is 227
        ' high and 300 wide.
        Me.Height = CInt(3400 / 15 / GSngSysFntHRatio)
        Me.Width = CInt(4500 / 15 / GSngSysFntHRatio)
        selectOption = 0
        selOpt(0).Checked = True

        ' The guide text is shown only on the first load, because the flag is then set to 1.
        If MESfrmTeachOPTSel = 0 Then
            gstrGuideMES(1) = "先生個別のオプションを一括して設定・変更します。" & vbCr _
                            & vbCr _
                            & "変更するオプションをクリックして指定し[ＯＫ]をクリックします。" & vbCr _
                            & vbCr _
                            & "[キャンセル]で変更を中止します"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0

            MESfrmTeachOPTSel = 1
        End If

    End Sub


    ' ---    先生個別オプション設定
    Private Sub selOpt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _selOpt_5.CheckedChanged, _selOpt_4.CheckedChanged, _selOpt_3.CheckedChanged, _selOpt_2.CheckedChanged, _selOpt_1.CheckedChanged, _selOpt_0.CheckedChanged
        ' Events from buttons being unchecked are skipped, so only the newly checked button sets
        ' selectOption.
        If eventSender.Checked Then
            Dim selOpttag As Short = CShort(eventSender.Tag)
            selectOption = selOpttag
        End If
    End Sub

End Class
