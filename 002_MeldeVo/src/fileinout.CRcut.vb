' Removes line breaks from a string and, if a size is given, pads it with full-width spaces up to
' that length.
Partial Module fileinout

	''' <summary>
	''' Because strIN is ByRef, the caller's variable is also changed.
	''' </summary>
	Function fstrCRcut(ByRef strIN As String, Optional size As Integer = 0) As String
		' Empty input returns "" with no padding, even when a size is given.
		If strIN = "" Then Return ""
		
		
		strIN = Replace(strIN, vbLf, "") '改行の削除
		strIN = Replace(strIN, vbCr, "") '改行の削除
		If size<>0 Then
			Do Until strIN.Length = size
				' Longer strings are left as they are, not cut; for example, with size 3, "abcd"
				' stays "abcd".
				If strIN.Length >= size Then Exit Do
				strIN = strIN & "　" 'サイズ足りない場合　全角スペースを追加して格好つける
			Loop
		End If

		Return strIN

	End Function


End Module
