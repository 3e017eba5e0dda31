''' <summary>
''' File-name modes for the list exports, as fstrGetPathName takes them.
''' </summary>
Module basMJ
    ' The room list text file (教室一覧.txt): a text file to write, fstrGetPathName's mode -8.
    Public Const CSVPRNFA351M As Integer = -8
End Module
