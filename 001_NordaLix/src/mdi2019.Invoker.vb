' Partial form class that declares a private parameterless delegate for invoking calls.
Partial Class mdi2019
    Inherits System.Windows.Forms.Form

    Private Delegate Sub MDI2019INVOKER()

End Class
