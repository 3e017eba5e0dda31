' Declares three unsized prin.tprnTBL arrays shared across the assembly.
Option Strict On
Option Explicit On
Imports System.Drawing.Printing
Imports System.Windows.Forms


Friend Module basLogging
    ''' <summary>
    ''' Each array stays Nothing until assigned or sized with ReDim.
    ''' </summary>
    Public WKPrnTable() As prin.tprnTBL
    Public WKPrnTableC() As prin.tprnTBL '枠線なし
    Public WKPrnTableT() As prin.tprnTBL '枠線あり

End Module
