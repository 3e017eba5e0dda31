Option Strict Off
Option Explicit On
''' <summary>
''' 残り駒表示: the pieces not yet placed, rebuilt from JUGYO and Sentaku through sJSSETNOKORI.
''' A double-click on a row asks for its 駒入れ提案; 印刷 goes to the remaining-pieces print
''' (gintPrnBANGO 6) through fmdcNokoriPrn and the preview.
''' </summary>
Friend Class frmNOKORI
	Inherits System.Windows.Forms.Form

	Private Sub frmNOKORI_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call frmNOKORI_DoubleClick(Me, New System.EventArgs())
	End Sub

	''' <summary>
	''' Rebuilds the list; FrmTHREAD calls it when the windows repaint after a change. Row n shows
	''' NOKORI(n + 1).
	''' </summary>
	Public Sub frmNOKORI_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
		Dim ii As Integer
		Call sJSSETNOKORI()
		grdNOKORI.RowCount = NOKORI(0).intNum
		For ii = 1 To NOKORI(0).intNum
			With grdNOKORI.Rows(ii - 1)
				.Cells(0).Value = ii
				If NOKORI(ii).Ktype = 0 Then
					.Cells(1).Value = Trim(JUGYO(NOKORI(ii).intNum).strName)
					.Cells(2).Value = ""
				Else
					.Cells(1).Value = Trim(Sentaku(NOKORI(ii).intNum).strName)
					.Cells(2).Value = "選択"
				End If
				' Lengths above 1 read as full-width digits and 連, so 2 gives "２連".
				If NOKORI(ii).intLEN > 1 Then
					.Cells(3).Value = StrConv(Trim(Str(NOKORI(ii).intLEN)), VbStrConv.Wide) & "連"
				Else
					.Cells(3).Value = ""
				End If
				.Cells(4).Value = Trim(Class_Renamed(NOKORI(ii).intC).strName)
				.Cells(5).Value = Trim(Room(NOKORI(ii).intR).strName)
				.Cells(6).Value = Trim(Lesson(NOKORI(ii).intL).strName)
				.Cells(7).Value = Trim(Teach(NOKORI(ii).intT).strName)
			End With
		Next
		If NOKORI(0).intNum = 0 Then
			Label1.Text = "残り駒はありません"
		Else
			Label1.Text = "残り駒" & Str(NOKORI(0).intNum) & " 件（ダブルクリックで駒入れ提案）"
		End If
	End Sub

	Private Sub grdNOKORI_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdNOKORI.CellDoubleClick
		Dim i As Integer = e.RowIndex + 1
		If i < 1 Or i > NOKORI(0).intNum Then Exit Sub
		TeachTeNaMode = 5
		TenaSJ = NOKORI(i).Ktype + 1
		tenaNUM = NOKORI(i).intNum
		tenaJnum = NOKORI(i).intJnum
		tenaKnum = NOKORI(i).intKnum
		tenaLen = NOKORI(i).intLEN
		TenaDD = 0
		TenaHH = 0
		If fTeachMASKCheck(tenaNUM, TenaSJ * 20, 0) Then
			MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
			Exit Sub
		End If
		frmTEIAN.Show()
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' As 残り駒 in the print settings: fmdcNokoriPrn takes the order and its OK previews the
		' list through CDLinsatu.
		gintFileflg = 0
		gintPrnBANGO = 6
		gintPrinter = False
		gstrComCapName = "Ｏ Ｋ"
		fmdcNokoriPrn.Show()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
End Class
