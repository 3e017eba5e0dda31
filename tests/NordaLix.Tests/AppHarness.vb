Imports System.Reflection

' Starts NordaLix as the program does behind its trial check. The program's Load of mdi2019 runs
' Main, whose first step is fiRegCheck; here that Load is detached and Main's steps after the
' check (subMainStart) run instead. fiRegCheck is never called.
Friend Module AppHarness

    Private started As Boolean

    Friend Function DataFile(ByVal name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", name)
    End Function

    ' Main's steps before the check, what the check sets for this edition (gintUsers = 1), then
    ' subMainStart with an empty command line (mdi2019 shows with the start form frmKidou), then the
    ' rest of mdi2019's Load.
    Friend Sub StartBehindCheck()
        If started Then Exit Sub
        started = True
        gintCores = Environment.ProcessorCount
        GSngSysFntHRatio = 12 / Drawing.SystemFonts.DefaultFont.Height
        gintResolution = Screen.PrimaryScreen.Bounds.Width
        gintUsers = 1
        Dim main As mdi2019 = NordaLix.My.Forms.mdi2019
        Dim load As MethodInfo = GetType(mdi2019).GetMethod("mdi2019_Load", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        GetType(Form).GetEvent("Load").RemoveEventHandler(main, [Delegate].CreateDelegate(GetType(EventHandler), main, load))
        subMainStart("")
        ' The rest of mdi2019's Load after Main: the menu arrays that HNDmake fills, the recent files.
        main.menuClassJM = New ToolStripMenuItem(10) {}
        main.menuSMake2 = New ToolStripMenuItem(3) {}
        GetType(mdi2019).GetMethod("HNDmake", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
        subGetRecentFiles()
        subMenuSET()
        subInitTBL()
        Application.DoEvents()
    End Sub

    ' Takes the settings that GetSetting and SaveSetting keep (~/.mono/registry under Mono) and
    ' returns what puts them back, so that no later test and no later run sees what a test left.
    Friend Function KeepSettings() As Action
        Const key As String = "Software\VB and VBA Program Settings"
        Dim kept As New Dictionary(Of String, Dictionary(Of String, Object))
        Using root = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
            For Each app In root.GetSubKeyNames()
                For Each sec In root.OpenSubKey(app).GetSubKeyNames()
                    Using s = root.OpenSubKey(app & "\" & sec)
                        kept(app & "\" & sec) = s.GetValueNames().ToDictionary(Function(n) n, Function(n) s.GetValue(n))
                    End Using
                Next
            Next
        End Using
        Return Sub()
                   Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(key, False)
                   For Each sec In kept
                       Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key & "\" & sec.Key)
                           For Each v In sec.Value : k.SetValue(v.Key, v.Value) : Next
                       End Using
                   Next
               End Sub
    End Function

    ' Opens Data/name as subMainStart does for a file given on the command line.
    Friend Sub OpenIde(ByVal name As String)
        StartBehindCheck()
        CloseChildren()
        Dim path As String = DataFile(name)
        SeparatePathAndFile(path, gstrDataPathName, gstrDataFileName)
        gstrDESTPATH = path
        Assert.Equal(0, funGetIdeFile(path))
        gintModeFLG = 2
        subMenuSET()
        Application.DoEvents()
    End Sub

    ' Every period of every day open to lessons (option code 1), as a new timetable's base
    ' settings leave it, then the tables recounted.
    Friend Sub OpenAllPeriods()
        For d = 1 To gintDay
            For h = 1 To gintHour
                gintKihon.iNM(d, h) = 1
                For i = 1 To gintClass : Class_Renamed(i).iOPT.iNM(d, h) = 1 : Next
                For i = 1 To gintTeach : Teach(i).iOPT.iNM(d, h) = 1 : Next
                For i = 1 To gintRoom : Room(i).iOPT.iNM(d, h) = 1 : Next
            Next
        Next
        sJSSETALL(True)
    End Sub

    ' Closes every window but mdi2019. A window whose closing asks (a message box, a dialog) is
    ' answered Yes or Cancel, and what its closing opens is closed in the next pass.
    Friend Sub CloseChildren()
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.Modal Then f.DialogResult = If(f.GetType().Name = "MessageBoxForm", DialogResult.Yes, DialogResult.Cancel)
                                Next
                            End Sub
        tm.Start()
        Try
            For pass = 1 To 3
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f IsNot NordaLix.My.Forms.mdi2019 Then f.Close()
                Next
                Application.DoEvents()
            Next
        Finally
            tm.Dispose()
        End Try
        NordaLix.My.Forms.mdi2019.Enabled = True
        Application.DoEvents()
    End Sub

    ' Calls a form's event handler by name, as its control raises it.
    Friend Sub CallHandler(ByVal target As Object, ByVal name As String)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ' Runs job while a timer of the modal loop answers dialog once it shows; a failing answer
    ' closes the dialog and is thrown again once the job returns. With afterLoad the answer waits
    ' until the dialog's Load has ended (or 5 s have passed, for a dialog shown again without a
    ' new Load): a Load that lets the message loop run (DoEvents) would otherwise be answered
    ' halfway.
    Friend Sub WhenShown(ByVal dialog As Form, ByVal answer As Action, ByVal job As Action, Optional ByVal afterLoad As Boolean = False)
        Dim err As Exception = Nothing
        Dim ticks As Integer = If(afterLoad, 0, 100)
        Dim loaded As EventHandler = Sub() ticks = 100
        AddHandler dialog.Load, loaded
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ticks += 1
                                If Not dialog.Visible OrElse ticks < 100 Then Exit Sub
                                tm.Stop()
                                Try
                                    answer()
                                Catch ex As Exception
                                    err = ex
                                    dialog.Close()
                                End Try
                            End Sub
        tm.Start()
        Try
            job()
        Finally
            tm.Dispose()
            RemoveHandler dialog.Load, loaded
        End Try
        If err IsNot Nothing Then Throw New InvalidOperationException(dialog.Name & " answer failed", err)
    End Sub

    ' WhenShown with the answer held back until the dialog's Load has ended.
    Friend Sub WhenLoaded(ByVal dialog As Form, ByVal answer As Action, ByVal job As Action)
        WhenShown(dialog, answer, job, True)
    End Sub

    ' Runs job and answers each message box it shows with result; returns the boxes' texts.
    Friend Function AnswerBoxes(ByVal result As DialogResult, ByVal job As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                        texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                        f.DialogResult = result
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            job()
        Finally
            tm.Dispose()
        End Try
        Return texts
    End Function

    ' Answers the program's file dialog as a user does: types path into its name box and presses
    ' its Open/Save button once the dialog shows.
    Friend Sub ChooseFile(ByVal dialog As FileDialog, ByVal path As String, ByVal job As Action)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim form As Form = GetType(CommonDialog).GetField("form", flags).GetValue(dialog)
        WhenShown(form, Sub()
                            CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = path
                            CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                        End Sub, job)
    End Sub

    ' Runs job and answers each InputBox it shows (a plain Form holding a TextBox) with text.
    Friend Sub AnswerInput(ByVal text As String, ByVal job As Action)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.GetType() Is GetType(Form) AndAlso f.Visible AndAlso f.Controls.OfType(Of TextBox).Any() Then
                                        f.Controls.OfType(Of TextBox).First().Text = text
                                        f.DialogResult = DialogResult.OK
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            job()
        Finally
            tm.Dispose()
        End Try
    End Sub

End Module
