''' <summary>
''' Extends ArrayList with membership tests against arrays, an add-then-remove swap, and a mapping
''' of the list's integer contents to one code chosen by fixed priority lists.
''' </summary>
Public Class NArrayList
    Inherits ArrayList

    Public Overridable Function ArrayContainsAll(obj() As Object) As Boolean
        If Not Me Is Nothing Then
            ' An empty obj array yields True here, while ArrayContainsAny yields False for it.
            Return Array.TrueForAll(obj, Function(ob) Me.Contains(ob))
        End If
        Return False
    End Function
    Public Overridable Function ArrayContainsAny(obj() As Object) As Boolean
        If Not Me Is Nothing Then
            Return Array.Exists(obj, Function(ob) If(Me.Contains(ob), True, False))
        End If
        Return False
    End Function
    Public Sub Replace(RemoveObj As Object, AddObj As Object)
        ' Adding before removing means that when both arguments are equal and already listed, the
        ' earlier copy is removed and the new one sits at the end.
        Me.Add(AddObj)
        Me.Remove(RemoveObj)
    End Sub
    Public Function ContainsOthers(ParamArray obj() As Object) As Boolean
        For Each sob In Me
            If Not Array.Exists(obj, Function(sobj) sobj = sob) Then Return True
        Next
        Return False
    End Function

    Function ToIntegerAI() As Integer
        If Not Me Is Nothing Then
            Dim val As Integer = 0
            Array.ForEach(New Integer() {10, 11, 21, 25, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40, 42, 51, 52, 53, _
                                         54, 98, 99}, Sub(ob) If val > 0 Then Exit Sub Else If Me.Contains(ob) Then val = ob)
            If val > 0 Then Return val

            If Me.Contains(24) Then Return 24
            ' Every match overwrites val, so the last present of 27, 20, 22 wins: a list holding
            ' 27 and 22 returns 22.
            Array.ForEach(New Integer() {27, 20, 22}, Sub(ob) If Me.Contains(ob) Then val = ob)
            If val > 0 Then Return val

            If Me.Count = 1 AndAlso Me.Contains(0) Then Return 0

            Return 99
        End If
        Return 99
    End Function
End Class
