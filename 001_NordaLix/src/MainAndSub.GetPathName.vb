' Picks a file path for the program's load and save steps: either a reusable scratch file or a
' name chosen in a common file dialog. When prin.GBolTextFile is False, it returns a temporary
' file whose path is kept in the per-user VB settings store, so repeated calls return the same
' file while it exists. Otherwise intSEL selects a dialog profile: zero and positive cases show
' mdi2019.CmnDialogOpen, negative ones show mdi2019.CmnDialogSave, and the choice is copied into
' the other dialog. Afterwards gstrGetPath and gstrGetFile are filled from the open dialog's name,
' or from CurDir and strFilename when the dialog fails.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Module MainAndSub
    ''' <summary>
    ''' Returns the chosen path. It returns an empty string on cancel, on a dialog error, or for an
    ''' intSEL that matches no case, such as 5 or -1. strFilename is declared ByRef but is only read
    ''' here, to seed both dialogs' FileName. The dialogs are fields of mdi2019, so every property
    ''' set below stays on them for the next call of any case.
    ''' </summary>
    Function fstrGetPathName(ByVal intSEL As Integer, ByRef strFilename As String) As String


        ' Scratch-file branch. It shows no dialog and arms no On Error handler, so exceptions go
        ' to the caller. Its Exit Function skips the reset of gstrGetPath and gstrGetFile and the
        ' call to SeparatePathAndFile, so those globals keep their earlier values.
        If prin.GBolTextFile = False Then
            '一時ファイルを得る

            prin.TempFileN = VB.GetSetting("nordaLixT", "OPTION", "TEMPPATH")
            '既に存在した場合取得しない
            If prin.TempFileN = "" OrElse File.Exists(prin.TempFileN) = False Then
                ' A remembered path is reused only while that file still exists. Otherwise
                ' Path.GetTempFileName creates a new empty file in the user's temp folder and
                ' returns its full path.
                prin.TempFileN = System.IO.Path.GetTempFileName
                ' Fallback when no usable name came back: build one by hand inside a Welsano
                ' folder under the temp directory.
                If prin.TempFileN = "" OrElse prin.TempFileN = "0" Then
                    prin.TempFileN = System.IO.Path.GetTempPath & "Welsano\"
                    ' CreateDirectory does nothing when the folder already exists, so repeated
                    ' fallbacks share the same folder.
                    System.IO.Directory.CreateDirectory(prin.TempFileN)
                    ' GetRandomFileName only produces a name; nothing exists on disk until the
                    ' next line.
                    prin.TempFileN = prin.TempFileN & System.IO.Path.GetRandomFileName()
                    ' CreateText creates or truncates the file, and Close releases the handle at
                    ' once. The path then exists as an empty file, like the result of
                    ' GetTempFileName.
                    System.IO.File.CreateText(prin.TempFileN).Close()
                End If
            End If
            ' Written back on every call, even when reused, so the next call finds this file and
            ' returns it instead of creating another.
            SaveSetting("nordaLixT", "OPTION", "TEMPPATH", prin.TempFileN)
            fstrGetPathName = prin.TempFileN
            Exit Function
        Else
            ' Cleared before any dialog is shown, so a cancel, an error or an unmatched intSEL
            ' never returns a path left from an earlier call.
            fstrGetPathName = ""
            gstrGetPath = ""
            gstrGetFile = ""


            ' Every case sets title, file name, default extension and filter on both dialogs.
            ' Whichever dialog is shown next, here or in a later call, therefore starts from the
            ' current profile.
            Select Case intSEL
                Case 0
                    mdi2019.CmnDialogOpen.Title = "ファイルを指定"
                    mdi2019.CmnDialogSave.Title = "ファイルを指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ""
                    mdi2019.CmnDialogSave.DefaultExt = ""
                    ' A filter string is label and pattern pairs separated by the bar character.
                    ' With only one pair here, the dialog offers just the all-files entry.
                    mdi2019.CmnDialogOpen.Filter = "すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "すべてのファイル (*.*)|*.*"
                    ' The open dialog refuses a name whose file or folder does not exist, so an
                    ' accepted result in this case always names an existing file.
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False

                    ' The handler is armed only from here, just before ShowDialog. An exception
                    ' raised by the property settings above does not reach fstrGetPathNameError.
                    On Error GoTo fstrGetPathNameError
                    ' Any result other than Cancel counts as acceptance.
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        ' Copied into the save dialog so that a later save starts from the file
                        ' just opened.
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        ' On cancel the result stays empty, but control still falls through to
                        ' fstrGetPathNameExit and its SeparatePathAndFile call.
                        fstrGetPathName = ""
                    End If

                Case 1 '古いバージョンの時間割データファイルを指定してください
                    mdi2019.CmnDialogOpen.Title = "古いバージョンの時間割データファイルを指定してください"
                    mdi2019.CmnDialogSave.Title = "古いバージョンの時間割データファイルを指定してください"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    ' DefaultExt is added when the user types a name without an extension; typing
                    ' plan, for example, yields plan.idd.
                    mdi2019.CmnDialogOpen.DefaultExt = ".idd"
                    mdi2019.CmnDialogSave.DefaultExt = ".idd"
                    mdi2019.CmnDialogOpen.Filter = "以前の時間割データ (*.idd)|*.idd"
                    mdi2019.CmnDialogSave.Filter = "以前の時間割データ (*.idd)|*.idd"
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                ' Same steps as case 1, but limited to the .ide extension.
                Case 2
                    mdi2019.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".ide"
                    mdi2019.CmnDialogSave.DefaultExt = ".ide"
                    mdi2019.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                    mdi2019.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case 3 '時間割データと以前の入力データを入力（デバック用）
                    mdi2019.CmnDialogOpen.Title = "時間割データファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "時間割データファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".ide"
                    mdi2019.CmnDialogSave.DefaultExt = ".ide"
                    ' Two filter entries: .ide comes first and is followed by .idd, so either kind
                    ' of timetable file can be opened.
                    mdi2019.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"
                    mdi2019.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide|以前の時間割データ (*.idd)|*.idd"
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case 4
                    mdi2019.CmnDialogOpen.Title = "授業の簡単設定データファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "授業の簡単設定データファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".idx"
                    mdi2019.CmnDialogSave.DefaultExt = ".idx"
                    ' The all-files entry lets an input of any extension be picked, but
                    ' CheckFileExists still requires that the file exists.
                    mdi2019.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx|テキストデータ (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case 8 'テキスト（CSV形式）ファイルを読み込む
                    mdi2019.CmnDialogOpen.Title = "テキスト（CSV形式）ファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "テキスト（CSV形式）ファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".txt"
                    mdi2019.CmnDialogSave.DefaultExt = ".txt"
                    mdi2019.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    ' Existence checks are off for the text imports in cases 8, 9 and 10. The
                    ' dialog accepts a typed name of a missing file, and the caller receives it
                    ' unchecked.
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    ' This case shows only the open dialog, but OverwritePrompt is set on
                    ' CmnDialogSave, where it stays for later save cases.
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case 9 '教室テキストデータファイルを読み込む
                    mdi2019.CmnDialogOpen.Title = "教室テキストデータファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "教室テキストデータファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".dat"
                    mdi2019.CmnDialogSave.DefaultExt = ".dat"
                    ' The open and save filters differ here. The open dialog joins .dat and .txt
                    ' in one entry, because the semicolon combines patterns, and adds CSV. The
                    ' save dialog lists .dat, .txt, CSV and all files as separate entries.
                    mdi2019.CmnDialogOpen.Filter = "教室テキストデータ (*.dat;*.txt)|*.dat;*.txt|CSV形式データ (*.csv)|*.csv"
                    mdi2019.CmnDialogSave.Filter = "教室テキストデータ (*.dat)|*.dat|テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case 10 '先生テキストデータファイルを読み込む
                    mdi2019.CmnDialogOpen.Title = "先生順テキストデータファイル名を指定（入力）"
                    mdi2019.CmnDialogSave.Title = "先生順テキストデータファイル名を指定（入力）"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".txt"
                    mdi2019.CmnDialogSave.DefaultExt = ".txt"
                    mdi2019.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|教室テキストデータ (*.dat)|*.dat|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|教室テキストデータ (*.dat)|*.dat|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogOpen.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogSave.FileName = mdi2019.CmnDialogOpen.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                ' Output cases reverse the roles: the save dialog is shown and its choice is
                ' copied back into the open dialog.
                Case -2
                    mdi2019.CmnDialogOpen.Title = "出力先のファイル名を指定"
                    mdi2019.CmnDialogSave.Title = "出力先のファイル名を指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".ide"
                    mdi2019.CmnDialogSave.DefaultExt = ".ide"
                    ' Starts the dialog in the folder of the suggested name: C:\data\term.ide
                    ' gives C:\data. A bare term.ide has no folder part, so Directory.Exists fails
                    ' and InitialDirectory keeps its old value. No other case sets
                    ' InitialDirectory, so whatever is set here carries into later calls of every
                    ' case.
                    If strFilename <> "" Then
                        If System.IO.Directory.Exists(Path.GetDirectoryName(strFilename)) = True Then
                            mdi2019.CmnDialogSave.InitialDirectory = Path.GetDirectoryName(strFilename)
                        End If
                    End If
                    ' Gives the open dialog the same starting folder, so both dialogs begin in one
                    ' place on their next use.
                    If strFilename <> "" Then
                        If System.IO.Directory.Exists(Path.GetDirectoryName(strFilename)) = True Then
                            mdi2019.CmnDialogOpen.InitialDirectory = Path.GetDirectoryName(strFilename)
                        End If
                    End If
                    mdi2019.CmnDialogOpen.Filter = "時間割データ (*.ide)|*.ide"
                    mdi2019.CmnDialogSave.Filter = "時間割データ (*.ide)|*.ide"
                    ' These checks apply only when the open dialog is next shown, because this
                    ' case shows the save dialog.
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    ' With OverwritePrompt on, picking an existing file asks for confirmation.
                    ' Answering no returns the user to the dialog rather than producing Cancel.
                    If mdi2019.CmnDialogSave.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        ' Mirrored into the open dialog because fstrGetPathNameExit splits
                        ' CmnDialogOpen.FileName, not the save dialog's name.
                        mdi2019.CmnDialogOpen.FileName = mdi2019.CmnDialogSave.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case -4
                    mdi2019.CmnDialogOpen.Title = "出力先のファイル名を指定"
                    mdi2019.CmnDialogSave.Title = "出力先のファイル名を指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".idx"
                    mdi2019.CmnDialogSave.DefaultExt = ".idx"
                    mdi2019.CmnDialogOpen.Filter = "授業簡単設定データ (*.idx)|*.idx"
                    mdi2019.CmnDialogSave.Filter = "授業簡単設定データ (*.idx)|*.idx"
                    ' Unlike the other output cases, this case turns the open dialog's existence
                    ' checks on, which matters only when that dialog is next shown.
                    mdi2019.CmnDialogOpen.CheckFileExists = True
                    mdi2019.CmnDialogOpen.CheckPathExists = True
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogSave.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogOpen.FileName = mdi2019.CmnDialogSave.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case -8 'テキスト（CSV形式）ファイルに書き込む
                    mdi2019.CmnDialogOpen.Title = "出力先のテキストファイル名を指定"
                    mdi2019.CmnDialogSave.Title = "出力先のテキストファイル名を指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".txt"
                    mdi2019.CmnDialogSave.DefaultExt = ".txt"
                    ' Same three filter entries as the text import in case 8, now used to choose
                    ' an output file.
                    mdi2019.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogSave.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogOpen.FileName = mdi2019.CmnDialogSave.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case -10 '先生順テキストデータファイルに書き込む
                    mdi2019.CmnDialogOpen.Title = "出力先の先生順テキストデータファイル名を指定"
                    mdi2019.CmnDialogSave.Title = "出力先の先生順テキストデータファイル名を指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".txt"
                    mdi2019.CmnDialogSave.DefaultExt = ".txt"
                    ' Same filter set as case -8, with its own title for the teacher-order text
                    ' output.
                    mdi2019.CmnDialogOpen.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "テキストデータ (*.txt)|*.txt|CSV形式データ (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogSave.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogOpen.FileName = mdi2019.CmnDialogSave.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
                Case -16 'ＨＴＭＬファイルに書き込む
                    mdi2019.CmnDialogOpen.Title = "出力先のHTMLファイル名を指定"
                    mdi2019.CmnDialogSave.Title = "出力先のHTMLファイル名を指定"
                    mdi2019.CmnDialogOpen.FileName = strFilename
                    mdi2019.CmnDialogSave.FileName = strFilename
                    mdi2019.CmnDialogOpen.DefaultExt = ".html"
                    mdi2019.CmnDialogSave.DefaultExt = ".html"
                    ' .html is both the default extension and the first filter, and .htm is
                    ' offered as the second entry.
                    mdi2019.CmnDialogOpen.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogSave.Filter = "HTML形式データ (*.html)|*.html|HTML形式データ (*.htm)|*.htm|すべてのファイル (*.*)|*.*"
                    mdi2019.CmnDialogOpen.CheckFileExists = False
                    mdi2019.CmnDialogOpen.CheckPathExists = False
                    mdi2019.CmnDialogOpen.ShowReadOnly = False
                    mdi2019.CmnDialogSave.OverwritePrompt = True

                    On Error GoTo fstrGetPathNameError
                    If mdi2019.CmnDialogSave.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then
                        mdi2019.CmnDialogOpen.FileName = mdi2019.CmnDialogSave.FileName
                        fstrGetPathName = mdi2019.CmnDialogOpen.FileName
                    Else
                        fstrGetPathName = ""
                    End If
            End Select
        End If
' Normal exit for every dialog case, whether accepted, cancelled or unmatched by Select Case.
fstrGetPathNameExit:

        ' Always splits the open dialog's name, which the save cases kept in step above. After a
        ' cancel that name is strFilename; after an unmatched intSEL it is whatever the dialog
        ' held from an earlier call. So the globals can be filled while the function returns an
        ' empty string.
        SeparatePathAndFile(mdi2019.CmnDialogOpen.FileName, gstrGetPath, gstrGetFile)

        On Error GoTo 0
        Exit Function
' Reached only from a failure after one of the On Error lines inside a dialog case. It fills the
' globals without calling SeparatePathAndFile.
fstrGetPathNameError:
        ' Clearing Err keeps the caller from seeing this error in the Err object afterwards.
        Err.Clear()
        On Error GoTo 0
        ' Falls back to the process's current directory and the caller's suggested name, so the
        ' globals are never left empty after the earlier reset, unless strFilename itself is
        ' empty.
        gstrGetPath = CurDir()
        gstrGetFile = strFilename

        ' The empty string signals failure with the same value as a cancel, so callers can tell
        ' the two apart only through the globals.
        fstrGetPathName = ""
        Exit Function
    End Function


End Module
