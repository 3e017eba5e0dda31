Imports System.Reflection

''' <summary>
''' What the tests share: the program's start behind its registration check (the check stays in
''' force and is not run), the small timetables in data/, and answers for the modal windows that
''' the program opens (message boxes and file dialogs).
''' </summary>
Friend Module MeldeVoTestStart
    ''' <summary>Registry key that the tests use in place of the one fiRegCheck finds.</summary>
    Friend Const TestRegName As String = "MeldeVoTests"

    ''' <summary>The program's default form instances (My.Forms of MeldeVo).</summary>
    Friend ReadOnly Property Forms As Global.MeldeVo.My.MyProject.MyForms
        Get
            Return Global.MeldeVo.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Copies data/name into a new folder and returns the copy's path.</summary>
    Friend Function CopyData(ByVal name As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "meldevo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim dest As String = Path.Combine(dir, name)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name), dest)
        Return dest
    End Function

    ''' <summary>
    ''' Main behind fiRegCheck: the font ratio Main sets before the check and the registry key the
    ''' check leaves chosen, then subMainStart with strFile as the command line, and the main
    ''' window shown. Windows of an earlier test are closed first and the recent-file list emptied.
    ''' </summary>
    Friend Sub StartBehindCheck(ByVal strFile As String, ParamArray answers() As String)
        For Each f As Form In Forms.mdi2010.MdiChildren
            f.Close()
        Next
        定義.GSngSysFntHRatio = 12.0! / System.Drawing.SystemFonts.DefaultFont.Height
        定義.gconstRegName = TestRegName
        Try
            DeleteSetting(TestRegName, "Recent")
        Catch ex As ArgumentException
        End Try
        定義.gintUpdateFlg = 0
        定義.gintModeFLG = 0
        Answering(Sub() subMainStart(strFile), answers)
        Forms.mdi2010.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs act and answers the modal windows it opens, in order: a file dialog gets a path, a
    ''' message box the caption of a button ("Yes", "No", "OK", "Cancel"), a window with a list
    ''' "item>button". A window past the last answer is cancelled. Returns each answered window's
    ''' caption and message.
    ''' </summary>
    Friend Function Answering(ByVal act As Action, ParamArray answers() As String) As List(Of String)
        Dim seen As New List(Of String)
        Dim q As New Queue(Of String)(answers)
        ' A dialog is answered once while it shows; the program shows its file dialogs again later.
        Dim shown As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               shown.RemoveWhere(Function(o) Not o.Visible)
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal AndAlso o.Visible AndAlso Not shown.Contains(o))
                               If f Is Nothing Then Exit Sub
                               shown.Add(f)
                               Dim msg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                               seen.Add(f.Text & ":" & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                               Dim a As String = If(q.Count > 0, q.Dequeue(), "Cancel")
                               Dim btn As Button = Nothing
                               For Each c As Control In f.Controls
                                   Dim cb As ComboBox = TryCast(c, ComboBox)
                                   If cb Is Nothing Then Continue For
                                   If cb.DropDownStyle = ComboBoxStyle.DropDownList AndAlso a.Contains(">") Then cb.SelectedItem = a.Split(">"c)(0) : a = a.Split(">"c)(1)
                                   If cb.DropDownStyle = ComboBoxStyle.DropDown AndAlso a <> "Cancel" Then cb.Text = a : a = "Open Save"
                               Next
                               For Each c As Control In f.Controls
                                   If TypeOf c Is Button AndAlso c.Text <> "" AndAlso a.Split(" "c).Contains(c.Text) Then btn = CType(c, Button)
                               Next
                               ' The click is posted, so that a window it opens is answered by a later tick.
                               If btn Is Nothing Then f.BeginInvoke(New Action(AddressOf f.Close)) Else f.BeginInvoke(New Action(AddressOf btn.PerformClick))
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function
End Module

''' <summary>Raises a control's own events, as the mouse and keyboard would.</summary>
Friend Module RaiseOn
    Friend Sub Raise(ByVal c As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    Friend Function Mouse(ByVal x As Integer, ByVal y As Integer, Optional ByVal clicks As Integer = 1) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, clicks, x, y, 0)
    End Function
End Module
