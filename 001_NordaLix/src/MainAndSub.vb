' Startup and shared state for the application. Main measures the machine and screen and checks
' registration; subMainStart then loads images while a table-building thread runs, opens a data
' file named on the command line, and shows or hides menu items by user level. The recent-file
' helpers keep a numbered list in the "Recent" registry section, with "Num" holding the count, and
' rebuild File-menu items from index 11 onward. The module also pages guide messages, counts each
' teacher's periods and repaints open teacher and class child windows.
Partial Module MainAndSub

    ''' <summary>
    ''' A value of 1 makes subMainStart hide ten advanced menu and popup items and show frmKidou;
    ''' any other value shows them and opens frmKidouSP.
    ''' </summary>
    Public gintUsers As Integer
    Public gstrUserID As String
    Public gstrUserName As String
    Public gstrUserCName As String

    Public TranTBL() As Integer
    Public Lslist() As Integer

    Public gstrCSVReg As String


    Public gstrPrtReg As String

    Public gstrLastFile As String
    Public gintSTANI As Integer
    Public gstrSNAME As String
    Public gstrSNAME1 As String
    Public gstrSNAME2 As String
    Public gintSansyo As Integer
    Public gintSNameSS As Integer
    Public gintSNameSFlg As Integer
    Public gintSNameNFlg As Integer
    Public gintJTANI As Integer
    Public gstrSJNAME As String
    Public gintJNameJJ As Integer
    Public gintJNameSFlg As Integer
    Public gintJNameNFlg As Integer
    Public gintKTANI() As Integer
    Public gstrKJNAME As String
    Public gintKNameJJ As Integer
    Public gintKNameSFlg As Integer
    Public gintKNameNFlg As Integer
    Public gintDisp2 As Integer

    Public VokFlg As Boolean = True

    ''' <summary>
    ''' Pages through the guide messages: gintGuideFLG holds the last page and gintGuideNum the
    ''' current one, wrapping from the last page back to 1. Clicking OK on a non-final page calls
    ''' this method again, and the final page sets gintGuideFLG to 0 so later calls exit at once.
    ''' Example: FLG=3, Num=3 gives Num=1 (continued title), then 2, then 3, the final page.
    ''' </summary>
    Public Sub subGuideMES()
        If gintGuideFLG = 0 Then Exit Sub
        Dim strTitle As String = "ガイドメッセージ"
        If gintGuideFLG = gintGuideNum Then
            gintGuideNum = 1
        Else
            gintGuideNum = gintGuideNum + 1
        End If
        ' An empty entry stops paging with a generic notice and leaves gintGuideFLG unchanged.
        If gstrGuideMES(gintGuideNum) = "" Then
            MsgBox("情報表示を確認して下さい", , strTitle)
            Exit Sub
        End If
        If gintGuideFLG > gintGuideNum And gstrGuideMES(gintGuideNum) <> "" Then
            strTitle = "ガイドメッセージ(続きあり)"
            If MsgBox(gstrGuideMES(gintGuideNum) & vbCr & vbCr & "ガイドメッセージが不要な場合は、[設定と表示]-[オプション]-[表示＆その他オプション］で、「初心者用ガイドメッセージを表示する」" & _
                "のチェックを外します", , strTitle) = MsgBoxResult.Ok Then subGuideMES()
        Else
            MsgBox(gstrGuideMES(gintGuideNum) & vbCr & vbCr & "ガイドメッセージが不要な場合は、[設定と表示]-[オプション]-[表示＆その他オプション］で、「初心者用ガイドメッセージを表示する」" & _
                "のチェックを外します", , strTitle)
            gintGuideFLG = 0
        End If
    End Sub
    ''' <summary>
    ''' Tallies each teacher's periods over every day and hour, using fintLjikanT to classify each
    ''' slot from the two schedule grids. Result 1 counts in column 1. Result 2 counts in column 2
    ''' only when gintLCNT is 0. Column 0 is the sum of both. Example: three slots giving 1 and two
    ''' giving 2 yield (5,3,2), or (3,3,0) when gintLCNT is nonzero.
    ''' </summary>
    Public Sub CountTjikan()
        Dim i As Integer
        Dim j As Integer
        Dim K As Integer
        Dim lintRes2 As Integer
        ' ReDim runs before the guard, so the table is reset to zeros even when there are no
        ' teachers, days or hours.
        ReDim Tjikan(gintTeach + 1, 2)
        If gintTeach <= 0 Or gintDay <= 0 Or gintHour <= 0 Then
            Exit Sub
        End If

        For j = 1 To gintTeach
            For K = 1 To gintDay
                For i = 1 To gintHour
                    lintRes2 = fintLjikanT(InTeach(j).DDHH(K, i), InTeach2(j).DDHH(K, i), j)
                    Select Case lintRes2
                        Case 1
                            Tjikan(j, 1) += 1
                            Tjikan(j, 0) += 1
                        Case 2
                            If gintLCNT = 0 Then
                                Tjikan(j, 2) += 1
                                Tjikan(j, 0) += 1
                            End If
                    End Select
                Next i
            Next K
        Next j
        Err.Clear()
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Repaints any open teacher child windows, matched by form Name, passing the child instance to
    ''' the paint routine.
    ''' </summary>
    Public Sub UpdateTJAJS()
        Dim Ofm As Object
        For Each Ofm In mdi2019.MdiChildren
            If "frmTeachJA" = Ofm.Name Then
                frmTeachJA.frmTeachJA_Paint(Ofm)
            ElseIf "frmTeachJS" = Ofm.Name Then
                frmTeachJS.frmTeachJS_Paint(Ofm)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same as UpdateTJAJS, but for the class child windows.
    ''' </summary>
    Public Sub updateCJAJS()
        Dim Ofm As Object
        For Each Ofm In mdi2019.MdiChildren
            If "frmClassJA" = Ofm.Name Then
                frmClassJA.frmClassJA_Paint(Ofm)
            ElseIf "frmClassJS" = Ofm.Name Then
                frmClassJS.frmClassJS_Paint(Ofm)
            End If
        Next

    End Sub
    Public Sub Main()

        gstrAplPath = "Z:ﾁﾆ\"
        gintCores = Environment.ProcessorCount
        ' Scale factor against a 12-pixel font; a default font height of 16 gives 0.75.
        GSngSysFntHRatio = 12 / SystemFonts.DefaultFont.Height
        gintResolution = Screen.PrimaryScreen.Bounds.Width
        ' A result of 0 ends the whole process before any window is built.
        If fiRegCheck() = 0 Then
            MsgBox("ユーザー登録が正しく行われていません。再度ｾｯﾄｱｯﾌﾟを行ってください。", MsgBoxStyle.Critical, "エラーメッセージ")
            End
        End If
        subMainStart(Command())
    End Sub

    ' What Main does behind the trial check, for the command line strCommand.
    Public Sub subMainStart(ByVal strCommand As String)

        Dim In_Command As String
        Dim i As Integer
        Dim threadInit As Threading.Thread

        ' The thread is started and not joined here, so its work overlaps the rest of startup.
        threadInit = New Threading.Thread(AddressOf subInitTBL)
        threadInit.Start()
        i = 0

        ' Loads 64 images, New_Mark_0 to New_Mark_63, into ClsO(0) to ClsO(63).
        Do
            ClsO(i) = My.Resources.ResourceManager.GetObject("New_Mark_" & i.ToString("0"))
            i = i + 1
        Loop While i < 64
        i = 0
        Do
            ' Resource names use suffixes 1 to 8, stored at indexes 0 to 7.
            SinG(i) = My.Resources.ResourceManager.GetObject("i2000m" & (i + 1).ToString("0"))
            SinK(i) = My.Resources.ResourceManager.GetObject("i2000n" & (i + 1).ToString("0"))
            i = i + 1
        Loop While i < 8

        PictIcnDrg = New Cursor(My.Resources._2003point2.Handle)
        PictIcnMou = Cursors.Default


        ' From here on any failing statement, such as a registry read, drive change or file load,
        ' is skipped and execution continues.
        On Error Resume Next

        TenaAflg = 0

        gintGuideMSG = GetSetting("nordaLixT", "OPTION", "GUIDEMSG", 0)
        gintGuideMSGB = GetSetting("nordaLixT", "OPTION", "GUIDEMSGB", 0)
        ChDrive(gstrAplPath) : ChDir(gstrAplPath)
        gintPrinter = True

        TeianYSize = 0
        JyugyoYSize = 0
        SentakYSize = 0

        If Trim(strCommand) <> "" Then
            In_Command = Trim(strCommand)
            ' A leading quote becomes a space that the next Trim removes, and a trailing quote is
            ' cut, so a quoted path with spaces becomes a plain path.
            If Left(In_Command, 1) = """" Then Mid(In_Command, 1, 1) = " "
            If Right(In_Command, 1) = """" Then In_Command = Left(In_Command, Len(In_Command) - 1)
            In_Command = Trim(In_Command)
            ' Only an existing file is opened; otherwise startup continues with no data file.
            If FileExists(In_Command) Then
                SeparatePathAndFile(Trim(In_Command), gstrDataPathName, gstrDataFileName)
                gstrDESTPATH = Trim(In_Command)
                ' The extension test ignores case. A return of 0 from funGetIdeFile means success
                ' and adds the file to the recent list.
                If LCase(Right(Trim(gstrDataFileName), 3)) = "ide" Then
                    If funGetIdeFile(gstrDESTPATH) = 0 Then
                        mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                        subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                    Else
                        ' On failure the title is marked as an error, and the method returns
                        ' before the menu-visibility and window-showing steps below.
                        mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName & "（エラー）"
                        gstrDESTPATH = ""
                        gintModeFLG = 0
                        Call subMenuSET()
                        Exit Sub
                    End If
                Else
                    ' Files of any other type go to subGetiddFILE. On success the last character
                    ' of the name becomes "e", so "a.xyz" turns into "a.xye" for the title and
                    ' later saves.
                    If subGetiddFILE(gstrDESTPATH, "HCLTSJ") = 0 Then
                        Mid(gstrDataFileName, Len(gstrDataFileName), 1) = "e"
                        mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                        MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", , "確認")
                    End If
                    gintUpdateFlg = 1   '常に強制書き込み
                End If
                ' The path is cleared only on the failure branch above, so every load that reaches
                ' here opens the report window in mode 2.
                If gstrDESTPATH = "" Then
                    gstrDataFileName = ""
                Else
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                    frmAutoReport.Show()
                    Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                    gintModeFLG = 2
                    Call subMenuSET()
                End If
            End If

        End If
        ' A file whose name contains the auto-backup name triggers Save As at once, so the user
        ' picks another name.
        If InStr(gstrDataFileName, "自動バックアップ.ide") <> 0 Then
            MsgBox("自動バックアップファイルを開きました。名前を変えて保存して下さい", 0 + 16, "保存して下さい")
            mdi2019.menuSaveAs_Click(mdi2019, New System.EventArgs)
        End If


        subGetReg(0)
        If gintUsers = 1 Then
            mdi2019.menuOptionSP.Visible = False
            mdi2019.menuSjyugyoA.Visible = False
            mdi2019.menuHAZUSHIDH.Visible = False
            mdi2019.pop1Kakikae.Visible = False
            mdi2019.pop2Kakikae.Visible = False
            mdi2019.menuKantanG.Visible = False
            mdi2019.pop2komaDel.Visible = False
            mdi2019.Pop1komaDel.Visible = False
            mdi2019.Pop1komaAdd.Visible = False
            mdi2019.Pop2komaAdd.Visible = False
        Else
            mdi2019.menuOptionSP.Visible = True
            mdi2019.menuSjyugyoA.Visible = True
            mdi2019.menuHAZUSHIDH.Visible = True
            mdi2019.pop1Kakikae.Visible = True
            mdi2019.pop2Kakikae.Visible = True
            mdi2019.menuKantanG.Visible = True
            mdi2019.pop2komaDel.Visible = True
            mdi2019.Pop1komaDel.Visible = True
            mdi2019.Pop1komaAdd.Visible = True
            mdi2019.Pop2komaAdd.Visible = True
        End If
        mdi2019.Visible = True
        ' The start-up chooser window appears only when no command line was given.
        If Trim(strCommand) = "" Then
            If gintUsers = 1 Then
                frmKidou.Show()
            Else
                frmKidouSP.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the count (capped at 20, with the cap written back) and inserts one menu item per
    ''' stored path at index i+10, named MRecent plus the number. Removing each handler before
    ''' adding it leaves exactly one handler when RegSort calls this method again.
    ''' </summary>
    Public Sub subGetRecentFiles()
        Dim sTmp As String
        Dim i As Int16

        On Error Resume Next

        giRecentNumber = GetSetting("nordaLixT", "Recent", "Num", 0)
        If giRecentNumber = 0 Then
            Exit Sub
        End If
        If giRecentNumber > 20 Then
            giRecentNumber = 20
            SaveSetting("nordaLixT", "Recent", "Num", giRecentNumber.ToString)
        End If
        For i = 1 To giRecentNumber
            sTmp = GetSetting("nordaLixT", "Recent", Trim(Str(i)), "")
            mdi2019.menuFile.DropDownItems.Insert(i + 10, New ToolStripMenuItem(sTmp))
            mdi2019.menuFile.DropDownItems.Item(i + 10).MergeIndex = i
            mdi2019.menuFile.DropDownItems.Item(i + 10).Name = "MRecent" & i.ToString
            RemoveHandler mdi2019.menuFile.DropDownItems.Item(i + 10).Click, AddressOf mdi2019.MRecent_Click
            AddHandler mdi2019.menuFile.DropDownItems.Item(i + 10).Click, AddressOf mdi2019.MRecent_Click
            mdi2019.MRecent.Visible = False
        Next

        RemoveHandler mdi2019.menuFile.DropDown.KeyUp, AddressOf mdi2019.MRecent_Keydown
        AddHandler mdi2019.menuFile.DropDown.KeyUp, AddressOf mdi2019.MRecent_Keydown

        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Writes sAddFile into slot 1 and shifts older entries down one slot. The shift stops at the
    ''' slot that held the same path or at an empty slot, so a reopened file moves to the top
    ''' without duplication. Example: [A,B,C] plus B gives [B,A,C]; plus D gives [D,A,B,C] with Num
    ''' 4.
    ''' </summary>
    Public Sub subPutRecentFiles(ByVal sAddFile As String)
        Dim i As Int16
        Dim sTmp2 As String
        Dim sTmp1 As String

        giRecentNumber = GetSetting("nordaLixT", "Recent", "Num", 0)

        ' The count is read before this check, so an empty name still refreshes giRecentNumber.
        If sAddFile = "" Then Exit Sub

        SaveSetting("nordaLixT", "USER", "LastFile", sAddFile)
        sTmp1 = sAddFile
        For i = 1 To giRecentNumber
            sTmp2 = GetSetting("nordaLixT", "Recent", Trim(Str(i)), "")
            SaveSetting("nordaLixT", "Recent", Trim(Str(i)), sTmp1)
            If sTmp2 = sAddFile Then Exit Sub
            If sTmp2 = "" Then Exit Sub
            sTmp1 = sTmp2
        Next
        ' With an empty list the loop does not run, and slot 1 and a count of 1 are written here
        ' and again below.
        If giRecentNumber = 0 Then
            SaveSetting("nordaLixT", "Recent", Trim(Str(1)), sTmp1)
            SaveSetting("nordaLixT", "Recent", "Num", "1")
        End If
        giRecentNumber += 1
        SaveSetting("nordaLixT", "Recent", Trim(Str(giRecentNumber)), sTmp1)
        SaveSetting("nordaLixT", "Recent", "Num", giRecentNumber)
    End Sub
    ''' <summary>
    ''' Removes entry Index by shifting later entries up one slot, deleting the old last key and
    ''' decrementing Num. It then removes the old menu items and rebuilds them through
    ''' subGetRecentFiles. Example: Num=3, Index=1 copies 2 to 1 and 3 to 2, deletes 3 and sets
    ''' Num=2. Index 0 only clears the menu items. Any exception is swallowed, but the rebuild still
    ''' runs.
    ''' </summary>
    Public Sub RegSort(ByVal Index As Int16)
        Dim Nums As Integer
        Dim Ncnt As Integer
        Dim StrRegist As String
        Try

            If Index <> 0 Then
                DeleteSetting("nordaLixT", "Recent", Index)

                Nums = GetSetting("nordaLixT", "Recent", "Num", "")

                If Index < Nums Then
                    For Ncnt = Index + 1 To Nums
                        StrRegist = GetSetting("nordaLixT", "Recent", Ncnt, "")
                        SaveSetting("nordaLixT", "Recent", Ncnt - 1, StrRegist)
                    Next
                End If

                If Nums <> 1 And Index <> Nums Then
                    DeleteSetting("nordaLixT", "Recent", Nums)
                End If
                SaveSetting("nordaLixT", "Recent", "Num", Nums - 1)
                For Ncnt = 1 To Nums
                    ' Each removal shifts the next item down to 11, so this takes off the old Num
                    ' items.
                    mdi2019.menuFile.DropDownItems.RemoveAt(11)
                Next
            Else
                ' Removes Count-12 items from index 11, leaving the final menu item.
                For Ncnt = 11 To mdi2019.menuFile.DropDownItems.Count - 2
                    mdi2019.menuFile.DropDownItems.RemoveAt(11)
                Next
            End If
        Catch ex As Exception
        End Try
        subGetRecentFiles()
    End Sub
    ''' <summary>
    ''' After confirmation, clears LastFile if it matches, then walks the list from the bottom. The
    ''' last slot is emptied and each earlier slot takes the value from the slot below until the
    ''' slot holding sAddFile is overwritten. Example: [A,B,C] cut B gives [A,C] with Num 2.
    ''' </summary>
    Public Sub subCutRecentFiles(ByRef sAddFile As String)
        Dim i As Int16
        Dim sTmp1 As String
        Dim sTmp2 As String

        On Error Resume Next
        giRecentNumber = GetSetting("nordaLixT", "Recent", "Num", 0)
        giRecentNumMAX = GetSetting("nordaLixT", "Recent", "Max", 12)
        If sAddFile = "" Then Exit Sub

        If MsgBox(sAddFile & "を最近扱ったファイルリストから削除しますか", vbYesNo, "削除の確認") = vbNo Then Exit Sub

        If sAddFile = GetSetting("nordaLixT", "USER", "LastFile", "") Then
            SaveSetting("nordaLixT", "USER", "LastFile", "")
            gstrLastFile = ""
        End If

        ' One entry or fewer resets the list to empty without checking which path was stored.
        If (giRecentNumber = 1) Or (giRecentNumber <= 0) Then
            giRecentNumber = 0
            SaveSetting("nordaLixT", "Recent", "Num", 0)
            SaveSetting("nordaLixT", "Recent", "1", "")
            Exit Sub
        End If

        sTmp1 = GetSetting("nordaLixT", "Recent", Trim(Str$(giRecentNumber)), "")
        SaveSetting("nordaLixT", "Recent", "Num", Trim(Str$(giRecentNumber - 1)))
        SaveSetting("nordaLixT", "Recent", Trim(Str$(giRecentNumber)), "")
        giRecentNumber = giRecentNumber - 1
        For i = giRecentNumber To 1 Step -1
            If sTmp1 = sAddFile Then Exit For
            sTmp2 = GetSetting("nordaLixT", "Recent", Trim(Str$(i)), "")
            SaveSetting("nordaLixT", "Recent", Trim(Str$(i)), sTmp1)
            sTmp1 = sTmp2
        Next

    End Sub

End Module
