' Keeps module-level printer state fields; ShowPrinter uses neither of its parameters and just
' opens the print dialog owned by mdi2019.
Option Strict Off
Option Explicit On
Module PrinterSetNT
    Public prnCancelFLG As Integer
    Private FirstFLG As Integer
    Private lpDevMode As Integer
    Private lpDevName As Integer
    Private bReturn As Integer
    Private NewPrinterName As String
    Private strSetting As String

    Sub ShowPrinter(ByRef frmOwner As System.Windows.Forms.Form, Optional ByRef PrintFlags As Object = Nothing)
        mdi2019.CmnDialogPrint.ShowDialog(mdi2019)
    End Sub

End Module
