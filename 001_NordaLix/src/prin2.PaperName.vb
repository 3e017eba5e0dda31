' Converts a numeric paper size code into a display label that names the paper and gives its
' dimensions. A single Select Case maps known codes to fixed labels. Any other code is looked up
' by value in the PaperKind enumeration. A code that is still unresolved is reported as a
' user-defined size. The function only reads the code and keeps no state.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Module prin2
    ''用紙名
    Public Function yoshiName(ByRef psize As Integer) As String

        ' Starts as an empty string, but every branch below assigns a label, so an empty string is
        ' never returned.
        Dim ret As String = ""

        ''用紙名
        Select Case psize
            ' Cases are not in numeric order, so a new code must be checked against the whole list
            ' to avoid a duplicate Case that would never be reached.
            Case 1
                ret = "レター 8 1/2 x 11 インチ"
            Case 2
                ret = "レター スモール 8 1/2 x 11 インチ"
            Case 3
                ret = "タブロイド 11 x 17 インチ"
            Case 4
                ret = "レジャー 17 x 11 インチ"
            Case 5
                ret = "リーガル 8 1/2 x 14 インチ"
            Case 6
                ret = "ステートメント 5 1/2 x 8 1/2 インチ"
            Case 7
                ret = "エグゼクティブ 7 1/2 x 10 1/2 インチ"
            Case 66
                ret = "A2 420 x 594 mm"
            Case 517
                ret = "A3ノビ 329 x 483 mm"
            Case 8
                ret = "A3 297 x 420 mm"
            Case 63
                ret = "A3 Extra 322 x 445 mm"
            Case 68
                ret = "A3 上質横長 322 x 445 mm"
            Case 76
                ret = "A3横 420 x 297 mm"
            Case 9
                ret = "A4 210 x 297 mm"
            Case 10
                ret = "A4 Small 210 x 297 mm"
            Case 53
                ret = "A4 Extra 236 x 322 mm"
            Case 11
                ret = "A5 148 x 210 mm"
            Case 12
                ret = "B4 257 x 364 mm"
            ' Two different codes share the same B5 label.
            Case 13, 173
                ret = "B5 182 x 257 mm"
            Case 14
                ret = "フォリオ 8 1/2 x 13 インチ"
            Case 15
                ret = "クォート 215 x 275 mm"
            Case 16
                ret = "10 x 14 インチ"
            Case 17
                ret = "11 x 17 インチ"
            Case 18
                ret = "ノート 8 1/2 x 11 インチ"
            Case 19
                ret = "封筒 !9 3 7/8 x 8 7/8 インチ"
            Case 20
                ret = "封筒 !10 4 1/8 x 9 1/2 インチ"
            Case 21
                ret = "封筒 !11 4 1/2 x 10 3/8 インチ"
            Case 22
                ret = "封筒 !12 4 1/2 x 11 インチ"
            Case 23
                ret = "封筒 !14 5 x 11 1/2 インチ"
            Case 24
                ret = "C サイズ シート"
            Case 25
                ret = "D サイズ シート"
            Case 26
                ret = "E サイズ シート"
            Case 27
                ret = "封筒 DL 110 x 220 mm"
            Case 29
                ret = "封筒 C3 324 x 458 mm"
            Case 30
                ret = "封筒 C4 229 x 324 mm"
            Case 28
                ret = "封筒 C5 162 x 229 mm"
            Case 31
                ret = "封筒 C6 114 x 162 mm"
            Case 32
                ret = "封筒 C65 114 x 229 mm"
            Case 33
                ret = "封筒 B4 250 x 353 mm"
            Case 34
                ret = "封筒 B5 176 x 250 mm"
            Case 35
                ret = "封筒 B6 176 x 125 mm"
            Case 36
                ret = "封筒 110 x 230 mm"
            Case 37
                ret = "封筒 Monarch 3 7/8 x 7 1/2 インチ"
            Case 38
                ret = "封筒 3 5/8 x 6 1/2 インチ"
            Case 39
                ret = "U.S. スタンダード ファンフォールド 14 7/8 x 11 インチ"
            Case 40
                ret = "ドイツ スタンダード ファンフォールド 8 1/2 x 12 インチ"
            Case 41
                ret = "ドイツ リーガル ファンフォールド 8 1/2 x 13 インチ"
            ' Code 0 gets the same label that the fallback paths use for unknown codes.
            Case 0
                ret = "ユーザー定義のサイズ"
            Case 43
                ret = "はがき　100×148mm"
            ' These codes above 256 get fixed labels here instead of going through the enumeration
            ' lookup.
            Case 263
                ret = "Commercial (10 4.125×9.5ｲﾝﾁ)"
            Case 260
                ret = "Government Legal 8.5×13.0ｲﾝﾁ"
            Case 261
                ret = "Government Letter 8.0×10.5ｲﾝﾁ"
            Case 262
                ret = "F4　(210×330mm)"
            Case Else
                Try
                    ' Any unlisted code that matches a PaperKind member returns that member's
                    ' English identifier rather than a Japanese label.
                    ret = [Enum].GetName(GetType(Drawing.Printing.PaperKind), psize)
                    ' GetName returns Nothing when no member has the value, for example psize =
                    ' 99999, so the label becomes user-defined.
                    If ret Is Nothing Then ret = "ユーザー定義のサイズ"
                Catch ex As Exception
                    ret = "ユーザー定義のサイズ"
                    ' Leaves the Catch and jumps past the normal Return to the shared error exit.
                    GoTo Err_Jump
                End Try
        End Select
        ' On the normal path the function returns here, so the code under Err_Jump runs only after
        ' the GoTo.
        Return ret

Err_Jump:

        ' Sets the same label again, so the error exit returns the same value whichever way it is
        ' reached.
        ret = "ユーザー定義のサイズ"

        Return ret 'エラートラップはここまで

    End Function

End Module
