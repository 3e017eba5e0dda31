' Runs the trial-licence checks at start-up and loads the user's saved options into shared
' globals. fiRegCheck is the entry point: it calls FunTimeCheck, which loads the timestamp history
' from a hidden file into DatesOfUZ and has FunCheckTimeContradiction look for clock steps
' backwards or repeated stamps. fiRegCheck then reads the registration dates, with getupDates able
' to seed them from an ini file, and compares them with today and with the date GetupDate reads
' from a system-folder file. Any failed check shows a message and ends the process; otherwise
' about fifty registry options are read, optionally overridden by a numbered option set.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.IO
Module DefinitionOfL
    Public Const gconstProgramName As String = "イデアのＡＩ時間割 2019 Pro 体験版　"
    ''' <summary>
    ''' Application name for GetSetting/SaveSetting, so every setting here lives under this name in
    ''' the current user's VB program-settings registry area.
    ''' </summary>
    Public Const gconstRegName As String = "nordaLixT"
    ''' <summary>
    ''' Timestamp history: loaded from the hidden file, one new entry added per check, and scanned
    ''' for out-of-order or equal neighbours.
    ''' </summary>
    Public DatesOfUZ() As Date
    ''' <summary>
    ''' Days elapsed since the registration date; the range check and the final message both use it.
    ''' </summary>
    Public NokoriDate As Long
    Public SysDir As String
    ''' <summary>
    ''' Only an administrator gets past the role test; otherwise it returns without reading or
    ''' writing anything.
    ''' </summary>
    Sub getupDates(ByVal inDate As Date, ByVal LastDAY As Date)
        'ユーザー情報を上書き。
        Dim strLine As String = ""
        Const buff As String = "ai2019L01.ini"
        Dim FNum As Integer = 0
        ' If the ini file cannot be opened, the HesMsg label just clears the error, so nothing is
        ' saved.
        On Error GoTo HesMsg
        Dim m_CurrentUser As System.Security.Principal.WindowsIdentity =
         System.Security.Principal.WindowsIdentity.GetCurrent()
        Dim m_Principal As System.Security.Principal.WindowsPrincipal =
         New System.Security.Principal.WindowsPrincipal(m_CurrentUser)
        'ローカルマシンの管理者権限があるか調べる
        If m_Principal.IsInRole(System.Security.Principal.
         WindowsBuiltInRole.Administrator) Then
        Else
            Exit Sub
        End If
        FNum = FreeFile()
        ' The relative name resolves against the current directory; the five values are
        ' comma-delimited fields read in this fixed order.
        FileOpen(FNum, buff, OpenMode.Input)
        ' From here a read failure jumps to Hes, which closes the file before the error is
        ' cleared.
        On Error GoTo Hes
        Input(FNum, gstrUserCName) ' 会社名読込
        Input(FNum, gstrUserName)  ' 名前読込
        Input(FNum, gstrUserID)     'ID読込
        Input(FNum, strLine)       '登録日読込
        inDate = CDate(strLine)
        Input(FNum, strLine)      '更新日読込
        LastDAY = CDate(strLine)
        FileClose(FNum)

        ' Saving these USER values lets fiRegCheck's later GetSetting calls find a user ID and
        ' dates.
        SaveSetting(gconstRegName, "USER", "CNAME", gstrUserCName)
        SaveSetting(gconstRegName, "USER", "NAME", gstrUserName)
        SaveSetting(gconstRegName, "USER", "ID", gstrUserID)

        ' Dates are stored as yyyy/MM/dd text, which fiRegCheck turns back into dates with CDate.
        SaveSetting(gconstRegName, "USER", "INDATE",
        Format(inDate, "yyyy/MM/dd"))
        SaveSetting(gconstRegName, "USER", "LASTDAY",
        Format(LastDAY, "yyyy/MM/dd"))
        Exit Sub
Hes:
        FileClose(FNum)
        Resume HesMsg
HesMsg:
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Returns the sixth field of a data file in sysDir, or a fixed fallback date when the file is
    ''' missing, unreadable or a second marker file exists; sysDir is ByRef and is replaced by the
    ''' 32-bit system folder when that folder is used instead.
    ''' </summary>
    Public Function GetupDate(ByRef sysDir As String) As Date
        Const a As String = "\ji03700.dal"
        Dim buff As String = sysDir & a
        If Not File.Exists(buff) Then
            sysDir = Environment.GetFolderPath(
            Environment.SpecialFolder.SystemX86)
            buff = sysDir & a
            If Not File.Exists(buff) Then
                ' With neither folder holding the file, the fixed date is returned, and fiRegCheck
                ' compares it with the registration date.
                Return CDate("2019/03/21")
            End If
        End If
        Dim FNum As Short = FreeFile()
        Dim tmp As String
        FileOpen(FNum, buff, OpenMode.Input)
        On Error GoTo Hes
        ' The first five fields are skipped; only the sixth is kept in ret.
        Input(FNum, tmp)
        Input(FNum, tmp)
        Input(FNum, tmp)
        Input(FNum, tmp)
        Input(FNum, tmp)
        Dim ret As String
        Input(FNum, ret)
        FileClose(FNum)
        ' AplPath is joined without a separator, so its stored value needs a trailing backslash
        ' for this name to land inside that folder.
        buff = GetSetting(gconstRegName, "USER", "AplPath",
        CurDir()) & "学校期限.dat"
        FNum = FreeFile()
        ' Normal path: no marker file, so Fine returns the sixth field converted to a date.
        If Not File.Exists(buff) Then GoTo Fine
        On Error GoTo Fine
        FileOpen(FNum, buff, OpenMode.Input)
        ' If the marker file exists and opens, the fixed date is returned instead of the field.
        Return CDate("2019/03/21")
