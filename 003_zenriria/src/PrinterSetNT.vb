' Holds shared printer settings, the print font, a page counter and the form's PrintDocument for
' printing code, and a second module keeps the current print event arguments.
Imports System.Drawing.Printing

Module PrinterSetNT
    Public gstrRDevName As Object
    Public gintRPaperSize As PaperKind
    Public gintROrientation As Boolean
    Public gintRPaperBin As Integer

    '                                    印刷用フォント
    Public PRNfont As Font
    Public PrnDoc As Printing.PrintDocument = fmdiNenkan.PrintDocument1
    ''' <summary>
    ''' Starts at 1 and, as a module field, keeps its value between print jobs unless other code
    ''' resets it.
    ''' </summary>
    Public PageNum As Int16 = 1

    '                            OSのメジャーバージョンを返す関数
    Public Function GetWinPlatform() As Integer
        Dim OSVer As System.OperatingSystem
        OSVer = Environment.OSVersion()
        ' Only the major part is returned, so version 6.1 gives 6.
        GetWinPlatform = OSVer.Version.Major
    End Function

    Public WithEvents PrintGraphics As System.Drawing.Graphics
End Module

Module PRINTEVENTAG
    Public WithEvents PPEV As System.Drawing.Printing.PrintPageEventArgs
    Public WithEvents CurrentPrintArgs As System.Drawing.Printing.PrintEventArgs

End Module
