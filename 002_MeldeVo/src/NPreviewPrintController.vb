' Defines an OnStartPrint that runs the base preview start, then throws InvalidPrinterException
' when the document's printer settings are invalid.
#Region " Import Statement "
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Imports System.Security

#End Region

Public Class NPreviewPrintController
    Inherits PreviewPrintController

    Private pageList As IList = New ArrayList()

    Private printGraphics As Graphics

    Private dc As IntPtr

    Private antiAliace As Boolean


#Region " Override Methods "

    Public Overloads Sub OnStartPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
        MyBase.OnStartPrint(document, e)
        Try
            If Not document.PrinterSettings.IsValid Then
                Throw New InvalidPrinterException(document.PrinterSettings)
            End If
        Finally
            ' Reverts any assert on this frame whether or not the check threw.
            CodeAccessPermission.RevertAssert()
        End Try


    End Sub

#End Region

End Class
