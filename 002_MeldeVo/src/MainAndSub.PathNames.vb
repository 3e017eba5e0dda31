' Shows a Windows Forms open or save dialog on mdi2010, set up for a kind of file chosen by a
' selector code, and returns the chosen full path. The path is also split into directory and file
' name in the shared globals gstrGetPath and gstrGetFile. Both dialogs, CmnDialogOpen and
' CmnDialogSave, get the same title, name, extension and filter. Only one is shown, and its result
' is copied into the other. SeparatePathAndFile does the splitting. subAddRoom appends one entry
' to the global Room array and seeds it from shared settings.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Partial Module MainAndSub

    '-----------------------------------------------------------------------------------------
    '   共通ＤＬＧ　ファイル名設定
    '-----------------------------------------------------------------------------------------
    Public Function fstrGetPathName(ByVal intSEL As Short, ByVal strFilename As String) As String

        ' These empty values are what the caller gets when the dialog is cancelled, because the
        ' cancel branches use Exit Function before any global is set again.
        fstrGetPathName = ""
        gstrGetPath = ""
        gstrGetFile = ""
        ' Positive codes show the open dialog. Codes -2, -4, -8 and -16 show the save dialog. Code
        ' -12 is the only negative code that shows the open dialog. A code with no matching Case
        ' shows nothing, returns "", and still falls through to Err_FilenameBTN, which splits
        ' whatever name the open dialog holds from an earlier call.
        Select Case intSEL
            Case 0                  '   全部
                mdi2010.CmnDialogOpen.Title = "ファイルを指定"
                mdi2010.CmnDialogSave.Title = "ファイルを指定"
                ' strFilename is the initial name. An empty string opens the dialog with no name
                ' filled in.
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ""
                mdi2010.CmnDialogSave.DefaultExt = ""
                mdi2010.CmnDialogOpen.Filter = "すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogSave.Filter = "すべてのファイル (*.*)|*.*"
                ' With these checks the open dialog accepts only an existing file in an existing
                ' folder, so the returned path names a file that existed when it was picked.
                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                ' The handler is armed only here, just before ShowDialog. An error raised while
                ' the dialog properties are being set goes to the caller instead of to
                ' Err_FilenameBTN1.
                On Error GoTo Err_FilenameBTN1
                ' Any result other than OK ends the function with "" returned and both globals
                ' still empty. The shared tail that fills gstrGetPath and gstrGetFile is skipped.
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                ' Copying the chosen name into the save dialog keeps the two dialogs in step, so a
                ' later call that shows the other dialog starts from the same file.
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case 1
                '------------------------------------------------------------------------------------------------------------------------
                mdi2010.CmnDialogOpen.Title = "古いバージョンの時間割データファイルを指定してください"
                mdi2010.CmnDialogSave.Title = "古いバージョンの時間割データファイルを指定してください"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                ' DefaultExt is added to a typed name that has no extension, so "abc" comes back
                ' as "abc.idd".
                mdi2010.CmnDialogOpen.DefaultExt = ".idd"
                mdi2010.CmnDialogSave.DefaultExt = ".idd"
                mdi2010.CmnDialogOpen.Filter = "以前の時間割データ (*.idd)|*.idd"
                mdi2010.CmnDialogSave.Filter = "以前の時間割データ (*.idd)|*.idd"

                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
                '------------------------------------------------------------------------------------------------------------------------
            Case 2  'テキストファイルファイルOPEN
                mdi2010.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"

                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case 3  'テキストファイルファイルOPEN
                mdi2010.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                ' Both current and older timetable extensions are listed. Only the first entry,
                ' *.ide, is preselected, and the user must switch the filter to see .idd files.
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"

                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
                '------------------------------------------------------------------------------------------------------------------------
                '   Ｃ　ｉｄｘ
                '------------------------------------------------------------------------------------------------------------------------
            Case 4  '   テキストファイルファイルOPEN(*.idx)
                mdi2010.CmnDialogOpen.Title = "授業の簡単設定データファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "授業の簡単設定データファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".idx"
                mdi2010.CmnDialogSave.DefaultExt = ".idx"
                ' The filter offers three entries, so a plain .txt file or any other file can also
                ' be picked as the input.
                mdi2010.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case -2
                mdi2010.CmnDialogOpen.Title = "出力先のファイル名を指定"
                mdi2010.CmnDialogSave.Title = "出力先のファイル名を指定"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"

                ' These open-dialog settings do not affect this call, because the save dialog is
                ' shown. They stay in place until the next call changes them.
                mdi2010.CmnDialogOpen.CheckFileExists = False
                mdi2010.CmnDialogOpen.CheckPathExists = False
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                ' OverwritePrompt makes the save dialog ask before an existing file is replaced.
                ' This method sets it only to True, so it stays on for every later save.
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                ' The save dialog's result is copied back into the open dialog, because the shared
                ' tail splits the open dialog's FileName.
                If mdi2010.CmnDialogSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogOpen.FileName = mdi2010.CmnDialogSave.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName

            Case -4
                mdi2010.CmnDialogOpen.Title = "出力先のファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "出力先のファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                ' The extension and filter are .idx only, and the save dialog is shown, so the
                ' output name ends in .idx unless the user types another extension.
                mdi2010.CmnDialogOpen.DefaultExt = ".idx"
                mdi2010.CmnDialogSave.DefaultExt = ".idx"
                mdi2010.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx"
                mdi2010.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx"
                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogOpen.FileName = mdi2010.CmnDialogSave.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case -8
                mdi2010.CmnDialogOpen.Title = "出力先のテキストファイル名を指定"
                mdi2010.CmnDialogSave.Title = "出力先のテキストファイル名を指定"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".txt"
                mdi2010.CmnDialogSave.DefaultExt = ".txt"
                ' The first filter entry, .txt, is the default. Choosing the CSV entry only
                ' changes which files are listed and the extension added to a bare name.
                mdi2010.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogOpen.CheckFileExists = False
                mdi2010.CmnDialogOpen.CheckPathExists = False
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogOpen.FileName = mdi2010.CmnDialogSave.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case -12
                mdi2010.CmnDialogOpen.Title = "分割して出力する先のファイル名を指定"
                mdi2010.CmnDialogSave.Title = "分割して出力する先のファイル名を指定"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                ' This case leaves CheckFileExists and CheckPathExists as an earlier call set
                ' them. Whether a new name is accepted therefore depends on which code ran before
                ' it.
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                ' The open dialog is shown even though this code picks an output file. The save
                ' dialog's OverwritePrompt set above has no effect here.
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
                '------------------------------------------------------------------------------------------------------------------------
            Case -16
                mdi2010.CmnDialogOpen.Title = "出力先のHTMLファイル名を指定"
                mdi2010.CmnDialogSave.Title = "出力先のHTMLファイル名を指定"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".html"
                mdi2010.CmnDialogSave.DefaultExt = ".html"
                ' The filter has two HTML entries: the default adds .html to a bare name, and the
                ' second lists .htm files.
                mdi2010.CmnDialogOpen.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogSave.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogOpen.CheckFileExists = False
                mdi2010.CmnDialogOpen.CheckPathExists = False
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogOpen.FileName = mdi2010.CmnDialogSave.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case 8
                'テキスト（CSV形式）ファイルの選択
                mdi2010.CmnDialogOpen.Title = "テキスト（CSV形式）ファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "テキスト（CSV形式）ファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".txt"
                mdi2010.CmnDialogSave.DefaultExt = ".txt"
                mdi2010.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                mdi2010.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                ' The open dialog is shown with both existence checks off, so a name that does not
                ' exist yet is returned as typed.
                mdi2010.CmnDialogOpen.CheckFileExists = False
                mdi2010.CmnDialogOpen.CheckPathExists = False
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                mdi2010.CmnDialogSave.OverwritePrompt = True
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case 13
                '結合ファイルの選択
                mdi2010.CmnDialogOpen.Title = "結合する時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "結合する時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                ' This input and the one for code 14 must be existing .ide files. They differ only
                ' in the title shown to the user.
                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
            Case 14
                '連結ファイルの選択
                mdi2010.CmnDialogOpen.Title = "連結する時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogSave.Title = "連結する時間割データファイル名を指定（入力）"
                mdi2010.CmnDialogOpen.FileName = strFilename
                mdi2010.CmnDialogSave.FileName = strFilename
                mdi2010.CmnDialogOpen.DefaultExt = ".ide"
                mdi2010.CmnDialogSave.DefaultExt = ".ide"
                mdi2010.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                mdi2010.CmnDialogOpen.CheckFileExists = True
                mdi2010.CmnDialogOpen.CheckPathExists = True
                mdi2010.CmnDialogOpen.ShowReadOnly = False
                On Error GoTo Err_FilenameBTN1
                If mdi2010.CmnDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Function
                mdi2010.CmnDialogSave.FileName = mdi2010.CmnDialogOpen.FileName
                fstrGetPathName = mdi2010.CmnDialogOpen.FileName
        End Select
        '------------------------------------------------------------------------------------------------------------------------
        '   ファイルパスを分解する
        '------------------------------------------------------------------------------------------------------------------------
