' Helpers for the MDI main window mdi2019: opening the help PDF, enabling or closing its child
' forms, setting menu states from mode flags, and packing a grid of numbers into a string and
' back. Each of the form routines returns Application.OpenForms.Count minus one and swallows
' errors with On Error Resume Next, so one failing form does not stop the rest. The help routine
' shares GstrNameOfHelpP and PRCHelp with later calls, and the name is also saved to user
' settings. fstriNMComp and fstriNMExpand are a matched pair that must agree on the string layout.
Imports System.IO

Partial Module MainAndSub


#Region "ｼｽﾃﾑ関連"
    ''' <summary>
    ''' Opens the guide PDF from gstrAplPath, bringing an already open viewer window to the front
    ''' instead of starting a second one.
    ''' </summary>
    Public Sub subHELPOpen(ByVal iD As String)
        Try
            If (File.Exists(gstrAplPath & "\詳細ガイド.pdf") = False) Then
                MsgBox("ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。")
                Exit Sub
            End If

            ' GstrNameOfHelpP holds the process name recorded after an earlier successful start;
            ' any process of that name whose window title contains the PDF name is activated and
            ' the routine stops there.
            If GstrNameOfHelpP <> "" Then
                Dim PsList() As Process = Process.GetProcessesByName(GstrNameOfHelpP)
                Dim forbits As Integer = 0
                For forbits = 0 To PsList.Length - 1
                    If (PsList(forbits).MainWindowTitle.Contains("詳細ガイド.pdf")) Then
                        AppActivate(PsList(forbits).Id)
                        Exit Sub
                    End If
                Next
            End If

            PRCHelp = New Process
            PINFHelp = New ProcessStartInfo(gstrAplPath & "\詳細ガイド.pdf")
            PINFHelp.WindowStyle = ProcessWindowStyle.Normal
            PRCHelp.StartInfo = PINFHelp
            ' Start returns True only when a new process was started, so only then is its name
            ' kept and written under nordaLixT/USER/NameOfHelp for the lookup above.
            If PRCHelp.Start() Then
                GstrNameOfHelpP = PRCHelp.ProcessName
                SaveSetting("nordaLixT", "USER", "NameOfHelp", GstrNameOfHelpP)
            End If
        Catch ex As Exception
            ' Any failure, including one during the process lookup, clears PRCHelp and only shows
            ' a message.
            PRCHelp = Nothing
            MsgBox("ヘルプを開けませんでした。実行中にエラーが発生しました。")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets every non-disposed MDI child not named mdi2019 to inST; inST is passed ByRef but only
    ''' read.
    ''' </summary>
    Public Function subEnabledAll(ByRef inST As Boolean) As Integer
        On Error Resume Next
        Dim FRM As Form
        For Each FRM In mdi2019.MdiChildren
            If "mdi2019" <> FRM.Name Then
                If FRM.IsDisposed = False Then
                    FRM.Enabled = inST
                End If
            End If
        Next
        subEnabledAll = Application.OpenForms.Count - 1
        Err.Clear()
    End Function

    Public Function subUNLoadAll() As Integer
        On Error Resume Next

        ' Children are disabled first so none can be used while they are closed one at a time
        ' below.
        Array.ForEach(mdi2019.MdiChildren, Sub(Aform) Aform.Enabled = False)
        Dim FRM As Form
        ' Closing a form changes OpenForms while it is being enumerated, so after each close
        ' Continue Do restarts the For Each. The loop ends only when a full pass finds nothing but
        ' the main window. DoEvents lets each close be processed before the next pass.
        Do While True
            For Each FRM In Application.OpenForms
                If My.Forms.m_mdi2019 IsNot FRM Then
                    ' Mono ignores Close on a disabled form, so it is enabled again just before.
                    FRM.Enabled = True
                    FRM.Close()
                    My.Application.DoEvents()
                    Continue Do
                End If
            Next
            Exit Do
        Loop
        subUNLoadAll = Application.OpenForms.Count - 1
        Err.Clear()
    End Function

    ''' <summary>
    ''' Closes every MDI child except one named mdi2019, and returns the count of open forms minus
    ''' one.
    ''' </summary>
    Public Function subUNLoadAllWithOutAI() As Integer
        On Error Resume Next

        Array.ForEach(mdi2019.MdiChildren, _
            Sub(aobj)
                If "mdi2019" <> aobj.Name Then
                    ' When gintSINTYOK is 1, frmTenall2 is kept open and restored to normal size
                    ' instead of being closed.
                    If gintSINTYOK = 1 And "frmTenall2" = aobj.Name Then
                        aobj.WindowState = FormWindowState.Normal
                    Else
                        aobj.Close()
                    End If
                End If
            End Sub)

        subUNLoadAllWithOutAI = Application.OpenForms.Count - 1
        Err.Clear()
    End Function

    ''' <summary>
    ''' Closes just the instance held in My.Forms.m_fmdcPrnSetteiT, and only if it is an undisposed
    ''' MDI child, then forces a garbage collection.
    ''' </summary>
    Public Sub subUNLoadSetteiTOnly()
        On Error Resume Next

        Array.ForEach(mdi2019.MdiChildren, _
       Sub(aobj)
           If My.Forms.m_mdi2019 IsNot aobj Then
               If My.Forms.m_fmdcPrnSetteiT Is aobj Then
                   If aobj.IsDisposed = False Then
                       aobj.Close()
                   End If
               End If
           End If
       End Sub)

        GC.Collect()
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Closes every MDI child whose Name differs from strMe; matching is by name, so all children
    ''' sharing that name stay open.
    ''' </summary>
    Public Function subUNLoadWithoutME(strMe As String) As Integer
        On Error Resume Next

        Array.ForEach(mdi2019.MdiChildren, _
                Sub(aobj)
                    If My.Forms.m_mdi2019 IsNot aobj Then
                        If aobj.Name <> strMe Then
                            aobj.Close()
                        End If
                    End If
                End Sub)
        GC.Collect()
        subUNLoadWithoutME = Application.OpenForms.Count - 1
        Err.Clear()
    End Function
    Public Sub subMenuSET()

        On Error Resume Next


        ' Only modes 0 to 3 are handled; any other value leaves every menu as it was.
        Select Case gintModeFLG

            Case 0  '起動時メニュー
                mdi2019.menuFile.Enabled = True
                mdi2019.menuShinki.Enabled = True
                mdi2019.menuOpen.Enabled = True
                mdi2019.menuSave.Enabled = False
                mdi2019.menuSaveAs.Enabled = False
                mdi2019.menuSaveAuto.Enabled = False
                mdi2019.menuInsatuS.Enabled = False
                mdi2019.menuTEXTS.Enabled = False
                mdi2019.menuhtmlS.Enabled = False

                mdi2019.menuEnd.Enabled = True
                mdi2019.menuItte.Enabled = False
                mdi2019.menuSettei.Enabled = False
                mdi2019.menuITIRAN0.Enabled = False
                mdi2019.window.Enabled = False
                mdi2019.menuMake.Enabled = False

            Case 1  '過去作成中（作成中のデータがない）
                mdi2019.menuFile.Enabled = False
                mdi2019.menuShinki.Enabled = True
                mdi2019.menuOpen.Enabled = True
                mdi2019.menuSave.Enabled = False
                mdi2019.menuSaveAs.Enabled = False
                mdi2019.menuSaveAuto.Enabled = False
                mdi2019.menuInsatuS.Enabled = False
                mdi2019.menuTEXTS.Enabled = False
                mdi2019.menuhtmlS.Enabled = False
                mdi2019.menuEnd.Enabled = True
                mdi2019.menuSettei.Enabled = False
                mdi2019.menuITIRAN0.Enabled = False
                mdi2019.window.Enabled = True
                mdi2019.menuItte.Enabled = False

                mdi2019.menuMake.Enabled = False

            Case 2  '作成中　データあり
                mdi2019.menuFile.Enabled = True
                mdi2019.menuShinki.Enabled = True
                mdi2019.menuOpen.Enabled = True
                mdi2019.menuSave.Enabled = True
                mdi2019.menuSaveAs.Enabled = True
                mdi2019.menuSaveAuto.Enabled = True
                mdi2019.menuInsatuS.Enabled = True
                mdi2019.menuTEXTS.Enabled = True
                mdi2019.menuhtmlS.Enabled = True

                mdi2019.menuEnd.Enabled = True
                mdi2019.menuItte.Enabled = True
                ' gintItteFLG 0 checks menuItteNot and disables menuItteModosi and menuIttecls.
                ' With 2, menuItteLittle is checked instead. With any other value, neither is
                ' checked. In both of those cases, the two items are enabled only while ItteCount
                ' is above zero.
                If gintItteFLG = 0 Then
                    mdi2019.menuItteModosi.Enabled = False
                    mdi2019.menuIttecls.Enabled = False
                    mdi2019.menuItteLittle.Checked = False
                    mdi2019.menuItteNot.Checked = True
                Else
                    If gintItteFLG = 2 Then
                        mdi2019.menuItteLittle.Checked = True
                        mdi2019.menuItteNot.Checked = False
                        If ItteCount > 0 Then
                            mdi2019.menuItteModosi.Enabled = True
                            mdi2019.menuIttecls.Enabled = True
                        Else
                            mdi2019.menuItteModosi.Enabled = False
                            mdi2019.menuIttecls.Enabled = False
                        End If
                    Else
                        mdi2019.menuItteLittle.Checked = False
                        mdi2019.menuItteNot.Checked = False
                        If ItteCount > 0 Then
                            mdi2019.menuItteModosi.Enabled = True
                            mdi2019.menuIttecls.Enabled = True
                        Else
                            mdi2019.menuItteModosi.Enabled = False
                            mdi2019.menuIttecls.Enabled = False
                        End If
                    End If

                End If
                ' gintItteView 1 checks menuItteView, 2 checks menuItteViewAll, and 0 clears both;
                ' any other value leaves both checks unchanged.
                If gintItteView = 0 Then
                    mdi2019.menuItteView.Checked = False
                    mdi2019.menuItteViewAll.Checked = False
                Else
                    If gintItteView = 1 Then
                        mdi2019.menuItteView.Checked = True
                        mdi2019.menuItteViewAll.Checked = False
                    Else
                        If gintItteView = 2 Then
                            mdi2019.menuItteView.Checked = False
                            mdi2019.menuItteViewAll.Checked = True
                        End If
                    End If
                End If
                mdi2019.menuSettei.Enabled = True
                mdi2019.menuITIRAN0.Enabled = True
                mdi2019.window.Enabled = True
                mdi2019.menuMake.Enabled = True

            ' Save, print and export stay enabled here while File, settings, list, window,
            ' menuItte and menuMake are turned off.
            Case 3  '作成中　パスワードチック
                mdi2019.menuFile.Enabled = False
                mdi2019.menuShinki.Enabled = True
                mdi2019.menuOpen.Enabled = True
                mdi2019.menuSave.Enabled = True
                mdi2019.menuSaveAs.Enabled = True
                mdi2019.menuSaveAuto.Enabled = True
                mdi2019.menuInsatuS.Enabled = True
                mdi2019.menuTEXTS.Enabled = True
                mdi2019.menuhtmlS.Enabled = True
                mdi2019.menuEnd.Enabled = True
                mdi2019.menuSettei.Enabled = False
                mdi2019.menuITIRAN0.Enabled = False
                mdi2019.menuItte.Enabled = False
                mdi2019.window.Enabled = False

                mdi2019.menuMake.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Writes iNM row by row as two-digit numbers, rows 0 to gintDay and columns 0 to gintHour,
    ''' with "-" after each row. For gintDay 1, gintHour 2 and rows 1,2,3 and 4,5,6, it gives
    ''' "010203-040506-". The fixed two-character width holds only for values 0 to 99.
    ''' </summary>
    Public Function fstriNMComp(ByRef InTBL As tbl1416) As String
        Dim strFilelist As String = ""
        Dim iDD As Integer = 0
        Dim iHH As Integer
        For iDD = 0 To gintDay
            iHH = 0
            For iHH = 0 To gintHour
                strFilelist = strFilelist & Format(InTBL.iNM(iDD, iHH), "00")
            Next
            strFilelist = strFilelist & "-"
        Next
        ' The "CJ" trailer repeats row 0, columns 0 to 16, whatever gintHour is, so the string
        ' always ends with 2 + 17 × 2 = 36 characters that fstriNMExpand reads back with Right.
        strFilelist = strFilelist & "CJ"
        For iHH = 0 To 16
            strFilelist = strFilelist & Format(InTBL.iNM(0, iHH), "00")
        Next
        Return strFilelist
    End Function
    ''' <summary>
    ''' Rebuilds a 13 × 17 table from a string made by fstriNMComp, starting from all zeros.
    ''' </summary>
    Public Function fstriNMExpand(ByVal inST As String) As tbl1416
        Dim TBL As tbl1416
        ReDim Preserve TBL.iNM(12, 16)
        Dim i As Integer
        Dim j As Integer
        Dim s As Integer = 1

        Dim InST2 As String
        ' With Resume Next, any cell beyond index 12 or 16, from a gintDay or gintHour above those
        ' limits, is silently skipped.
        On Error Resume Next
        s = 1
        Array.Clear(TBL.iNM, 0, TBL.iNM.Length)
        For i = 0 To gintDay
            j = 0
            For j = 0 To gintHour
                ' Mid is one-based. In "010203-040506-", the first row is read at positions 1, 3
                ' and 5, and s then becomes 8 to step over the "-". A short or non-numeric input
                ' gives "" or text that Val turns into 0.
                TBL.iNM(i, j) = Val(Mid(inST, s, 2))
                s = s + 2
            Next
            s = s + 1
        Next
        ' If the trailer is present, row 0 is overwritten with its 17 values. This lets columns
        ' beyond gintHour in row 0 survive a round trip, while other rows keep only columns 0 to
        ' gintHour.
        InST2 = Right(inST, 36)
        If Left(InST2, 2) = "CJ" Then
            s = 3
            j = 0
            For j = 0 To 16
                TBL.iNM(0, j) = Val(Mid(InST2, s, 2))
                s = s + 2
            Next
        End If
        Err.Clear()
        Return TBL
    End Function

End Module
