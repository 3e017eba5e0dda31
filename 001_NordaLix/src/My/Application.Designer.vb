Namespace My

    ' The application framework starts mdi2019 as the main window; its Load calls MainAndSub.Main.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.NordaLix.mdi2019
        End Sub
    End Class
End Namespace
