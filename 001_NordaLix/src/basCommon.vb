''' <summary>
''' Shared helpers for a Windows Forms app: path and quote string utilities, a file existence check,
''' and a wait-cursor counter. SetMousePtr keeps waitCount as module state, so callers must pair
''' each WaitCursor request with a Default request.
''' </summary>
Module basCommon

    Public Const gstrSEP_DIR As String = "\"
    Public Const gstrSEP_DRIVE As String = ":"
    Public Const gstrSEP_DIRALT As String = "/"
    Public Const gstrQUOTE As String = Chr(34)

    Public gintMOUSE_HOURGLASS As Cursor = Cursors.WaitCursor
    Public gintMOUSE_DEFAULT As Cursor = Cursors.Default

    Public Function FileExists(ByVal strPathName As String) As Boolean
        If My.Computer.FileSystem.DirectoryExists(IO.Path.GetDirectoryName(strPathName)) Then
            If (My.Computer.FileSystem.FileExists(strPathName)) Then
                FileExists = True
            Else
                FileExists = False
            End If
        Else
            FileExists = False
        End If
    End Function

    ''' <summary>
    ''' Counts outstanding wait requests, so nested waits keep the hourglass until every one is
    ''' matched. Example: Wait, Wait, Default leaves 1, so the wait cursor stays.
    ''' </summary>
    Private waitCount As Integer
    Public Sub SetMousePtr(ByRef intMousePtr As Cursor)
        Select Case intMousePtr
            Case Cursors.WaitCursor
                waitCount += 1
            Case Cursors.Default
                waitCount -= 1
                If waitCount < 0 Then waitCount = 0
            ' Other cursors are shown at once without touching the count.
            Case Else
                Cursor.Current = intMousePtr
                Exit Sub
        End Select

        If waitCount > 0 Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Public Sub SeparatePathAndFileName(ByRef FullPath As String, Optional ByRef Path As String = "", Optional ByRef FileName As String = "")
        FileName = IO.Path.GetFileName(FullPath)
        Path = IO.Path.GetDirectoryName(FullPath)
    End Sub

    Public Function strUnQuoteString(ByVal strQuotedString As String)
        strQuotedString = Trim(strQuotedString)
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            ' The length check stops a lone quote from counting as both ends; "abc" becomes abc.
            If Right(strQuotedString, 1) = gstrQUOTE AndAlso Len(strQuotedString) > 1 Then
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If
        strUnQuoteString = strQuotedString
    End Function
End Module
