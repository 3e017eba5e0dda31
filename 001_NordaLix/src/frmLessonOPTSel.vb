' Lets the user pick one of four radio options and, on OK, stores the chosen index in
' gintLesOptsel and opens frmLessonOPTSet as a dialog. Load builds the control arrays, and each
' radio change copies its Tag into selectOption.
Option Strict Off
Option Explicit On
Friend Class frmLessonOPTSel
	Inherits System.Windows.Forms.Form
	Public comKekaNokori() As System.Windows.Forms.Button
	
	Public selOpt() As System.Windows.Forms.RadioButton
	Dim closetype As Short
	Dim sortButton As Short
	Dim selectOption As Short
	
	
	Private Sub comKekaNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comKekaNokori_1.Click, _comKekaNokori_0.Click
		
		' Buttons are told apart by Tag: 0 publishes the choice and waits on the modal settings
		' form before closing, while 1 just closes.
		Select Case CShort(eventSender.Tag)
			Case 0
				Visible = False
				gintLesOptsel = selectOption
				
				frmLessonOPTSet.ShowDialog(mdi2019)
				Close()
			Case 1
				Close()
		End Select
		
	End Sub
	
	Private Sub frmLessonOPTSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        comKekaNokori = New System.Windows.Forms.Button() {_comKekaNokori_0, _comKekaNokori_1}
		selOpt = New System.Windows.Forms.RadioButton() {_selOpt_0, _selOpt_1, _selOpt_2, _selOpt_3}
		
		Me.Height = CInt(200 / GSngSysFntHRatio)
		
		' With a ratio of 1 this gives 5800 / 15, rounded to 387 pixels.
		Me.Width = CInt(5800 / 15 / GSngSysFntHRatio)
		
		selectOption = 0
		selOpt(0).Checked = True
		
		' The guide text appears only once, because the flag is set to 1 afterwards.
		If MESfrmLessonOPTSel = 0 Then
			gstrGuideMES(1) = "科目個別のオプションを一括して設定・変更します。" & vbCr & vbCr & "変更するオプションをクリックして指定し[ＯＫ]をクリックします。" & vbCr & vbCr & "[キャンセル]で変更を中止します"
			gintGuideFLG = 1
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfrmLessonOPTSel = 1
		End If
		
	End Sub
	Private Sub selOpt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _selOpt_1.CheckedChanged, _selOpt_2.CheckedChanged, _selOpt_0.CheckedChanged, _selOpt_3.CheckedChanged
		
		' Unchecking a button also raises this event, so only the newly checked button sets
		' selectOption.
		If eventSender.Checked Then
			Dim idx_Renamed As Short
			idx_Renamed = eventSender.Tag
			selectOption = idx_Renamed
		End If
	End Sub
End Class
