' Attaches one handler to every control in an array, with one routine per event kind, so a form
' can wire many controls to a single handler in one call. Each routine detaches the handler before
' attaching it, so calling it again with the same delegate leaves one subscription rather than
' two. The routines share no state and only read the arrays. An empty array does nothing, and a
' null array makes Array.ForEach throw ArgumentNullException.
Option Strict On

Module Handlers

    ''' <summary>
    ''' Removal matches delegates by equality, so a fresh AddressOf delegate to the same method and
    ''' target still removes the earlier one. For example, two calls with the same act leave one
    ''' MouseUp subscription on each control.
    ''' </summary>
    Sub ControlMouseUp(ByRef cArray As Control(), ByVal act As MouseEventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.MouseUp, act
                                  AddHandler cnt.MouseUp, act
                              End Sub)
    End Sub

    ''' <summary>
    ''' This wires MouseDoubleClick, the same event as ControlMouseDoubleClick, so mixing both
    ''' routines with one delegate still gives a single subscription.
    ''' </summary>
    Sub ControlDoubleClick(ByRef cArray As Control(), ByVal act As MouseEventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.MouseDoubleClick, act
                                  AddHandler cnt.MouseDoubleClick, act
                              End Sub)
    End Sub

    Sub ControlClick(ByRef cArray As Control(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.Click, act
                                  AddHandler cnt.Click, act
                              End Sub)
    End Sub

    Sub ControlKeyPress(ByRef cArray As Control(), ByVal act As KeyPressEventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.KeyPress, act
                                  AddHandler cnt.KeyPress, act
                              End Sub)
    End Sub

    Sub ControlMouseDoubleClick(ByRef cArray As Control(), ByVal act As MouseEventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.MouseDoubleClick, act
                                  AddHandler cnt.MouseDoubleClick, act
                              End Sub)
    End Sub

    Sub ControlLeave(ByRef cArray As Control(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.Leave, act
                                  AddHandler cnt.Leave, act
                              End Sub)
    End Sub

    Sub ControlEnter(ByRef cArray As Control(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As Control)
                                  RemoveHandler cnt.Enter, act
                                  AddHandler cnt.Enter, act
                              End Sub)
    End Sub

    Sub ControlCheckedChanged(ByRef cArray As CheckBox(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As CheckBox)
                                  RemoveHandler cnt.CheckedChanged, act
                                  AddHandler cnt.CheckedChanged, act
                              End Sub)
    End Sub

    ''' <summary>
    ''' CheckStateChanged also fires on changes to or from Indeterminate, where CheckedChanged may
    ''' not.
    ''' </summary>
    Sub ControlCheckStateChanged(ByRef cArray As CheckBox(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As CheckBox)
                                  RemoveHandler cnt.CheckStateChanged, act
                                  AddHandler cnt.CheckStateChanged, act
                              End Sub)
    End Sub

    ''' <summary>
    ''' This overload is picked when the argument is typed RadioButton() rather than CheckBox().
    ''' </summary>
    Sub ControlCheckedChanged(ByRef cArray As RadioButton(), ByVal act As EventHandler)
        Array.ForEach(cArray, Sub(cnt As RadioButton)
                                  RemoveHandler cnt.CheckedChanged, act
                                  AddHandler cnt.CheckedChanged, act
                              End Sub)
    End Sub

End Module
