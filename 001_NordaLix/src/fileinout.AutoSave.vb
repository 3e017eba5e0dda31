Imports System.IO
Imports System.Text

Module fileinout
    Private autoSaveRunning As Boolean
    Private tempWriteRunning As Boolean
    ''' <summary>
    ''' Writes the whole data set to the saved backup path; a call made while gintDAME is above 0,
    ''' or while a save is still running, returns at once.
    ''' </summary>
    Public Sub subSaveAuto()
        Dim strPath As String
        If gintDAME > 0 Then Exit Sub
        strPath = GetSetting("nordaLixT", "OPTION", "SAVEPATH", System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\自動バックアップ.ide")
        If autoSaveRunning = True Then Exit Sub
        autoSaveRunning = True
        ' The flag is cleared before leaving here, so a later call can try again once the folder
        ' is reset.
        If Directory.Exists(Path.GetDirectoryName(strPath)) = False Then
            MsgBox("自動バックアップ先のフォルダを参照できません。自動バックアップ先を指定しなおしてください。")
            autoSaveRunning = False
            Exit Sub
        End If
        ' The File menu caption shows the save in progress and is restored afterwards.
        mdi2019.menuFile.Text = "自動バックアップ中"
        DefinitionOfL.funPutIdeFile(strPath)
        autoSaveRunning = False
        mdi2019.menuFile.Text = "ファイル(&F)"

    End Sub
    ''' <summary>
    ''' Returns the text that CDLinsatu leaves in TempFileN, read with the system default encoding;
    ''' an empty string means either a call was already running or the print or read failed.
    ''' </summary>
    Public Function FunTempWrite() As String
        Dim Body As String
        If tempWriteRunning = True Then
            Return ""
        End If
        tempWriteRunning = True
        Try
            GBolTextFile = False
            gintPrinter = True
            Call CDLinsatu()
            GBolTextFile = True
            GObjTextReader = New StreamReader(TempFileN, Encoding.Default, False)
            Body = GObjTextReader.ReadToEnd()
            GObjTextReader.Close()
            tempWriteRunning = False
            FunTempWrite = Body
        Catch ex As Exception
            If GObjTextReader Is Nothing = False Then GObjTextReader.Close()
            tempWriteRunning = False
            FunTempWrite = ""
        End Try
    End Function
    ''' <summary>
    ''' Starts a hidden Explorer on the path's root to reach the drive; True means only that the
    ''' process started.
    ''' </summary>
    Public Function TryNETDrive(Filename As String) As Boolean
        Dim p As ProcessStartInfo
        Dim proc As Process
        Try
            '起動オプション作成
            p = New ProcessStartInfo()
            p.FileName = "EXPLORER.EXE"
            'プロセス起動時に画面を表示しないようにする
            p.WindowStyle = ProcessWindowStyle.Hidden
            p.Arguments = Path.GetPathRoot(Filename)
            'プロセス起動
            proc = Process.Start(p)
            proc.Close()
            TryNETDrive = True
        Catch ex As Exception
            MsgBox("ディスクにアクセスできませんでした。" & vbCrLf & "ディスクの接続を確認してください。", , "ファイルアクセスエラー")
            TryNETDrive = False
        End Try
    End Function
End Module