' Read errors close the file and also give the fixed date.
Hes:
        Err.Clear()
        Resume HesClose
HesClose:
        FileClose(FNum)
        Return CDate("2019/03/21")
Fine:
        FileClose(FNum)
        Return CDate(ret)
    End Function
    ''' <summary>
    ''' Rebuilds DatesOfUZ from the history file, then ends the process if FunCheckTimeContradiction
    ''' reports a contradiction; every path that returns gives False.
    ''' </summary>
    Public Function FunTimeCheck() As Boolean
        Dim blnNeedPatch2 As Boolean = False
        ' CBool accepts the "-1" that FunCheckTimeContradiction saves, so a stored -1 reads as
        ' True.
        blnNeedPatch2 = CBool(GetSetting(
            gconstRegName, "USER", "NeedPatch2", CStr(0)))

        ' The LocalMachine value holds the history file path; when it is absent, the default under
        ' the user's local AppData is used.
        Dim datesInRegPT As String =
    CStr(Registry.LocalMachine.GetValue(
    "\SOFTWARE\ISID\DFL",
        Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\currentT.tcd"))
        Dim pInfo As New DirectoryInfo(datesInRegPT)
        If File.Exists(datesInRegPT) Then
            Dim dataset As StreamReader
            dataset = New StreamReader(datesInRegPT)
            ' Line feeds are stripped before splitting, so the stored text becomes one entry per
            ' line.
            Dim line() As String =
        dataset.ReadToEnd.Replace(vbLf, "").Split(vbCrLf)
            dataset.Close()
            ' A final line break leaves an empty last entry, which is dropped before conversion.
            If line(line.Length - 1) = "" Then
                ReDim Preserve line(line.Length - 2)
            End If

            If (Not line.Length = 0) Then
                ' Empty strings convert to the default DateTime, and a non-date string makes CDate
                ' throw out of this function.
                DatesOfUZ = Array.ConvertAll(Of String, DateTime)(line,
        Function(wstr)
            Dim result As DateTime
            If wstr <> "" Then
                result = CDate(wstr)
            End If
            Return result
        End Function)
            End If
        End If
        ' A True result means a report has already been written, so the message is shown and the
        ' process ends.
        If FunCheckTimeContradiction() Then
            MsgBox("深刻なシステム不良を検出しました。")
            End
        End If
        If blnNeedPatch2 Then
            Dim m_CurrentUser As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim m_Principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(m_CurrentUser)
            If m_Principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Else
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Saving is disabled here: the argument is ignored, a notice is shown and 1 is returned.
    ''' </summary>
    Public Function funPutIdeFile(ByVal str As String) As Short
        funPutIdeFile = 1
        MsgBox("体験版では保存機能をご利用いただけません。", vbOKOnly, gconstProgramName)
    End Function

    ''' <summary>
    ''' Returns 1 when every trial check passes and options are loaded; a failed check ends the
    ''' process rather than returning.
    ''' </summary>
    Public Function fiRegCheck() As Short
        FunTimeCheck()
        ' NeedPatch holds the count of equal timestamps that FunCheckTimeContradiction stored; any
        ' positive value counts as set.
        Dim blnNeedPatch = CInt(GetSetting(
            gconstRegName, "USER", "NeedPatch", CStr(0))) > 0
        Dim blnNeedPatch2 As Boolean = False
        blnNeedPatch2 = CBool(GetSetting(
            gconstRegName, "USER", "NeedPatch2", CStr(0)))
        If blnNeedPatch2 Then
            Dim m_CurrentUser As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim m_Principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(m_CurrentUser)
            If m_Principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Else
                MsgBox("管理者権限で再起動してください。", vbOKOnly, gconstProgramName)
            End If
        End If
        ' With NeedPatch set, a non-administrator is told about a device fault and the process
        ' ends; an administrator continues.
        If blnNeedPatch Then
            Dim m_CurrentUser As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim m_Principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(m_CurrentUser)
            If m_Principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Else
                MsgBox("デバイスに不具合があります。アプリケーションを終了します。", vbOKOnly, gconstProgramName)
                End
            End If
        End If

        Dim LastDAY As Date
        Dim InDate, GDate As Date
        fiRegCheck = 0       'ライセンスチェックＯＫは１
        ' From here a failing registry read or conversion is skipped, leaving the variable at its
        ' previous or default value.
        On Error Resume Next

        gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        gstrUserCName = GetSetting(gconstRegName, "USER", "CNAME", gstrUserName)
        gstrUserID = GetSetting(gconstRegName, "USER", "ID", "")
        gstrPrtReg = GetSetting(gconstRegName, "USER", "gstrPrtReg", "0")
        gstrCSVReg = GetSetting(gconstRegName, "USER", "gstrCSVReg", "0")

        LastDAY = CDate(GetSetting(gconstRegName, "USER", "LASTDAY", "2019/03/21"))
        InDate = CDate(GetSetting(gconstRegName, "USER", "INDATE", "2019/1/1"))
        ' With no stored user ID, getupDates may fill the registry from the ini file; the ID is
        ' tested again right after, using the global it reads into.
        If gstrUserID = "" Then getupDates(InDate, LastDAY)
        If gstrUserID = "" Or gstrUserID = "体験版" Then
            MsgBox("体験版の試用期限を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
        ' Example: a registration date 19 days before today gives 19, which passes; 40 days, or a
        ' date after today (negative), fails.
        NokoriDate = DateDiff(DateInterval.Day, InDate, Today)
        ' On expiry the sentinel date is written back as the registration date, so every later run
        ' also fails at this test.
        If InDate = CDate("2018/1/1") _
         Or NokoriDate > 31 Or NokoriDate < 0 Then
            MsgBox("体験版の試用期間を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            SaveSetting(gconstRegName, "USER", "INDATE", "2018/1/1")
            End
        End If

        ' Defaults to the 64-bit system folder; GetupDate may switch it to the 32-bit one.
        SysDir = GetSetting(gconstRegName, "USER", "sysdir", Environment.GetFolderPath(System.Environment.SpecialFolder.System))
        If SysDir = "" Then
            MsgBox("体験版の試用期間を超過したか、セットアップが正しく行われていません。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If

        ' The date from the system-folder file must fall on the same day as the registered one,
        ' otherwise the trial is treated as expired.
        GDate = GetupDate(SysDir)
        If GDate = CDate("2018/1/1") _
         Or DateDiff(DateInterval.Day, InDate, GDate) <> 0 Then
            MsgBox("体験版の試用期間を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
        fiRegCheck = 1
        gintUsers = 1
        gintItteFLG = CShort(GetSetting(gconstRegName, "USER", "ITTE", CStr(2)))
        gintItteView = CShort(GetSetting(gconstRegName, "OPTION", "ITTEVIEW", CStr(0)))
        gintSaveAuto = CShort(GetSetting(gconstRegName, "OPTION", "SAVEAUTO", CStr(3)))
        ' The default backup path is the AplPath value followed directly by the file name.
        gstrSavePath = GetSetting(gconstRegName, "OPTION", "SAVEPATH", GetSetting(gconstRegName, "USER", "AplPath", ".\") & "自動バックアップ.ide")
        gintSIKO = CShort(GetSetting(gconstRegName, "OPTION", "SIKO", CStr(4)))
        gintABC = CShort(GetSetting(gconstRegName, "OPTION", "ABC", CStr(0)))
        gintNoTndm = CShort(GetSetting(gconstRegName, "OPTION", "NOTNDM", CStr(0)))
        gintONAJI = CShort(GetSetting(gconstRegName, "OPTION", "ONAJI", CStr(1)))
        gintONAJIJS = CShort(GetSetting(gconstRegName, "OPTION", "ONAJIJS", CStr(0)))
        gintONAJIJSEN = CShort(GetSetting(gconstRegName, "OPTION", "ONAJIJSEN", CStr(0)))
        gintOPTMAX = CShort(GetSetting(gconstRegName, "OPTION", "OPTMAX", CStr(-5)))
        gintOPTREN = CShort(GetSetting(gconstRegName, "OPTION", "OPTREN", CStr(-4)))
        gintOPTRENBRK = CShort(GetSetting(gconstRegName, "OPTION", "OPTRENBRK", CStr(0)))
        gintOPTDBLV = CShort(GetSetting(gconstRegName, "OPTION", "OPTDBLV", CStr(0)))
        gintOPTGOZEN = CShort(GetSetting(gconstRegName, "OPTION", "OPTGOZEN", CStr(0)))
        gintOPTYOKO = CShort(GetSetting(gconstRegName, "OPTION", "OPTYOKO", CStr(0)))
        gintRENDO = CShort(GetSetting(gconstRegName, "OPTION", "RENDO", CStr(0)))
        gintAIRENDO = CShort(GetSetting(gconstRegName, "OPTION", "AIRENDO", CStr(1)))
        gintOBIFLG = CShort(GetSetting(gconstRegName, "OPTION", "OBIFLG", CStr(-4)))
        gintOSIDASI = CShort(GetSetting(gconstRegName, "OPTION", "OSIDASI", CStr(1)))
        gintOSIDASIRoom = CShort(GetSetting(gconstRegName, "OPTION", "OSIDASIR", CStr(1)))
        gintTEIAN = CShort(GetSetting(gconstRegName, "OPTION", "TEIAN", CStr(0)))
        gintOPTCHO = CShort(GetSetting(gconstRegName, "OPTION", "OPTCHOU", CStr(0)))
        gintTryLIMIT = CShort(GetSetting(gconstRegName, "OPTION", "OPTTRYLIMIT", CStr(0)))
        gintTEIANV = CShort(GetSetting(gconstRegName, "OPTION", "TEIANV", CStr(1)))
        gintSINTYOK = CShort(GetSetting(gconstRegName, "OPTION", "SINTYOK", CStr(1)))

        gintOPT1JKN = CShort(GetSetting(gconstRegName, "OPTION", "OPT1JKN", CStr(0)))
        gintOPT1JKI = CShort(GetSetting(gconstRegName, "OPTION", "OPT1JKI", CStr(1)))
        gintJOHOV = CShort(GetSetting(gconstRegName, "OPTION", "JOHOV", CStr(1)))
        gintNIDOBI = CShort(GetSetting(gconstRegName, "OPTION", "NIDOBI", CStr(1)))
        gintTEIANColor = CShort(GetSetting(gconstRegName, "OPTION", "OPTTEICOLOR", CStr(0)))
        gintLCNT = CShort(GetSetting(gconstRegName, "OPTION", "OPTLCNT", CStr(0)))
        gintSSName = CShort(GetSetting(gconstRegName, "OPTION", "SSName", CStr(-1)))
        gintGuideMSG = CShort(GetSetting(gconstRegName, "OPTION", "GUIDEMSG", CStr(0)))
        gintGuideMSGB = CShort(GetSetting(gconstRegName, "OPTION", "GUIDEMSGB", CStr(0)))
        gintTCLSRen = CShort(GetSetting(gconstRegName, "OPTION", "OPTTCLSREN", CStr(0)))
        gstrUsrID = GetSetting(gconstRegName, "OPTION", "OID", gstrUserID)
        gSPFlg = 0
        gSPFlg2 = 0
        gSPFlgS = 0
        gSPFlgDG = 0
        gintIdoSel = 0
        gintSPv3 = 0
        gintClassMASK = 0
        gintLessonMASK = 0
        My.Forms.mdi2019.pop1Kakikae.Visible = False
        TenaVFLGC = CShort(GetSetting(gconstRegName, "OPTION", "TenaVFLGC", CStr(1)))
        TenaVFLGR = CShort(GetSetting(gconstRegName, "OPTION", "TenaVFLGR", CStr(0)))
        TenaVFLGL = CShort(GetSetting(gconstRegName, "OPTION", "TenaVFLGL", CStr(0)))
        TenaVFLGT = CShort(GetSetting(gconstRegName, "OPTION", "TenaVFLGT", CStr(1)))

        ' The mask is stored as text and expanded by fstriNMExpand, not converted with CShort like
        ' the others.
        gintMASK = fstriNMExpand(GetSetting(gconstRegName, "OPTION", "OPTMASK", "0"))
        gintTeachMASK = CShort(GetSetting(gconstRegName, "OPTION", "OPTMASKT", CStr(0)))
        gintSMASK = CShort(GetSetting(gconstRegName, "OPTION", "SMASK", CStr(0)))
        gintSEIGEN = CShort(GetSetting(gconstRegName, "OPTION", "SEIGEN", CStr(300)))
        gintHiruyasumi = CShort(GetSetting(gconstRegName, "USER", "HIRUYASUMI", CStr(4)))
        ' Keeps the lunch-break index below the hour count; an out-of-range value resets to 0.
        If gintHiruyasumi >= gintHour Then gintHiruyasumi = 0
        Dim i As Short
        ' Entries 1 to 6 are set to 1 and entry 0 to 5.
        For i = 1 To 6
            SAViewFLG(i) = 1
        Next
        SAViewFLG(0) = 5
        gstrAplPath = GetSetting(gconstRegName, "USER", "AplPath", CurDir())
        ' Guarantees the trailing backslash that later file names are appended to.
        If Right(gstrAplPath, 1) <> "\" Then
            gstrAplPath = gstrAplPath & "\"
        End If
        If fiRegCheck = 6 Then fiRegCheck = 0
        ReDim WKPrnTable(1)
        ReDim WKPrnTableC(1)
        ReDim WKPrnTableT(1)
        gstrOptReg = GetSetting(gconstRegName, "USER", "gstrOptReg", "0")
        ' The value "4" means restore the previous set: gstrPRVOptReg is read and written back as
        ' the current choice.
        If gstrOptReg = "4" Then
            gstrOptReg = GetSetting(gconstRegName, "USER", "gstrPRVOptReg", "0")
            SaveSetting(gconstRegName, "USER", "gstrOptReg", gstrOptReg)
        End If
        ' A non-zero set number reads the same keys from section OPTION plus that number, each
        ' using the value just loaded as its default, so missing keys keep the base values.
        If gstrOptReg <> "0" Then
            gintSIKO = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "SIKO", CStr(gintSIKO)))
            gintONAJI = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJI", CStr(gintONAJI)))
            gintONAJIJS = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJIJS", CStr(gintONAJIJS)))
            gintONAJIJSEN = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJIJSEN", CStr(gintONAJIJSEN)))
            gintABC = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ABC", CStr(gintABC)))
            gintOPTMAX = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMAX", CStr(gintOPTMAX)))
            gintOPTREN = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTREN", CStr(gintOPTREN)))
            gintOPTRENBRK = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTRENBRK", CStr(gintOPTRENBRK)))
            gintOPT1JKN = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPT1JKN", CStr(gintOPT1JKN)))
            gintOPT1JKI = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPT1JKI", CStr(gintOPT1JKI)))
            gintOPTGOZEN = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTGOZEN", CStr(gintOPTGOZEN)))
            gintTCLSRen = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTTCLSREN", CStr(gintTCLSRen)))
            gintOPTYOKO = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTYOKO", CStr(gintOPTYOKO)))
            ' Unlike its neighbours, this default is "0", not the current mask.
            gintMASK = fstriNMExpand(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMASK", "0"))
            gintTeachMASK = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMASKT", CStr(gintTeachMASK)))
            gintSMASK = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "SMASK", CStr(gintSMASK)))
            gintOBIFLG = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OBIFLG", CStr(gintOBIFLG)))
            gintNIDOBI = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "NIDOBI", CStr(gintNIDOBI)))
            gintOSIDASI = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OSIDASI", CStr(gintOSIDASI)))
            gintOSIDASIRoom = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OSIDASIR", CStr(gintOSIDASIRoom)))
            gintTEIAN = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "TEIAN", CStr(gintTEIAN)))
            gintOPTCHO = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTCHOU", CStr(gintOPTCHO)))
            gintTryLIMIT = CShort(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTTRYLIMIT", CStr(gintTryLIMIT)))
        End If
        ' Shows the trial length and the number of days elapsed.
        MsgBox("体験版の試用期間は１カ月間です(" & Trim(Str(NokoriDate)) & "日経過)",
        MsgBoxStyle.OkOnly, gconstProgramName)
        ' Records today as the last-run day.
        SaveSetting(gconstRegName, "USER", "LASTDAY", Format(Date.Today, "yyyy/MM/dd"))
        Err.Clear()
        On Error GoTo 0
    End Function
    ''' <summary>
    ''' Appends the current time to DatesOfUZ, counts adjacent pairs that go backwards or are equal,
    ''' and either warns, writes a report and returns True, or updates registry flags; with
    ''' WriteFile set, it saves the history instead of appending.
    ''' </summary>
    Public Function FunCheckTimeContradiction(Optional ByVal WriteFile As Boolean = False) As Boolean
        ' Static guard: a nested call returns False at once, and every exit below clears it again.
        Static fI As Boolean = False
        Dim NeedPatchCount As Integer = CInt(GetSetting(gconstRegName, "USER", "InformedC", CStr(0)))
        If fI Then  '再入処理は恐らくする可能性が高い
            Return False
        Else
            fI = True
        End If
        ' With no loaded history, the current time is the only entry; the one-second pause keeps
        ' the next stamp taken in this run from equalling it.
        If DatesOfUZ Is Nothing Then
            ReDim DatesOfUZ(0)
            DatesOfUZ(0) = Date.Now
            System.Threading.Thread.Sleep(1000)
        Else
            ' Writing does not append, so the saved history ends with the last stamp added during
            ' a check.
            If Not WriteFile Then
                ReDim Preserve DatesOfUZ(DatesOfUZ.Length)
                DatesOfUZ(DatesOfUZ.Length - 1) = Date.Now
            End If
        End If
        Dim backwardC As Integer = 0
        Dim sameDateC As Integer = 0
        Dim buff As String =
    CStr(Registry.LocalMachine.GetValue(
    "\SOFTWARE\ISID\DFL",
Environment.GetFolderPath(
    Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\currentT.tcd"))
        Try
            ' buff names a file, so this test is false and its parent folder is created; creating
            ' a folder that already exists does nothing.
            If Not Directory.Exists(buff) Then
                Directory.CreateDirectory(Path.GetDirectoryName(buff))
            End If
            If Not File.Exists(buff) Then
                File.Create(buff).Close()
            End If
            ' A single entry has nothing to compare, so it returns here.
            If DatesOfUZ.Length < 2 Then
                fI = False
                Return False
            End If
            ' Pairs (0,1) through (n-3,n-2) are compared. Example: [10:00, 09:00, 11:00, 12:00]
            ' gives one backward step at i=1 and none at i=2, so backwardC is 1 and sameDateC is
            ' 0.
            For i As Integer = 1 To DatesOfUZ.Length - 2
                If DatesOfUZ(i - 1) > DatesOfUZ(i) Then
                    backwardC += 1
                Else
                    If DatesOfUZ(i - 1) = DatesOfUZ(i) Then
                        backwardC += 1
                        sameDateC += 1
                    End If
                End If
            Next
            ' A backward count above the stored InformedC, with no equal stamps, only warns;
            ' InformedC is raised so the same count does not warn again.
            If NeedPatchCount < backwardC AndAlso (backwardC >= 1 AndAlso sameDateC = 0) Then
                MsgBox("システムに不具合があります。マザーボードの電池の交換などが必要な場合があります。")
                NeedPatchCount += 1
                SaveSetting(gconstRegName, "USER", "InformedC", CStr(NeedPatchCount))
            ElseIf backwardC >= 2 OrElse sameDateC > 0 Then
                buff = CStr(Registry.LocalMachine.GetValue(
                    "\SOFTWARE\ISID\DFL",
                    Environment.GetFolderPath(
                        Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\reportT.tcd"))
                If Not Directory.Exists(buff) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(buff))
                End If
                If Not File.Exists(buff) Then
                    File.Create(buff).Close()
                End If
                With New System.IO.StreamWriter(buff, False, System.Text.Encoding.UTF8)
                    .WriteLine(My.Computer.Name & ":" & My.User.Name)
                    .WriteLine(My.Computer.Screen.DeviceName)
                    .WriteLine(My.Computer.Info.AvailablePhysicalMemory)
                    .WriteLine(My.Computer.Info.OSVersion)
                    .WriteLine(My.Computer.Info.OSPlatform)
                    .WriteLine(My.User.Name)
                    .WriteLine(sameDateC)
                    .Close()
                End With
                ' The equal-stamp count saved here is what fiRegCheck reads back as NeedPatch.
                SaveSetting(gconstRegName, "USER", "NeedPatch", CStr(sameDateC))
                MsgBox("システムの欠陥を検出しました。アプリケーションを終了します。")
                fI = False
                Return True
            End If
            ' DateTimeTrim returns False when more than 120 entries remain after trimming, which
            ' sets NeedPatch2 to -1.
            If DateTimeTrim() = False Then
                SaveSetting(gconstRegName, "USER", "NeedPatch2", CStr(-1))
            Else
                ' Only a history longer than three entries, with no warnings and no bad pairs,
                ' sets SecondsOfPatch, larger once there are more than ten entries.
                If DatesOfUZ.Length > 3 AndAlso NeedPatchCount = 0 AndAlso backwardC = 0 AndAlso sameDateC = 0 Then
                    If DatesOfUZ.Length > 10 Then
                        SaveSetting(gconstRegName, "USER", "SecondsOfPatch", CStr(600000))
                    Else
                        SaveSetting(gconstRegName, "USER", "SecondsOfPatch", CStr(60000))
                    End If
                End If
            End If
            If WriteFile Then
                ' An existing hidden file cannot be overwritten by StreamWriter's create mode, so
                ' the attribute is cleared first and restored after writing.
                File.SetAttributes(buff, FileAttributes.Normal)
                With New System.IO.StreamWriter(buff, False, System.Text.Encoding.UTF8)
                    Array.ForEach(DatesOfUZ,
                    Sub(strs)
                        ' Each date is written with its default string form, one per line, which
                        ' FunTimeCheck later reads back with CDate.
                        .WriteLine(strs)
                    End Sub)
                    .Close()
                End With
                File.SetAttributes(buff, FileAttributes.Hidden)
            Else
                fI = False
                Return False
            End If
        Catch ex As Exception
        End Try
        fI = False
        Return False
    End Function
    ''' <summary>
    ''' Thins the history to the last stamp of each earlier day, rebuilding DatesOfUZ from the copy;
    ''' returns False only when more than 120 entries remain, and True when the array is empty or an
    ''' error occurs.
    ''' </summary>
    Public Function DateTimeTrim() As Boolean
        ' Removals go to this copy so that the indexes of DatesOfUZ stay fixed during the scan.
        Dim objArr As New ArrayList(DatesOfUZ)
        Try
            If DatesOfUZ.Length < 1 Then Return True
            ' A backward or equal pair skips the next pair. Example: [day1 09:00, day1 17:00,
            ' today 08:00] removes day1 09:00, since it shares a day with its successor and that
            ' day is not today.
            For i As Integer = 1 To DatesOfUZ.Length - 2
                If DatesOfUZ(i - 1) > DatesOfUZ(i) Then
                    i += 1
                Else
                    If DatesOfUZ(i - 1) = DatesOfUZ(i) Then
                        i += 1
                    Else
                        If (DatesOfUZ(i - 1).Date = DatesOfUZ(i).Date AndAlso
                            DatesOfUZ(i - 1).Date <> Date.Today) Then

                            objArr.RemoveAt(objArr.IndexOf(DatesOfUZ(i - 1)))
                        End If
                    End If
                End If
            Next
            ' Trimmed dates replace the array that FunCheckTimeContradiction later saves to the
            ' file.
            DatesOfUZ = objArr.ToArray(GetType(Date))
            If DatesOfUZ.Length > 120 Then Return False
        Catch ex As Exception
            Return True
        End Try
        Return True
    End Function
End Module
