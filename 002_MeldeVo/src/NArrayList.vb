''' <summary>
''' Extends ArrayList with tests that check an array against the list, through Contains or the =
''' operator, and with a lookup that reduces the list to one status code. The lookup returns the
''' first match from a fixed priority array, else 24, else the last of 27, 20, 22 present (so 22
''' outranks 20 and 27). Failing those, it returns 0 when 0 is the only element, else 99. Replace
''' appends before removing the first match, so swapping an item for an equal one keeps a single
''' copy.
''' </summary>
Public Class NArrayList
    Inherits ArrayList

    Public Overridable Function ArrayContainsAll(ByVal obj() As Object) As Boolean
        If Me Is Nothing Then Return False
        Return Array.TrueForAll(obj, Function(ob) Contains(ob))
    End Function

    Public Overridable Function ArrayContainsAny(ByVal obj() As Object) As Boolean
        If Me Is Nothing Then Return False
        Return Array.Exists(obj, Function(ob) Contains(ob))
    End Function

    Public Sub Replace(ByVal RemoveObj As Object, ByVal AddObj As Object)
        Add(AddObj)
        Remove(RemoveObj)
    End Sub

    Public Function ContainsOthers(ByVal obj() As Object) As Boolean
        For Each sObj In Me
            If Array.Exists(obj, Function(sob) sob = sObj) Then Continue For
            Return True
        Next sObj
        Return False
    End Function

    Public Function ToIntegerAI() As Integer
        If Me Is Nothing Then Return 99
        Dim nsaiSta As Integer

        '現在値を属性に関わらず必ず判定
        Array.ForEach({10, 11, 21, 25, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40, 42, 51, 52, 53, 54, 98, 99},
                      Sub(ob)
                          If nsaiSta > 0 Then Return
                          If Contains(ob) Then nsaiSta = ob
                      End Sub)

        If nsaiSta > 0 Then Return nsaiSta '現在値で確定していれば...

        If Contains(24) Then Return 24
        '現在値の情報無し
        Array.ForEach({27, 20, 22}, Sub(ob) If Contains(ob) Then nsaiSta = ob)

        If nsaiSta > 0 Then Return nsaiSta

        '現在値の情報無し 基本箱レコードのみであればログオフのマーク
        If Count = 1 AndAlso Contains(0) Then Return 0
        Return 99
    End Function

End Class
