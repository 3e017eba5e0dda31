Imports System.Threading
Imports System.Reflection

''' <summary>
''' Starts zenriria once, as its own start does (My.Application.Run: fmdiNenkan with the launch
''' dialog frmKidou), on a UI thread of its own, and drives it from the tests: Ui runs code on that
''' thread, Post starts a step that opens a modal window, and the Wait/Answer/Pick helpers act on
''' the windows that the step opens, as a user would.
''' </summary>
Friend Module AppDriver
    Friend WorkDir As String
    Private mainForm As Form
    Private Const Timeout As Integer = 20000

    Friend Sub StartApp()
        If mainForm IsNot Nothing Then
            CloseStrays()
            Return
        End If
        WorkDir = Path.Combine(Path.GetTempPath(), "zenriria-tests-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(WorkDir)
        Dim dataDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
        For Each f In Directory.GetFiles(dataDir)
            File.Copy(f, Path.Combine(WorkDir, Path.GetFileName(f)), True)
        Next
        ChDir(WorkDir)
        Try
            DeleteSetting("cyvibex", "Recent")
        Catch
        End Try
        Dim t As New Thread(Sub() zenriria.My.MyProject.Application.Run(New String() {}))
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Dim sw = Stopwatch.StartNew()
        Do While FindForm("fmdiNenkan") Is Nothing
            If sw.ElapsedMilliseconds > Timeout Then Throw New TimeoutException("fmdiNenkan did not open")
            Thread.Sleep(50)
        Loop
        mainForm = FindForm("fmdiNenkan")
        '起動画面 frmKidou を「閉じる」で閉じてから各テストが始まる
        Dim kidou = WaitForm("frmKidou")
        Ui(Sub() CType(kidou.Controls.Find("_Command1_3", True)(0), Button).PerformClick())
        WaitGone("frmKidou")
    End Sub

    Private Function FindForm(name As String) As Form
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.GetType().Name = name AndAlso f.Visible Then Return f
        Next
        Return Nothing
    End Function

    Friend Sub Ui(a As Action)
        Dim err As Exception = Nothing
        mainForm.Invoke(New MethodInvoker(Sub()
                                              Try
                                                  a()
                                              Catch ex As Exception
                                                  err = ex
                                              End Try
                                          End Sub))
        If err IsNot Nothing Then Throw New Exception("UI step failed", err)
    End Sub

    Friend Function Ui(Of T)(f As Func(Of T)) As T
        Dim r As T
        Ui(Sub() r = f())
        Return r
    End Function

    ''' <summary>Starts a step that opens modal windows; Finish waits for its end.</summary>
    Friend Class Posted
        Friend Done As New ManualResetEvent(False)
        Friend Err As Exception
        Friend Sub Finish()
            If Not Done.WaitOne(Timeout) Then Throw New TimeoutException("step did not end; open: " & OpenForms())
            If Err IsNot Nothing Then Throw New Exception("UI step failed", Err)
        End Sub
    End Class

    Friend Function Post(a As Action) As Posted
        Dim p As New Posted
        lastPosted = p
        mainForm.BeginInvoke(New MethodInvoker(Sub()
                                                   Try
                                                       a()
                                                   Catch ex As Exception
                                                       p.Err = ex
                                                   End Try
                                                   p.Done.Set()
                                               End Sub))
        Return p
    End Function

    Friend Function OpenForms() As String
        Return Ui(Function() String.Join(", ", (From f As Form In New ArrayList(Application.OpenForms) Where f.Visible Select f.GetType().Name & "[" & f.Text & "]").ToArray()))
    End Function

    Private lastPosted As Posted

    Friend Function WaitForm(name As String) As Form
        Dim sw = Stopwatch.StartNew()
        Do
            Dim f = Ui(Function() FindForm(name))
            If f IsNot Nothing Then Return f
            If lastPosted IsNot Nothing AndAlso lastPosted.Done.WaitOne(0) AndAlso lastPosted.Err IsNot Nothing Then lastPosted.Finish()
            If sw.ElapsedMilliseconds > Timeout Then Throw New TimeoutException(name & " did not open; open: " & OpenForms())
            Thread.Sleep(50)
        Loop
    End Function

    Friend Sub WaitGone(name As String)
        Dim sw = Stopwatch.StartNew()
        Do While Ui(Function() FindForm(name)) IsNot Nothing
            If sw.ElapsedMilliseconds > Timeout Then Throw New TimeoutException(name & " did not close")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Waits for a message box, answers it and returns its text.</summary>
    Friend Function Answer(result As DialogResult) As String
        Dim box = WaitForm("MessageBoxForm")
        Return Ui(Function()
                      Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                      box.DialogResult = result
                      Return text
                  End Function)
    End Function

    ''' <summary>Types a path into the open or save file dialog and accepts it.</summary>
    Friend Sub PickFile(path As String)
        Dim dlg = WaitForm("DialogForm")
        Ui(Sub()
               Dim boxes = (From c As Control In dlg.Controls Where c.GetType() Is GetType(ComboBox)).ToList()
               boxes(1).Text = path
               For Each c As Control In dlg.Controls
                   If TypeOf c Is Button AndAlso (c.Text = "Open" OrElse c.Text = "Save") Then CType(c, Button).PerformClick() : Exit For
               Next
           End Sub)
        WaitGone("DialogForm")
    End Sub

    ''' <summary>Clicks a button, posted since the click may open a message box; Finish waits for its end.</summary>
    Friend Function Click(f As Form, buttonName As String) As Posted
        Return Post(Sub() CType(f.Controls.Find(buttonName, True)(0), Button).PerformClick())
    End Function

    Friend Function Work(name As String) As String
        Return Path.Combine(WorkDir, name)
    End Function

    ''' <summary>Accepts the open common dialog (the print dialog) with its default button.</summary>
    Friend Sub AcceptDialog()
        Dim dlg = WaitForm("DialogForm")
        Post(Sub()
                 If dlg.AcceptButton IsNot Nothing Then
                     dlg.AcceptButton.PerformClick()
                 Else
                     dlg.DialogResult = DialogResult.OK
                 End If
             End Sub)
        WaitGone("DialogForm")
    End Sub

    ''' <summary>Raises a protected On... event method of a control, as a mouse or click would.</summary>
    Friend Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Cancels modal windows that an earlier failed test left open.</summary>
    Private Sub CloseStrays()
        For i = 1 To 10
            Dim stray = Ui(Function() (From f As Form In New ArrayList(Application.OpenForms) Where f.Visible AndAlso f.Modal).LastOrDefault())
            If stray Is Nothing Then Return
            Ui(Sub() stray.DialogResult = DialogResult.Cancel)
            Thread.Sleep(200)
        Next
    End Sub

    ''' <summary>Waits for a posted step to end, answering OK to each message box it shows; returns their texts.</summary>
    Friend Function FinishAnswering(p As Posted) As List(Of String)
        Dim texts As New List(Of String)
        Dim sw = Stopwatch.StartNew()
        Do Until p.Done.WaitOne(100)
            If Ui(Function() FindForm("MessageBoxForm")) IsNot Nothing Then texts.Add(Answer(DialogResult.OK))
            If sw.ElapsedMilliseconds > Timeout Then Exit Do
        Loop
        p.Finish()
        Return texts
    End Function
End Module
