' Provides a file-existence check, a resource-string formatter that substitutes placeholders, a
' counter for the busy cursor, and a case-insensitive InStr wrapper that the formatter uses.
' Option Compare Text makes string comparisons in this file ignore case.
Option Compare Text

Module basCommon

    'マウスポインタの種類
    Public gintMOUSE_DEFAULT As Cursor = Cursors.Default 'デフォルト (矢印)
    Public gintMOUSE_HOURGLASS As Cursor = Cursors.WaitCursor 'ビジー (待機)

    'ファイル存在状態を返す
    Public Function FileExists(ByVal strPathName As String) As Short

        'パス名の末尾にバックスラッシュが含まれる場合、取り除く
        If Right(strPathName, 1) = "\" Then
            strPathName = Left(strPathName, Len(strPathName) - 1)
        End If

        ' Boolean True converts to -1 in a Short, so the result is -1 when the file exists and 0
        ' otherwise. One trailing backslash is removed first.
        FileExists = IO.File.Exists(strPathName)

    End Function

    'リソースメッセージをオペレータ向けにフォーマットする
    Public Function ResolveResString(ByVal resID As Short, ByVal ParamArray varReplacements() As Object) As String

        Dim i, y As Short
        ' Loads the resource named "str" plus resID. The arguments are placeholder and value
        ' pairs, and every occurrence of each placeholder is replaced regardless of case. For
        ' example, "%1 not found" with ("%1", "a.txt") gives "a.txt not found".
        Dim strStr As String = My.Resources.ResourceManager.GetString("str" & resID)
        Dim strFmt As String
        Dim varObj As String

        For i = LBound(varReplacements) To UBound(varReplacements) Step 2
            'I取得
            strFmt = varReplacements(i)
            'II取得
            On Error GoTo NotStr
            varObj = varReplacements(i + 1)
            On Error GoTo 0

            'I→IIに置換
            Do
                y = InStrT(strStr, strFmt)
                If y > 0 Then
                    strStr = Left(strStr, y - 1) & varObj & Right(strStr, Len(strStr) - Len(strFmt) - y + 1)
                End If
            Loop Until y = 0
        Next

        ResolveResString = strStr
        Exit Function

        'II取得失敗
NotStr:
        Resume Next
    End Function

    Private gintWaitStatus As Short

    ''' <summary>
    ''' Counts nested busy requests. WaitCursor adds one, Default subtracts one down to 0, and the
    ''' hourglass shows while the count is above 0, so two waits followed by one default still show
    ''' busy. Any other cursor is shown directly and leaves the count unchanged.
    ''' </summary>
    Public Sub SetMousePtr(ByRef intMousePtr As Cursor)

        Select Case intMousePtr
            Case Cursors.WaitCursor '待機モード"Busy"
                gintWaitStatus = gintWaitStatus + 1
            Case gintMOUSE_DEFAULT 'デフォルト"Default"
                gintWaitStatus = gintWaitStatus - 1
                If gintWaitStatus < 0 Then gintWaitStatus = 0
            Case Else
                Windows.Forms.Cursor.Current = intMousePtr
                Exit Sub
        End Select

        'マウスポインタを待機/デフォルトに設定する
        Windows.Forms.Cursor.Current = IIf(gintWaitStatus > 0, gintMOUSE_HOURGLASS, gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Returns the 1-based position found by InStr, or 0. The strings are upper-cased for a
    ''' case-insensitive match. When a third argument is given, arg1 is the start position, and arg4
    ''' = 0 keeps the match case-sensitive.
    ''' </summary>
    Public Function InStrT(ByRef arg1, ByRef arg2, Optional ByRef arg3 = Nothing, Optional ByRef arg4 = Nothing)

        If IsNothing(arg4) Then
            If IsNothing(arg3) Then
                Return InStr(1, UCase(arg1), UCase(arg2), CompareMethod.Binary)
            Else
                Return InStr(arg1, UCase(arg2), UCase(arg3), CompareMethod.Binary)
            End If
        Else
            If arg4 = 0 Then
                Return InStr(arg1, arg2, arg3, CompareMethod.Binary)
            Else
                Return InStr(arg1, UCase(arg2), UCase(arg3), CompareMethod.Binary)
            End If
        End If

    End Function

End Module