Err_FilenameBTN:
        ' Reached after a successful pick, or when intSEL matched no Case. gstrGetPath gets the
        ' folder with its trailing separator, and gstrGetFile gets the bare name.
        Call SeparatePathAndFile(mdi2010.CmnDialogOpen.FileName, gstrGetPath, gstrGetFile)
        On Error GoTo 0
        Exit Function
Err_FilenameBTN1:
        ' On an error from the dialog, the error is cleared and the handler disarmed. The globals
        ' then fall back to the current directory and the name passed in, while the function still
        ' returns "".
        Err.Clear()
        On Error GoTo 0
        ' CurDir() is the process's current directory. Unlike the fallback in SeparatePathAndFile,
        ' no trailing backslash is added here.
        gstrGetPath = CurDir()
        gstrGetFile = strFilename
        fstrGetPathName = ""
        Exit Function
    End Function
    '------------------------------------------------------------------------------------------------------------------------
    '   指定パス＋ファイル名を『パス』と『ファイル名』に分割する
    '------------------------------------------------------------------------------------------------------------------------
    Public Sub SeparatePathAndFile(ByVal FullPath As String,
                                   Optional ByRef strGetPath As String = "",
                                   Optional ByRef strGetFile As String = "")
        Dim II As Short

        ' The split works backwards from the end of the full path. Characters move one at a time
        ' from the end of strGetPath to the front of strGetFile.
        strGetPath = FullPath
        strGetFile = ""

        ' The loop stops at the first \, / or : from the right, or when two characters remain.
        ' Example: "C:\data\a.ide" ends with strGetPath "C:\data\" and strGetFile "a.ide".
        ' Example: "D:b.txt" ends with "D:" and "b.txt".
        Do While (Len(strGetPath) > 2 And Right(strGetPath, 1) <> "\" And Right(strGetPath, 1) <> "/" And Right(strGetPath, 1) <> ":")
            strGetFile = Right(strGetPath, 1) & strGetFile
            strGetPath = Left(strGetPath, Len(strGetPath) - 1)
        Loop
        ' If no separator ends the remaining text, the whole input is treated as a bare file name.
        ' Example: "x.ide" is cut down to "x.", which fails this test, so the path becomes the
        ' current directory and the file becomes "x.ide". An empty FullPath also lands here,
        ' giving the current directory and "".
        If (Right(strGetPath, 1) <> "\" And Right(strGetPath, 1) <> "/" And Right(strGetPath, 1) <> ":") = True Then
            strGetPath = CurDir()
            ' The backslash is added only when missing. Whether the path came from the loop or
            ' from CurDir(), strGetPath always ends with a separator.
            If Right(strGetPath, 1) <> "\" Then
                strGetPath = strGetPath & "\"
            End If
            ' In this fallback only, the file name is taken from the trimmed original input, not
            ' from the characters the loop collected.
            strGetFile = Trim(FullPath)
        End If
    End Sub

    '---------------------------------------------------------------------------------------------
    '   教室名追加
    '---------------------------------------------------------------------------------------------
    Public Sub subAddRoom(ByVal RoomName As String)
        ' gintRoom is both the room count and the index of the new entry. Room is indexed from 1
        ' to gintRoom after this call.
        gintRoom = gintRoom + 1
        ' ReDim Preserve keeps the existing rooms and adds one default-initialised slot at the new
        ' top index.
        ReDim Preserve Room(gintRoom)
        ' DoEvents runs pending window messages here. Any handler that reads Room during this call
        ' sees the new slot before its fields are filled.
        System.Windows.Forms.Application.DoEvents()
        ' The number and the room index are both set to the new position. For example, adding to a
        ' list of 5 gives the entry 6 in both fields.
        Room(gintRoom).intNum = gintRoom
        Room(gintRoom).strName = RoomName
        ' StrConv with Narrow turns full-width characters into half-width ones, so both short
        ' names hold the half-width form of the name.
        Room(gintRoom).strName1 = StrConv(RoomName, VbStrConv.Narrow)
        Room(gintRoom).strName2 = StrConv(RoomName, VbStrConv.Narrow)
        Room(gintRoom).intRoom = gintRoom
        ' Each new room starts with intLEN 1 and three empty attribute strings.
        Room(gintRoom).intLEN = 1
        Room(gintRoom).strZoku1 = ""
        Room(gintRoom).strZoku2 = ""
        Room(gintRoom).strZoku3 = ""
        ' The new room is tagged with the current value of gstrGakkoFLG at the time of the call.
        Room(gintRoom).strsCHOOL = gstrGakkoFLG
        ' Clone gives the room its own copy of the gintKihon.iNM grid. Later edits to one room's
        ' grid do not change the template or other rooms, and the CType restores the
        ' two-dimensional Int32 type that Clone returns as Object.
        Room(gintRoom).iOPT.iNM = CType(gintKihon.iNM.Clone(), Int32(,))
    End Sub


End Module
