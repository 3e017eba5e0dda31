Option Strict Off
Option Explicit On
''' <summary>
''' The preview CDLinsatu opens when gintPrinter is False. It shows mdi2019.pdPrinter, whose
''' PrintPage draws page gintViewPage of report gintPrnBANGO; a report that runs past that page
''' raises gintMAXPage as it is drawn, which is how 次の頁 learns there is more. 印刷 prints the
''' same report through CDLinsatu.
''' </summary>
Friend Class frmPreView
	Inherits System.Windows.Forms.Form

	Private Sub frmPreView_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = "印刷プレビュー　" & gstrTitles
		mdi2019.pdPrinter.PrintController = New NPreviewPrintController
		PicPreview.Document = mdi2019.pdPrinter
		Call sPageSET()
	End Sub

	''' <summary>
	''' Page n is drawn after pages 1 to n-1 in the same pass, so it is the last page of the
	''' preview, at StartPage n - 1.
	''' </summary>
	Private Sub sPageSET()
		PicPreview.InvalidatePreview()
		PicPreview.StartPage = gintViewPage - 1
		Label9.Text = " " & gintViewPage & " 頁"
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click, _Command2_2.Click
		Select Case CInt(eventSender.Tag)
			Case 0 '印刷
				Me.Close()
				gintPrinter = True
				Call CDLinsatu()
				gintPrinter = False
			Case 1 '次の頁
				If gintViewPage < gintMAXPage Then gintViewPage = gintViewPage + 1
				Call sPageSET()
			Case 2 '前の頁
				If gintViewPage > 1 Then gintViewPage = gintViewPage - 1
				Call sPageSET()
		End Select
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_4.Click, _Command1_5.Click
		Select Case CInt(eventSender.Tag)
			Case 4 '拡大
				PicPreview.Zoom = PicPreview.Zoom + 0.1
			Case 5 '縮小
				If PicPreview.Zoom > 0.2 Then PicPreview.Zoom = PicPreview.Zoom - 0.1
		End Select
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Me.Close()
	End Sub
End Class
