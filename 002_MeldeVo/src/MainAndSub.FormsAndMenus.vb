' Helper routines for the MDI parent form mdi2010. They open the help PDF and reuse a viewer
' window that is already showing it. They enable, disable or close its child forms, and switch
' menu items on or off from the global mode and update flags. They also pack a tbl1416 grid of
' numbers into a string and unpack it again; fstriNMExpand reads only strings laid out as
' fstriNMComp writes them, and both use the same gintDay and gintHour bounds.
Partial Module MainAndSub
    Public Sub subHELPOpen(ByVal iD As String)

        Try
            If System.IO.File.Exists(gstrAplPath & "\詳細ガイド.pdf") = False Then
                MsgBox("ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。")
                Exit Sub
            End If

            Dim PS() As Process

            ' GstrNameOfHelpP holds the viewer's process name stored after an earlier launch. If
            ' any window of that process has the help file in its title, it is brought forward and
            ' no second viewer starts. When the name is empty, the search is skipped.
            If GstrNameOfHelpP <> "" Then
                PS = Process.GetProcessesByName(GstrNameOfHelpP)
                For i As Integer = 0 To PS.Length - 1
                    If PS(i).MainWindowTitle.Contains("詳細ガイド.pdf") Then
                        AppActivate(PS(i).Id)
                        Exit Sub
                    End If
                Next i
            End If
            PRCHelp = New Process

            ' The start info names the document itself rather than a viewer program.
            PINFHelp = New ProcessStartInfo(gstrAplPath & "\詳細ガイド.pdf")
            PINFHelp.WindowStyle = ProcessWindowStyle.Normal

            PRCHelp.StartInfo = PINFHelp
            If PRCHelp.Start() Then
                ' The viewer's name is kept in memory and saved with SaveSetting, so later calls,
                ' even in a new session, can look for its window.
                GstrNameOfHelpP = PRCHelp.ProcessName
                SaveSetting(gconstRegName, "USER", "NameOfHelp", GstrNameOfHelpP)
            End If

        Catch ex As Exception
            PRCHelp = Nothing
            MsgBox("ヘルプを開けませんでした。実行中にエラーが発生しました。")
        End Try

    End Sub
    ''' <summary>
    ''' A child form that throws while changing state is skipped because of On Error Resume Next.
    ''' The result is the count of all open application forms minus one. For example, the parent
    ''' plus two children gives 2.
    ''' </summary>
    Public Function subEnabledAll(ByRef inST As Boolean) As Short
        Application.DoEvents()
        On Error Resume Next
        For Each mdiForm As Object In mdi2010.MdiChildren
            If "mdi2010" <> mdiForm.Name Then
                mdiForm.Enabled = inST
                Application.DoEvents()
            End If
        Next mdiForm
        Application.DoEvents()
        subEnabledAll = Application.OpenForms.Count - 1
        Err.Clear()
    End Function

    Public Function subUNLoadAll() As Short
        Application.DoEvents()
        On Error Resume Next
        ' Each child is closed in turn, except one named mdi2010. DoEvents after each close lets
        ' the close be processed before the next child.
        For Each mdiForm As Object In mdi2010.MdiChildren
            If "mdi2010" <> mdiForm.Name Then
                mdiForm.Close()
                Application.DoEvents()
            End If
        Next mdiForm
        Application.DoEvents()
        subUNLoadAll = Application.OpenForms.Count - 1
        Err.Clear()
    End Function

    Public Function subUNLoadWithoutME(ByVal strMe As String) As Short
        Application.DoEvents()
        On Error Resume Next
        For Each mdiForm As Object In mdi2010.MdiChildren
            ' Two forms are kept open along with mdi2010: frmAutoReport and the form whose name is
            ' passed in strMe.
            If "mdi2010" <> mdiForm.Name And "frmAutoReport" <> mdiForm.Name And strMe <> mdiForm.Name Then
                mdiForm.Close()
                Application.DoEvents()
            End If
        Next mdiForm
        Application.DoEvents()
        subUNLoadWithoutME = Application.OpenForms.Count - 1
        Err.Clear()
    End Function
    Public Sub subMenuSET()
        On Error Resume Next
        ' Each mode 0 to 3 sets a fixed pattern of menu states. Mode 1, for example, disables
        ' menuFile but enables window. Any other value leaves every menu unchanged.
        Select Case gintModeFLG
            Case 0
                mdi2010.menuFile.Enabled = True

                mdi2010.menuOpen.Enabled = True
                mdi2010.menuSaveAs.Enabled = False
                mdi2010.menuketuO.Enabled = False
                mdi2010.menuSASIKAE.Enabled = False
                mdi2010.menuInsatuS.Enabled = False
                mdi2010.menuEnd.Enabled = True

                mdi2010.menuSettei.Enabled = False

                mdi2010.window.Enabled = False
            Case 1
                mdi2010.menuFile.Enabled = False

                mdi2010.menuOpen.Enabled = True
                mdi2010.menuSaveAs.Enabled = False
                mdi2010.menuketuO.Enabled = False
                mdi2010.menuSASIKAE.Enabled = False
                mdi2010.menuInsatuS.Enabled = False
                mdi2010.menuEnd.Enabled = True

                mdi2010.menuSettei.Enabled = False

                mdi2010.window.Enabled = True
            Case 2
                mdi2010.menuFile.Enabled = True

                mdi2010.menuOpen.Enabled = True
                mdi2010.menuSaveAs.Enabled = True
                mdi2010.menuketuO.Enabled = True
                mdi2010.menuSASIKAE.Enabled = True
                mdi2010.menuInsatuS.Enabled = True
                mdi2010.menuEnd.Enabled = True

                mdi2010.menuSettei.Enabled = True

                mdi2010.window.Enabled = True
            Case 3
                mdi2010.menuFile.Enabled = False

                mdi2010.menuOpen.Enabled = True
                mdi2010.menuSaveAs.Enabled = True
                mdi2010.menuketuO.Enabled = True
                mdi2010.menuSASIKAE.Enabled = True
                mdi2010.menuInsatuS.Enabled = True
                mdi2010.menuEnd.Enabled = True

                mdi2010.menuSettei.Enabled = False

                mdi2010.window.Enabled = False
        End Select

        ' This runs after the mode table, so a positive update flag always disables these two
        ' items, even in modes 2 and 3.
        If 0 < gintUpdateFlg Then
            mdi2010.menuketuO.Enabled = False
            mdi2010.menuSASIKAE.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Each row 0 to gintDay adds two digits per hour 0 to gintHour, then "-". After that come "CJ"
    ''' and row 0, columns 0 to 16. For example, with gintDay=1, gintHour=2 and rows 1,2,3 and
    ''' 4,5,6, the main part is "010203-040506-".
    ''' </summary>
    Public Function fstriNMComp(ByRef InTBL As tbl1416) As String

        fstriNMComp = ""
        Dim lngIndexD As Short
        For lngIndexD = 0 To gintDay
            Dim lngIndexH As Short
            For lngIndexH = 0 To gintHour
                fstriNMComp = fstriNMComp & Format(InTBL.iNM(lngIndexD, lngIndexH), "00")
            Next lngIndexH
            fstriNMComp = fstriNMComp & "-"
        Next lngIndexD
        fstriNMComp = fstriNMComp & "CJ"
        For lngIndexH As Short = 0 To 16
            fstriNMComp = fstriNMComp & Format(InTBL.iNM(0, lngIndexH), "00")
        Next lngIndexH

    End Function
    Public Function fstriNMExpand(ByVal inST As String) As tbl1416
        fstriNMExpand = New tbl1416
        fstriNMExpand.Initialize()
        On Error Resume Next
        Dim index As Short = 1
        Dim i As Short
        Dim j As Short
        ' All 13×17 cells are cleared first, so cells outside the gintDay/gintHour range end up as
        ' 0.
        For j = 0 To 12
            For i = 0 To 16
                fstriNMExpand.iNM(j, i) = 0 '初期化
            Next i
        Next j
        For j = 0 To gintDay
            For i = 0 To gintHour
                fstriNMExpand.iNM(j, i) = Val(Mid(inST, index, 2))
                index = index + 2
            Next i
            ' This skips the "-" that ends each row. Text that is missing reads as 0 through Val.
            index = index + 1
        Next j
        ' The trailer is "CJ" plus 17 two-digit values, 36 characters in all. When it is present,
        ' its values replace row 0 from the main section.
        Dim buf As String = Right(inST, 36)
        If Left(buf, 2) = "CJ" Then
            index = 3
            For i = 0 To 16
                fstriNMExpand.iNM(0, i) = Val(Mid(buf, index, 2))
                index = index + 2
            Next i
        End If
        Err.Clear()
    End Function
End Module
