Imports System 
Imports System.Collections 
Imports System.Drawing 
Imports System.Drawing.Printing 

Public Class NPreviewPrintController : Inherits PreviewPrintController
    Private list As IList = New ArrayList() 
    Private graphics As Graphics
    Private dc As IntPtr 
    Private antiAliace As Boolean 

    ''' <summary>
    ''' Overrides the base method, so the framework calls it whenever printing starts through
    ''' this controller.
    ''' </summary>
    Public Overrides Sub OnStartPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs) 
        MyBase.OnStartPrint(document, e) 

        Try
            ' Invalid printer settings throw InvalidPrinterException after the base has started.
            If Not document.PrinterSettings.IsValid Then 
                Throw New InvalidPrinterException(document.PrinterSettings) 
            End If 
        Finally 
            System.Security.CodeAccessPermission.RevertAssert() 
        End Try 
    End Sub 
End Class
